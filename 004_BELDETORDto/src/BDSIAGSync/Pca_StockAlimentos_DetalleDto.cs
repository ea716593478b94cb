/*
 * Carries one detail row of a food-stock record: unit, delegation, scheme and locality keys, the
 * parent stock key, a presentation, the quantity on hand and an entry date. An instance can be
 * built empty, from all nine values in field order, or as a field-by-field copy of another
 * instance. ToString flattens it into pipe-delimited text after the base text.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync {

	/// <summary>
	/// Lets formatters that honour SerializableAttribute serialize the private fields below; int,
	/// string, decimal and DateTime are all serializable types.
	/// </summary>
	[Serializable]
	public class Pca_StockAlimentos_DetalleDto : BaseDto	{
		/// <summary>
		/// No initializers: until set, the strings stay null, the numbers 0 and dfechaEntrada
		/// DateTime.MinValue.
		/// </summary>
		private	int	 icveStockAlimentosDetalle;
		private	string	 ccveNumeroUnidad;
		private	string	 ccveDelegacion;
		private	string	 ccveEsquema;
		private	string	 ccveLocalidad;
		private	int	 icveStockAlimentos;
		private	string	 cpresentacion;
		private	decimal	 fexistencia;
		private	DateTime	 dfechaEntrada;

//Attributes
	
		public int iCveStockAlimentosDetalle {
			get { return icveStockAlimentosDetalle; }
			set { icveStockAlimentosDetalle = value; }
		} 
		
		public string cCveNumeroUnidad {
			get { return ccveNumeroUnidad; }
			set { ccveNumeroUnidad = value; }
		} 
		
		public string cCveDelegacion {
			get { return ccveDelegacion; }
			set { ccveDelegacion = value; }
		} 
		
		public string cCveEsquema {
			get { return ccveEsquema; }
			set { ccveEsquema = value; }
		} 
		
		public string cCveLocalidad {
			get { return ccveLocalidad; }
			set { ccveLocalidad = value; }
		} 
		
		public int iCveStockAlimentos {
			get { return icveStockAlimentos; }
			set { icveStockAlimentos = value; }
		} 
		
		public string cPresentacion {
			get { return cpresentacion; }
			set { cpresentacion = value; }
		} 
		
		public decimal fExistencia {
			get { return fexistencia; }
			set { fexistencia = value; }
		} 
		
		public DateTime dFechaEntrada {
			get { return dfechaEntrada; }
			set { dfechaEntrada = value; }
		} 
		
		public Pca_StockAlimentos_DetalleDto()
		{
		}


		/// <summary>
		/// Stores the values through the setters in field order; several string parameters sit next
		/// to each other, so callers passing them in the wrong order still compile and silently
		/// swap keys.
		/// </summary>
		public Pca_StockAlimentos_DetalleDto(									int		CveStockAlimentosDetalle							,															string		CveNumeroUnidad							,															string		CveDelegacion							,															string		CveEsquema							,															string		CveLocalidad							,															int		CveStockAlimentos							,															string		Presentacion							,															decimal		Existencia							,															DateTime		FechaEntrada	 )
		{
			this.iCveStockAlimentosDetalle = CveStockAlimentosDetalle;				
			this.cCveNumeroUnidad = CveNumeroUnidad;				
			this.cCveDelegacion = CveDelegacion;				
			this.cCveEsquema = CveEsquema;				
			this.cCveLocalidad = CveLocalidad;				
			this.iCveStockAlimentos = CveStockAlimentos;				
			this.cPresentacion = Presentacion;				
			this.fExistencia = Existencia;				
			this.dFechaEntrada = FechaEntrada;				
		}

		/// <summary>
		/// Copies only the nine fields declared here; nothing from BaseDto is taken from dto, and
		/// the strings are shared references, which is harmless because strings are immutable.
		/// </summary>
		public Pca_StockAlimentos_DetalleDto(Pca_StockAlimentos_DetalleDto dto)
		{
			this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;				
			this.cCveNumeroUnidad = dto.cCveNumeroUnidad;				
			this.cCveDelegacion = dto.cCveDelegacion;				
			this.cCveEsquema = dto.cCveEsquema;				
			this.cCveLocalidad = dto.cCveLocalidad;				
			this.iCveStockAlimentos = dto.iCveStockAlimentos;				
			this.cPresentacion = dto.cPresentacion;				
			this.fExistencia = dto.fExistencia;				
			this.dFechaEntrada = dto.dFechaEntrada;				
		}

		/// <summary>
		/// Null strings concatenate as empty text, so an unset unit key leaves an empty field
		/// between two pipes.
		/// </summary>
		public override string ToString()
		{
			string texto = "";
			texto += base.ToString();
			texto += this.iCveStockAlimentosDetalle + "|";				
			texto += this.cCveNumeroUnidad + "|";				
			texto += this.cCveDelegacion + "|";				
			texto += this.cCveEsquema + "|";				
			texto += this.cCveLocalidad + "|";				
			texto += this.iCveStockAlimentos + "|";				
			texto += this.cPresentacion + "|";				
			// Decimal keeps its stored scale, so 5.50m prints as "5.50", with the current
			// culture's decimal separator.
			texto += this.fExistencia + "|";				
			// ToShortDateString keeps only the date part in the current culture, dropping the time
			// of entry.
			texto += this.dFechaEntrada.ToShortDateString() + "|";				
			return texto;
		}
	}

}
