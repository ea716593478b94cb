
/*
 * Describes a regimen-alimenticio catalogue entry: a short key, a description, a start month and
 * day, an end month and day, and an eliminado flag. An instance can be built empty, copied from
 * another one, or filled from all seven values. ToString appends the fields to the base text in
 * that same order, each followed by '|'.
 */
namespace BELDETOR.Dto
{
	public class tbl_Pca_CatRegimenAlimenticioDto: AbstractDto
	{
		/// <summary>
		/// No initializers: cdescripcion starts null, the key and the four month and day numbers
		/// start at 0, and beliminado starts false.
		/// </summary>
		private short	icveCatRegimenAlimenticio;
		private string	cdescripcion;
		/// <summary>
		/// Months and days are separate ints with no range check in this class, so a value such as
		/// 13 or 0 is stored and printed unchanged.
		/// </summary>
		private int	imesInicial;
		private int	idiaInicial;
		private int	imesFinal;
		private int	idiaFinal;
		private bool	beliminado;

//Attributes
	
		public short iCveCatRegimenAlimenticio {
			get { return icveCatRegimenAlimenticio; }
			set { icveCatRegimenAlimenticio = value; }
		} 
		
		public string cDescripcion {
			get { return cdescripcion; }
			set { cdescripcion = value; }
		} 
		
		public int iMesInicial {
			get { return imesInicial; }
			set { imesInicial = value; }
		} 
		
		public int iDiaInicial {
			get { return idiaInicial; }
			set { idiaInicial = value; }
		} 
		
		public int iMesFinal {
			get { return imesFinal; }
			set { imesFinal = value; }
		} 
		
		public int iDiaFinal {
			get { return idiaFinal; }
			set { idiaFinal = value; }
		} 
		
		public bool bEliminado {
			get { return beliminado; }
			set { beliminado = value; }
		} 
		
		public tbl_Pca_CatRegimenAlimenticioDto()
		{
		}
		

		/// <summary>
		/// Copies through the public properties; a null dto throws NullReferenceException before
		/// any field is set.
		/// </summary>
		public tbl_Pca_CatRegimenAlimenticioDto(tbl_Pca_CatRegimenAlimenticioDto dto)
		{
			this.iCveCatRegimenAlimenticio = dto.iCveCatRegimenAlimenticio;				
			this.cDescripcion = dto.cDescripcion;				
			this.iMesInicial = dto.iMesInicial;				
			this.iDiaInicial = dto.iDiaInicial;				
			this.iMesFinal = dto.iMesFinal;				
			this.iDiaFinal = dto.iDiaFinal;				
			this.bEliminado = dto.bEliminado;				
		}


	    /// <summary>
	    /// Parameters share the property names, so this. is what reaches the properties; without it
	    /// each line would assign the parameter to itself.
	    /// </summary>
	    public tbl_Pca_CatRegimenAlimenticioDto(short iCveCatRegimenAlimenticio, string cDescripcion, int iMesInicial, int iDiaInicial, int iMesFinal, int iDiaFinal, bool bEliminado )
		{
			this.iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;				
			this.cDescripcion = cDescripcion;				
			this.iMesInicial = iMesInicial;				
			this.iDiaInicial = iDiaInicial;				
			this.iMesFinal = iMesFinal;				
			this.iDiaFinal = iDiaFinal;				
			this.bEliminado = bEliminado;				
		}

		/// <summary>
		/// For key 3, description "Nombre", months 1 and 6, days 15 and 30 and a false flag, the
		/// result is the base text followed by "3|Nombre|1|15|6|30|False|".
		/// </summary>
		public override string ToString()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.iCveCatRegimenAlimenticio + "|";
			texto += this.cDescripcion + "|";
			texto += this.iMesInicial + "|";
			texto += this.iDiaInicial + "|";
			texto += this.iMesFinal + "|";
			texto += this.iDiaFinal + "|";
			texto += this.bEliminado + "|";
			return texto;
		}
	}
}
