/*
 * Holds one row of movement data as eleven private fields, each exposed through a property whose
 * getter and setter pass the value through without any check. Instances are made empty, from a
 * full list of values, or as a field-by-field copy of another instance. ToString puts the base
 * class text first and then every field, each followed by a pipe.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{

	#region Pca_MovimientosStockDto
	/// <summary>
	/// Represents a row of the 'Pca_MovimientosStock' table. 
	/// </summary>
	[System.Serializable()]
	public class Pca_MovimientosStockDto : BaseDto
	{

		#region Variables
		/// <summary>
		/// None of these fields has an initializer, so the parameterless constructor leaves the
		/// strings null, the numbers at zero, dfecha at DateTime.MinValue and btipoMovimiento
		/// false.
		/// </summary>
		private int icveMovimientosStock;
		private string ccveNumeroUnidad;
		private string ccveDelegacion;
		private string ccveEsquema;
		private string ccveLocalidad;
		private string cfolio;
		private string cjustificacion;
		private int icveStockAlimentosDetalle;
		private decimal fcantidad;
		private DateTime dfecha;
		private bool btipoMovimiento;
		#endregion

		#region Properties

		/// <summary>
		/// iCveMovimientosStock
		/// </summary>
		public int iCveMovimientosStock
		{
			get
			{
				return this.icveMovimientosStock;
			}
			set
			{
				this.icveMovimientosStock = value;
			}
		}

		/// <summary>
		/// cCveNumeroUnidad
		/// </summary>
		public string cCveNumeroUnidad
		{
			get
			{
				return this.ccveNumeroUnidad;
			}
			set
			{
				this.ccveNumeroUnidad = value;
			}
		}

		/// <summary>
		/// cCveDelegacion
		/// </summary>
		public string cCveDelegacion
		{
			get
			{
				return this.ccveDelegacion;
			}
			set
			{
				this.ccveDelegacion = value;
			}
		}

		/// <summary>
		/// cCveEsquema
		/// </summary>
		public string cCveEsquema
		{
			get
			{
				return this.ccveEsquema;
			}
			set
			{
				this.ccveEsquema = value;
			}
		}

		/// <summary>
		/// cCveLocalidad
		/// </summary>
		public string cCveLocalidad
		{
			get
			{
				return this.ccveLocalidad;
			}
			set
			{
				this.ccveLocalidad = value;
			}
		}

		/// <summary>
		/// cFolio
		/// </summary>
		public string cFolio
		{
			get
			{
				return this.cfolio;
			}
			set
			{
				this.cfolio = value;
			}
		}

		/// <summary>
		/// cJustificacion
		/// </summary>
		public string cJustificacion
		{
			get
			{
				return this.cjustificacion;
			}
			set
			{
				this.cjustificacion = value;
			}
		}

		/// <summary>
		/// cCveStockAlimentosDetalle
		/// </summary>
		public int iCveStockAlimentosDetalle
		{
			get
			{
				return this.icveStockAlimentosDetalle;
			}
			set
			{
				this.icveStockAlimentosDetalle = value;
			}
		}

		/// <summary>
		/// fCantidad
		/// </summary>
		public decimal fCantidad
		{
			get
			{
				return this.fcantidad;
			}
			set
			{
				this.fcantidad = value;
			}
		}

		/// <summary>
		/// dFecha
		/// </summary>
		public DateTime dFecha
		{
			get
			{
				return this.dfecha;
			}
			set
			{
				this.dfecha = value;
			}
		}

		/// <summary>
		/// bTipoMovimiento
		/// </summary>
		public bool bTipoMovimiento
		{
			get
			{
				return this.btipoMovimiento;
			}
			set
			{
				this.btipoMovimiento = value;
			}
		}

		#endregion

		#region Constructors

		/// <summary>
		/// Nothing is assigned here, so every field keeps the language default listed on the field
		/// declarations.
		/// </summary>
		public Pca_MovimientosStockDto()
		{
		}


		/// <summary>
		/// Each argument goes through its property setter, in declaration order. No argument is
		/// checked, so null strings and a zero or negative quantity are stored as given.
		/// </summary>
		public Pca_MovimientosStockDto(int CveMovimientosStock, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, string Folio, string Justificacion, int CveStockAlimentosDetalle, decimal Cantidad, DateTime Fecha, bool TipoMovimiento)
		{
			this.iCveMovimientosStock = CveMovimientosStock;
			this.cCveNumeroUnidad = CveNumeroUnidad;
			this.cCveDelegacion = CveDelegacion;
			this.cCveEsquema = CveEsquema;
			this.cCveLocalidad = CveLocalidad;
			this.cFolio = Folio;
			this.cJustificacion = Justificacion;
			this.iCveStockAlimentosDetalle = CveStockAlimentosDetalle;
			this.fCantidad = Cantidad;
			this.dFecha = Fecha;
			this.bTipoMovimiento = TipoMovimiento;
		}


		/// <summary>
		/// Reads the public properties of dto, so a null dto throws NullReferenceException at the
		/// first assignment. Strings are shared by reference; because strings are immutable,
		/// changing one copy later does not affect the other.
		/// </summary>
		public Pca_MovimientosStockDto(Pca_MovimientosStockDto dto)
		{
			this.iCveMovimientosStock = dto.iCveMovimientosStock;
			this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
			this.cCveDelegacion = dto.cCveDelegacion;
			this.cCveEsquema = dto.cCveEsquema;
			this.cCveLocalidad = dto.cCveLocalidad;
			this.cFolio = dto.cFolio;
			this.cJustificacion = dto.cJustificacion;
			this.iCveStockAlimentosDetalle = dto.iCveStockAlimentosDetalle;
			this.fCantidad = dto.fCantidad;
			this.dFecha = dto.dFecha;
			this.bTipoMovimiento = dto.bTipoMovimiento;
		}
		#endregion

		#region To String
		/// <summary>
		/// To String
		/// </summary>
		public override string ToString()
		{
			// Builds the text by repeated concatenation. Each field is followed by a pipe, so the
			// result ends with a trailing pipe. The base text is joined to the first field with no
			// separator. A null string adds nothing, so an unset cFolio between two set fields
			// shows as two adjacent pipes, for example "5|A||".
			string representacion = "";
			representacion += base.ToString();
			representacion += this.iCveMovimientosStock.ToString() + "|";
			representacion += this.cCveNumeroUnidad + "|";
			representacion += this.cCveDelegacion + "|";
			representacion += this.cCveEsquema + "|";
			representacion += this.cCveLocalidad + "|";
			representacion += this.cFolio + "|";
			representacion += this.cJustificacion + "|";
			representacion += this.iCveStockAlimentosDetalle.ToString() + "|";
			// The decimal and DateTime values are formatted with the current culture, so the same
			// instance can produce different text on machines with different regional settings.
			representacion += this.fCantidad.ToString() + "|";
			representacion += this.dFecha.ToString() + "|";
			representacion += this.bTipoMovimiento.ToString() + "|";
			return representacion;
		}

		#endregion
	}
	#endregion
}
