/*
 * Holds one substitution-ingredient catalog record: its key, description, gram amount, decimal
 * nutrient values, correction factor, unit and group keys, and a deletion flag. Values arrive
 * through the full-argument constructor, the copy constructor or the properties. ToString writes
 * them, pipe-terminated, after the AbstractDto text.
 */
using System;

namespace BELDETOR.Dto
{							
    #region tbl_Pca_CatIngredienteSustitucionDto
	public class tbl_Pca_CatIngredienteSustitucionDto : AbstractDto
	{
		/// <summary>
		/// No field has an initializer, so a default instance has a null description, zero numbers
		/// and a false deletion flag.
		/// </summary>
		private int    icveCatIngredienteSustitucion;
        private string cdescripcion;
        private int    igramos;
        private decimal dkilocalorias;
        private decimal dproteinas;
        private decimal dlipidos;
        private decimal dhidratos;
        private decimal dhierro;
        private decimal dsodio;
        private decimal dpotasio;
        private decimal dfactorCorreccion;
        private short icveCatUnidadMedida;
        private int icveCatGrupoSustitucion;
        private bool beliminado;

		
		public tbl_Pca_CatIngredienteSustitucionDto(){}
		
        /// <summary>
        /// Reads and writes through the properties on both sides. Since the properties only pass
        /// values to and from the backing fields, the result is a field-by-field copy of all
        /// fourteen values.
        /// </summary>
        public tbl_Pca_CatIngredienteSustitucionDto(tbl_Pca_CatIngredienteSustitucionDto dto)
        {
		this.iCveCatIngredienteSustitucion	=	 dto.iCveCatIngredienteSustitucion		;
		this.cDescripcion	=	 dto.cDescripcion		;
		this.iGramos	=	 dto.iGramos		;
		this.dKilocalorias	=	 dto.dKilocalorias		;
		this.dProteinas	=	 dto.dProteinas		;
		this.dLipidos	=	 dto.dLipidos		;
		this.dHidratos	=	 dto.dHidratos		;
		this.dHierro	=	 dto.dHierro		;
		this.dSodio	=	 dto.dSodio		;
		this.dPotasio	=	 dto.dPotasio		;
		this.dFactorCorreccion	=	 dto.dFactorCorreccion		;
		this.iCveCatUnidadMedida	=	 dto.iCveCatUnidadMedida		;
		this.iCveCatGrupoSustitucion	=	 dto.iCveCatGrupoSustitucion		;
		this.bEliminado	=	 dto.bEliminado		;
		
		}
		/// <summary>
		/// The parameter names match the property names, so the this. prefix is what sends each
		/// value to the property. Without it, each parameter would be assigned back to itself.
		/// </summary>
		public tbl_Pca_CatIngredienteSustitucionDto(
int iCveCatIngredienteSustitucion,
string cDescripcion,
int iGramos,
decimal dKilocalorias,
decimal dProteinas,
decimal dLipidos,
decimal dHidratos,
decimal dHierro,
decimal dSodio,
decimal dPotasio,
decimal dFactorCorreccion,
short iCveCatUnidadMedida,
int iCveCatGrupoSustitucion,
bool bEliminado
) 
		{
		this.iCveCatIngredienteSustitucion = iCveCatIngredienteSustitucion;
		this.cDescripcion = cDescripcion;
		this.iGramos = iGramos;
		this.dKilocalorias = dKilocalorias;
		this.dProteinas = dProteinas;
		this.dLipidos = dLipidos;
		this.dHidratos = dHidratos;
		this.dHierro = dHierro;
		this.dSodio = dSodio;
		this.dPotasio = dPotasio;
		this.dFactorCorreccion = dFactorCorreccion;
		this.iCveCatUnidadMedida = iCveCatUnidadMedida;
		this.iCveCatGrupoSustitucion = iCveCatGrupoSustitucion;
		this.bEliminado = bEliminado;
		}
        public int iCveCatIngredienteSustitucion { get => icveCatIngredienteSustitucion; set => icveCatIngredienteSustitucion = value; }
        public string cDescripcion { get => cdescripcion; set => cdescripcion = value; }
        public int iGramos { get => igramos; set => igramos = value; }
        public decimal dKilocalorias { get => dkilocalorias; set => dkilocalorias = value; }
        public decimal dProteinas { get => dproteinas; set => dproteinas = value; }
        public decimal dLipidos { get => dlipidos; set => dlipidos = value; }
        public decimal dHidratos { get => dhidratos; set => dhidratos = value; }
        public decimal dHierro { get => dhierro; set => dhierro = value; }
        public decimal dSodio { get => dsodio; set => dsodio = value; }
        public decimal dPotasio { get => dpotasio; set => dpotasio = value; }
        public decimal dFactorCorreccion { get => dfactorCorreccion; set => dfactorCorreccion = value; }
        /// <summary>
        /// The unit key is a short while the other keys are int, so a caller holding the unit as an
        /// int must cast it before assigning.
        /// </summary>
        public short iCveCatUnidadMedida { get => icveCatUnidadMedida; set => icveCatUnidadMedida = value; }
        public int iCveCatGrupoSustitucion { get => icveCatGrupoSustitucion; set => icveCatGrupoSustitucion = value; }
        public bool bEliminado { get => beliminado; set => beliminado = value; }

		public override String ToString()
{
	// Decimals and the flag use default formatting, so 12.5 kilocalories prints as 12,5 under a
	// culture whose decimal separator is a comma, and the flag prints as True or False. A null
	// description becomes an empty column.
	String cadena="";
	cadena+=base.ToString();
cadena += iCveCatIngredienteSustitucion + "|";
cadena += cDescripcion + "|";
cadena += iGramos + "|";
cadena += dKilocalorias + "|";
cadena += dLipidos + "|";
cadena += dHidratos + "|";
cadena += dHierro + "|";
cadena += dSodio + "|";
cadena += dPotasio + "|";
cadena += dFactorCorreccion + "|";
cadena += iCveCatUnidadMedida + "|";
cadena += iCveCatGrupoSustitucion + "|";
cadena += bEliminado + "|";
	return cadena;
}		
	}
    #endregion
}
