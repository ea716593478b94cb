/*
 * Extends a developed-minuta detail row with display and query data: regimen, dish, ingredient,
 * substitute and meal-time names, an ingredient total and its unit, fruit and substitution fields,
 * start and end minuta keys, start and end application dates, a consecutive number and a planeado
 * flag. The type only stores what callers set through its properties. It has just a parameterless
 * constructor, so there is no copy path for these extra fields. ToString emits the base text, then
 * a fixed list of inherited properties, then every property declared here, each followed by '|'.
 */
using System;
 
namespace BELDETOR.Dto.Placa
{
	public class tbl_Pca_MinutaDesarrollada_DetalleExtendedDto: tbl_Pca_MinutaDesarrollada_DetalleDto
	{
		/// <summary>
		/// None of these fields has an initializer: strings start null, numbers 0, bplaneado false
		/// and both DateTime fields DateTime.MinValue.
		/// </summary>
		private int iconsecutivo;
		private string	cnombreRegimemAlimenticio;
		private string	cnombrePlatillo;
		private string	cnombreIngrediente;
		/// <summary>
		/// Despite the d prefix this holds a decimal quantity, not a date, and prints with its
		/// stored scale.
		/// </summary>
		private decimal	dtotalIngrediente;
		private string	cunidadMedida;
		private string	cclaveCBA;
		private string	cnombreIngredienteSustituido;
		/// <summary>
		/// Declared short while icveCatGrupoSustitucion and icveCatFruta are int, so assigning an
		/// int value here needs an explicit cast.
		/// </summary>
		private short	icveCatGrupoAlimenticio;
		private string	cfrutaAsignada;
		private int	itipoSustitucion;
		/// <summary>
		/// Both minuta range keys are long, so they can hold values beyond the int range.
		/// </summary>
		private long	icveMinutaDesarrolladaInicio;
		private long	icveMinutaDesarrolladaFinal;
		private int	iestadoSustitucion;
		private int	itipoConsulta;
		private DateTime	dfechaAplicacionInicio;
		private DateTime	dfechaAplicacionFinal;
		private string	cnombreTiempoAlimentacion;
		private int	icveCatGrupoSustitucion;
		private int	icveCatFruta;
		private int inumeroConsecutivo;
		private bool	bplaneado;

//Attributes
	
		public int iConsecutivo {
			get { return iconsecutivo; }
			set { iconsecutivo = value; }
		} 
		
		public string cNombreRegimemAlimenticio {
			get { return cnombreRegimemAlimenticio; }
			set { cnombreRegimemAlimenticio = value; }
		} 
		
		public string cNombrePlatillo {
			get { return cnombrePlatillo; }
			set { cnombrePlatillo = value; }
		} 
		
		public string cNombreIngrediente {
			get { return cnombreIngrediente; }
			set { cnombreIngrediente = value; }
		} 
		
		public decimal dTotalIngrediente {
			get { return dtotalIngrediente; }
			set { dtotalIngrediente = value; }
		} 
		
		public string cUnidadMedida {
			get { return cunidadMedida; }
			set { cunidadMedida = value; }
		} 

        public string cClaveCBA
        {
            get { return cclaveCBA; }
            set { cclaveCBA = value; }
        } 
		
		public string cNombreIngredienteSustituido {
			get { return cnombreIngredienteSustituido; }
			set { cnombreIngredienteSustituido = value; }
		} 
		
		public short iCveCatGrupoAlimenticio {
			get { return icveCatGrupoAlimenticio; }
			set { icveCatGrupoAlimenticio = value; }
		} 
		
		public string cFrutaAsignada {
			get { return cfrutaAsignada; }
			set { cfrutaAsignada = value; }
		} 
		
		public int iTipoSustitucion {
			get { return itipoSustitucion; }
			set { itipoSustitucion = value; }
		} 
		
		/// <summary>
		/// The property name carries an underscore that the backing field lacks; anything binding
		/// by property name must use iCveMinutaDesarrollada_Inicio.
		/// </summary>
		public long iCveMinutaDesarrollada_Inicio {
			get { return icveMinutaDesarrolladaInicio; }
			set { icveMinutaDesarrolladaInicio = value; }
		} 
		
		public long iCveMinutaDesarrollada_Final {
			get { return icveMinutaDesarrolladaFinal; }
			set { icveMinutaDesarrolladaFinal = value; }
		} 
		
		public int iEstadoSustitucion {
			get { return iestadoSustitucion; }
			set { iestadoSustitucion = value; }
		} 
		
		public int iTipoConsulta {
			get { return itipoConsulta; }
			set { itipoConsulta = value; }
		} 
		
		public DateTime dFechaAplicacionInicio {
			get { return dfechaAplicacionInicio; }
			set { dfechaAplicacionInicio = value; }
		} 
		
		public DateTime dFechaAplicacionFinal {
			get { return dfechaAplicacionFinal; }
			set { dfechaAplicacionFinal = value; }
		} 
		
		public string cNombreTiempoAlimentacion {
			get { return cnombreTiempoAlimentacion; }
			set { cnombreTiempoAlimentacion = value; }
		} 
		
		public int iCveCatGrupoSustitucion {
			get { return icveCatGrupoSustitucion; }
			set { icveCatGrupoSustitucion = value; }
		} 
		
		public int iCveCatFruta {
			get { return icveCatFruta; }
			set { icveCatFruta = value; }
		} 

        public int iNumeroConsecutivo
        {
            get { return inumeroConsecutivo; }
            set { inumeroConsecutivo = value; }
        }

        public bool bPlaneado
        {
            get { return bplaneado; }
            set { bplaneado = value; }
        }

		/// <summary>
		/// New instances hold the defaults listed above and must be filled through the setters.
		/// </summary>
		public tbl_Pca_MinutaDesarrollada_DetalleExtendedDto()
		{
		}

		public override string ToString()
		{
			string texto = "";
			texto += base.ToString();
			// These 21 inherited properties come from tbl_Pca_MinutaDesarrollada_DetalleDto and
			// are written after base.ToString() in this fixed order, so code that splits the text
			// on '|' depends on these positions.
			texto += this.iCveMinutaDesarrollada + "|";
			texto += this.iNumeroMinuta + "|";
			texto += this.iCveConcentradoRaciones + "|";
			texto += this.dFechaElaboracion + "|";
			texto += this.dFechaAplicacion + "|";		
			texto += this.bFrutaAsignada + "|";
			texto += this.iCveMinutaDesarrollada_Detalle + "|";
			texto += this.iCveMenuPlatilloDesarrollado + "|";
			texto += this.iCveIngrediente + "|";
			texto += this.iCveCatIngredienteSustitucion + "|";
			texto += this.iCveCatRegimenAlimenticio + "|";
			texto += this.iCveCatPlatillo + "|";
			texto += this.iCveHorarioAlimentacion + "|";
			texto += this.iCveCatTiempoAlimentacion + "|";
			texto += this.iCveMenu + "|";
			texto += this.dCantidadIngredienteOriginal + "|";
			texto += this.dCantidadIngredienteSustituido + "|";
			texto += this.iAsistentes + "|";
			texto += this.cHoraProgramada + "|";
			texto += this.cClasificacionReporteMinuta + "|";
			texto += this.iContadorCicloMinutas + "|";
			
			// The 22 properties declared in this class follow in declaration order, from
			// iConsecutivo through bPlaneado.
			texto += this.iConsecutivo + "|";
			// Unset strings concatenate as empty text, producing an empty field between pipes.
			texto += this.cNombreRegimemAlimenticio + "|";
			texto += this.cNombrePlatillo + "|";
			texto += this.cNombreIngrediente + "|";
			texto += this.dTotalIngrediente + "|";
			texto += this.cUnidadMedida + "|";
			texto += this.cClaveCBA + "|";
			texto += this.cNombreIngredienteSustituido + "|";
			texto += this.iCveCatGrupoAlimenticio + "|";
			texto += this.cFrutaAsignada + "|";
			texto += this.iTipoSustitucion + "|";
			texto += this.iCveMinutaDesarrollada_Inicio + "|";
			texto += this.iCveMinutaDesarrollada_Final + "|";
			texto += this.iEstadoSustitucion + "|";
			texto += this.iTipoConsulta + "|";
			// Both application dates use the current culture's full date-and-time format, and an
			// unset one prints as DateTime.MinValue.
			texto += this.dFechaAplicacionInicio + "|";
			texto += this.dFechaAplicacionFinal + "|";
			texto += this.cNombreTiempoAlimentacion + "|";
			texto += this.iCveCatGrupoSustitucion + "|";
			texto += this.iCveCatFruta + "|";

            texto += this.iNumeroConsecutivo + "|";
            // Prints True or False as the last field before the trailing pipe.
            texto += this.bPlaneado + "|";
			return texto;
		}
	}
}
