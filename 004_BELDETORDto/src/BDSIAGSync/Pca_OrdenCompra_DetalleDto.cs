/*
 * Holds one line of twenty-seven values: an integer key, four string codes, three optional integer
 * codes, five optional dates, five optional decimal quantities, six required decimal amounts, a
 * free-text string and two more optional integer codes. Most members are Nullable, so an absent
 * value can be told apart from zero, but only when the object is filled through setters or copied,
 * because the full constructor takes non-nullable arguments. ToString writes the base text and
 * then every field followed by "|", turning each null into an empty segment.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// [Serializable] lets runtime serializers walk these fields; Nullable&lt;T&gt;, decimal,
    /// DateTime and string all serialize, so any new field must be of a serializable type too.
    /// </summary>
    [Serializable]
    public class Pca_OrdenCompra_DetalleDto : BaseDto
    {
		private int _iCveOrdenCompra_Detalle;
		private string _cCveNumeroUnidad;
		private string _cCveDelegacion;
		private string _cCveEsquema;
		private string _cCveLocalidad;
		/// <summary>
		/// These three codes are Nullable&lt;int&gt;: they stay null after the parameterless
		/// constructor until a setter or the copy constructor gives them a value.
		/// </summary>
		private System.Nullable<int> _iCveIngrediente;
		private System.Nullable<int> _iCveCatIngredienteSustitucion;
		private System.Nullable<int> _iCveCatFrutas;
		/// <summary>
		/// The five dates are optional, and a null date prints as an empty segment in ToString
		/// instead of a formatted date.
		/// </summary>
		private System.Nullable<DateTime> _dFechaUtilizacionLunes;
		private System.Nullable<DateTime> _dFechaUtilizacionMartes;
		private System.Nullable<DateTime> _dFechaUtilizacionMiercoles;
		private System.Nullable<DateTime> _dFechaUtilizacionJueves;
		private System.Nullable<DateTime> _dFechaUtilizacionViernes;
		/// <summary>
		/// The five quantities are optional as well and print "" when null.
		/// </summary>
		private System.Nullable<decimal> _fCantidadLunes;
		private System.Nullable<decimal> _fCantidadMartes;
		private System.Nullable<decimal> _fCantidadMiercoles;
		private System.Nullable<decimal> _fCantidadJueves;
		private System.Nullable<decimal> _fCantidadViernes;
		/// <summary>
		/// The six amounts starting here are plain decimals, so they are always present and default
		/// to 0; none of them is computed in this class, so fCantidadTotal and fCostoTotal hold
		/// whatever the caller stored.
		/// </summary>
		private decimal _fCantidadTotal;
		private decimal _fCantidadPresentacion;
		private decimal _fCantidadSurtida;
		private decimal _fCantidadRecibida;
		private decimal _fCostoUnitario;
		private decimal _fCostoTotal;
		private string _cObservaciones;
		/// <summary>
		/// The last two codes are also nullable and are not set by the parameterless constructor.
		/// </summary>
		private System.Nullable<int> _iCveOrdenCompra;
		private System.Nullable<int> _iCveCatProveedor;
		
		/// <summary>
		/// Every property below is a bare get/set over its backing field, with no validation,
		/// rounding or null checks.
		/// </summary>
		public int iCveOrdenCompra_Detalle 
		{ 
			get { return _iCveOrdenCompra_Detalle; } 
            set { _iCveOrdenCompra_Detalle = value; }
		}
		public string cCveNumeroUnidad 
		{ 
			get { return _cCveNumeroUnidad; } 
            set { _cCveNumeroUnidad = value; }
		}
		public string cCveDelegacion 
		{ 
			get { return _cCveDelegacion; } 
            set { _cCveDelegacion = value; }
		}
		public string cCveEsquema 
		{ 
			get { return _cCveEsquema; } 
            set { _cCveEsquema = value; }
		}
		public string cCveLocalidad 
		{ 
			get { return _cCveLocalidad; } 
            set { _cCveLocalidad = value; }
		}
		public System.Nullable<int> iCveIngrediente 
		{ 
			get { return _iCveIngrediente; } 
            set { _iCveIngrediente = value; }
		}
		public System.Nullable<int> iCveCatIngredienteSustitucion 
		{ 
			get { return _iCveCatIngredienteSustitucion; } 
            set { _iCveCatIngredienteSustitucion = value; }
		}
		public System.Nullable<int> iCveCatFrutas 
		{ 
			get { return _iCveCatFrutas; } 
            set { _iCveCatFrutas = value; }
		}
		public System.Nullable<DateTime> dFechaUtilizacionLunes 
		{ 
			get { return _dFechaUtilizacionLunes; } 
            set { _dFechaUtilizacionLunes = value; }
		}
		public System.Nullable<DateTime> dFechaUtilizacionMartes 
		{ 
			get { return _dFechaUtilizacionMartes; } 
            set { _dFechaUtilizacionMartes = value; }
		}
		public System.Nullable<DateTime> dFechaUtilizacionMiercoles 
		{ 
			get { return _dFechaUtilizacionMiercoles; } 
            set { _dFechaUtilizacionMiercoles = value; }
		}
		public System.Nullable<DateTime> dFechaUtilizacionJueves 
		{ 
			get { return _dFechaUtilizacionJueves; } 
            set { _dFechaUtilizacionJueves = value; }
		}
		public System.Nullable<DateTime> dFechaUtilizacionViernes 
		{ 
			get { return _dFechaUtilizacionViernes; } 
            set { _dFechaUtilizacionViernes = value; }
		}
		public System.Nullable<decimal> fCantidadLunes 
		{ 
			get { return _fCantidadLunes; } 
            set { _fCantidadLunes = value; }
		}
		public System.Nullable<decimal> fCantidadMartes 
		{ 
			get { return _fCantidadMartes; } 
            set { _fCantidadMartes = value; }
		}
		public System.Nullable<decimal> fCantidadMiercoles 
		{ 
			get { return _fCantidadMiercoles; } 
            set { _fCantidadMiercoles = value; }
		}
		public System.Nullable<decimal> fCantidadJueves 
		{ 
			get { return _fCantidadJueves; } 
            set { _fCantidadJueves = value; }
		}
		public System.Nullable<decimal> fCantidadViernes 
		{ 
			get { return _fCantidadViernes; } 
            set { _fCantidadViernes = value; }
		}
		public decimal fCantidadTotal 
		{ 
			get { return _fCantidadTotal; } 
            set { _fCantidadTotal = value; }
		}
		public decimal fCantidadPresentacion 
		{ 
			get { return _fCantidadPresentacion; } 
            set { _fCantidadPresentacion = value; }
		}
		public decimal fCantidadSurtida 
		{ 
			get { return _fCantidadSurtida; } 
            set { _fCantidadSurtida = value; }
		}
		public decimal fCantidadRecibida 
		{ 
			get { return _fCantidadRecibida; } 
            set { _fCantidadRecibida = value; }
		}
		public decimal fCostoUnitario 
		{ 
			get { return _fCostoUnitario; } 
            set { _fCostoUnitario = value; }
		}
		public decimal fCostoTotal 
		{ 
			get { return _fCostoTotal; } 
            set { _fCostoTotal = value; }
		}
		public string cObservaciones 
		{ 
			get { return _cObservaciones; } 
            set { _cObservaciones = value; }
		}
		public System.Nullable<int> iCveOrdenCompra 
		{ 
			get { return _iCveOrdenCompra; } 
            set { _iCveOrdenCompra = value; }
		}
		public System.Nullable<int> iCveCatProveedor 
		{ 
			get { return _iCveCatProveedor; } 
            set { _iCveCatProveedor = value; }
		}
		
        /// <summary>
        /// Leaves all Nullable members null, the six amounts at 0 and the strings null, which is
        /// the only shown way, apart from copying, to start with absent codes, dates or quantities.
        /// </summary>
        public Pca_OrdenCompra_DetalleDto() : base()
        {
        }
        
        /// <summary>
        /// The int, DateTime and decimal arguments are converted implicitly into the Nullable
        /// fields, so after this constructor every Nullable member has a value; for example,
        /// passing 0 for CveCatFrutas stores 0, not null, and ToString then prints "0" rather than
        /// an empty segment.
        /// </summary>
        public Pca_OrdenCompra_DetalleDto(int CveOrdenCompra_Detalle, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, int CveIngrediente, int CveCatIngredienteSustitucion, int CveCatFrutas, DateTime FechaUtilizacionLunes, DateTime FechaUtilizacionMartes, DateTime FechaUtilizacionMiercoles, DateTime FechaUtilizacionJueves, DateTime FechaUtilizacionViernes, decimal CantidadLunes, decimal CantidadMartes, decimal CantidadMiercoles, decimal CantidadJueves, decimal CantidadViernes, decimal CantidadTotal, decimal CantidadPresentacion, decimal CantidadSurtida, decimal CantidadRecibida, decimal CostoUnitario, decimal CostoTotal, string Observaciones, int CveOrdenCompra, int CveCatProveedor) : base()
        {
			this.iCveOrdenCompra_Detalle = CveOrdenCompra_Detalle;
			this.cCveNumeroUnidad = CveNumeroUnidad;
			this.cCveDelegacion = CveDelegacion;
			this.cCveEsquema = CveEsquema;
			this.cCveLocalidad = CveLocalidad;
			this.iCveIngrediente = CveIngrediente;
			this.iCveCatIngredienteSustitucion = CveCatIngredienteSustitucion;
			this.iCveCatFrutas = CveCatFrutas;
			this.dFechaUtilizacionLunes = FechaUtilizacionLunes;
			this.dFechaUtilizacionMartes = FechaUtilizacionMartes;
			this.dFechaUtilizacionMiercoles = FechaUtilizacionMiercoles;
			this.dFechaUtilizacionJueves = FechaUtilizacionJueves;
			this.dFechaUtilizacionViernes = FechaUtilizacionViernes;
			this.fCantidadLunes = CantidadLunes;
			this.fCantidadMartes = CantidadMartes;
			this.fCantidadMiercoles = CantidadMiercoles;
			this.fCantidadJueves = CantidadJueves;
			this.fCantidadViernes = CantidadViernes;
			this.fCantidadTotal = CantidadTotal;
			this.fCantidadPresentacion = CantidadPresentacion;
			this.fCantidadSurtida = CantidadSurtida;
			this.fCantidadRecibida = CantidadRecibida;
			this.fCostoUnitario = CostoUnitario;
			this.fCostoTotal = CostoTotal;
			this.cObservaciones = Observaciones;
			this.iCveOrdenCompra = CveOrdenCompra;
			this.iCveCatProveedor = CveCatProveedor;
        }
        
        /// <summary>
        /// Copies all twenty-seven fields, and Nullable members keep their null or non-null state;
        /// the base part comes from base() and not from dto, and a null dto throws
        /// NullReferenceException.
        /// </summary>
        public Pca_OrdenCompra_DetalleDto(Pca_OrdenCompra_DetalleDto dto) : base()
        {
			this.iCveOrdenCompra_Detalle = dto.iCveOrdenCompra_Detalle;
			this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
			this.cCveDelegacion = dto.cCveDelegacion;
			this.cCveEsquema = dto.cCveEsquema;
			this.cCveLocalidad = dto.cCveLocalidad;
			this.iCveIngrediente = dto.iCveIngrediente;
			this.iCveCatIngredienteSustitucion = dto.iCveCatIngredienteSustitucion;
			this.iCveCatFrutas = dto.iCveCatFrutas;
			this.dFechaUtilizacionLunes = dto.dFechaUtilizacionLunes;
			this.dFechaUtilizacionMartes = dto.dFechaUtilizacionMartes;
			this.dFechaUtilizacionMiercoles = dto.dFechaUtilizacionMiercoles;
			this.dFechaUtilizacionJueves = dto.dFechaUtilizacionJueves;
			this.dFechaUtilizacionViernes = dto.dFechaUtilizacionViernes;
			this.fCantidadLunes = dto.fCantidadLunes;
			this.fCantidadMartes = dto.fCantidadMartes;
			this.fCantidadMiercoles = dto.fCantidadMiercoles;
			this.fCantidadJueves = dto.fCantidadJueves;
			this.fCantidadViernes = dto.fCantidadViernes;
			this.fCantidadTotal = dto.fCantidadTotal;
			this.fCantidadPresentacion = dto.fCantidadPresentacion;
			this.fCantidadSurtida = dto.fCantidadSurtida;
			this.fCantidadRecibida = dto.fCantidadRecibida;
			this.fCostoUnitario = dto.fCostoUnitario;
			this.fCostoTotal = dto.fCostoTotal;
			this.cObservaciones = dto.cObservaciones;
			this.iCveOrdenCompra = dto.iCveOrdenCompra;
			this.iCveCatProveedor = dto.iCveCatProveedor;
        }
        
        /// <summary>
        /// Builds twenty-seven pipe-terminated segments after the base text, so the result always
        /// ends with "|" and can be split back by position.
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena +=  base.ToString();
			cadena = cadena + this.iCveOrdenCompra_Detalle.ToString() + "|";
			cadena = cadena + this.cCveNumeroUnidad + "|";
			cadena = cadena + this.cCveDelegacion + "|";
			cadena = cadena + this.cCveEsquema + "|";
			cadena = cadena + this.cCveLocalidad + "|";
			// Nullable<int>.ToString returns "" when there is no value, so these three need no
			// HasValue check: a null code yields "|" alone and 5 yields "5|".
			cadena = cadena + this.iCveIngrediente.ToString() + "|";
			cadena = cadena + this.iCveCatIngredienteSustitucion.ToString() + "|";
			cadena = cadena + this.iCveCatFrutas.ToString() + "|";
			// Nullable<DateTime> has no ToShortDateString, so HasValue chooses between formatting
			// .Value with the current culture's short date pattern and an empty string.
			cadena = cadena + (this.dFechaUtilizacionLunes.HasValue ? this.dFechaUtilizacionLunes.Value.ToShortDateString() : "") + "|";
			cadena = cadena + (this.dFechaUtilizacionMartes.HasValue ? this.dFechaUtilizacionMartes.Value.ToShortDateString() : "") + "|";
			cadena = cadena + (this.dFechaUtilizacionMiercoles.HasValue ? this.dFechaUtilizacionMiercoles.Value.ToShortDateString() : "") + "|";
			cadena = cadena + (this.dFechaUtilizacionJueves.HasValue ? this.dFechaUtilizacionJueves.Value.ToShortDateString() : "") + "|";
			cadena = cadena + (this.dFechaUtilizacionViernes.HasValue ? this.dFechaUtilizacionViernes.Value.ToShortDateString() : "") + "|";
			// A null quantity prints as ""; a set one is formatted with the current culture, so
			// 2.5 appears as "2.5" or "2,5" depending on the decimal separator, and parsing the
			// text back needs the same culture.
			cadena = cadena + this.fCantidadLunes.ToString() + "|";
			cadena = cadena + this.fCantidadMartes.ToString() + "|";
			cadena = cadena + this.fCantidadMiercoles.ToString() + "|";
			cadena = cadena + this.fCantidadJueves.ToString() + "|";
			cadena = cadena + this.fCantidadViernes.ToString() + "|";
			// These required amounts always print a number, "0" when never set, using the same
			// culture-dependent formatting.
			cadena = cadena + this.fCantidadTotal.ToString() + "|";
			cadena = cadena + this.fCantidadPresentacion.ToString() + "|";
			cadena = cadena + this.fCantidadSurtida.ToString() + "|";
			cadena = cadena + this.fCantidadRecibida.ToString() + "|";
			cadena = cadena + this.fCostoUnitario.ToString() + "|";
			cadena = cadena + this.fCostoTotal.ToString() + "|";
			// The text is appended as is: a null gives an empty segment, and a "|" inside it
			// yields one more segment than there are fields.
			cadena = cadena + this.cObservaciones + "|";
			// Both trailing codes print "" when null, and the final "|" closes the line like every
			// other segment.
			cadena = cadena + this.iCveOrdenCompra.ToString() + "|";
			cadena = cadena + this.iCveCatProveedor.ToString() + "|";
            return cadena;
        }
    }
}
