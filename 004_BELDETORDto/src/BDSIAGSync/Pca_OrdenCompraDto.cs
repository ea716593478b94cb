/*
 * Carries one record of nine values (an integer key, four string codes, two dates, a second
 * integer code and a flag) as a serializable subclass of BaseDto. It is filled through setters,
 * the nine-argument constructor or the copy constructor, none of which validate or derive
 * anything. ToString renders it as the base class text followed by one pipe-terminated segment per
 * field, in declaration order.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// [Serializable] makes the private fields visible to runtime serializers, so each field added
    /// must be of a serializable type.
    /// </summary>
    [Serializable]
    public class Pca_OrdenCompraDto : BaseDto
    {
		private int _iCveOrdenCompra;
		private string _cCveNumeroUnidad;
		private string _cCveDelegacion;
		private string _cCveEsquema;
		private string _cCveLocalidad;
		private DateTime _dFechaElaboracion;
		private DateTime _dFechaSurtido;
		private int _iCveOpcionSurtido;
		private bool _bOrdenCerrada;
		
		/// <summary>
		/// These properties only read and write their backing fields, so any value, including null
		/// codes or unset dates holding DateTime.MinValue, is kept as given.
		/// </summary>
		public int iCveOrdenCompra 
		{ 
			get { return _iCveOrdenCompra; } 
            set { _iCveOrdenCompra = value; }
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
		public DateTime dFechaElaboracion 
		{ 
			get { return _dFechaElaboracion; } 
            set { _dFechaElaboracion = value; }
		}
		public DateTime dFechaSurtido 
		{ 
			get { return _dFechaSurtido; } 
            set { _dFechaSurtido = value; }
		}
		public int iCveOpcionSurtido 
		{ 
			get { return _iCveOpcionSurtido; } 
            set { _iCveOpcionSurtido = value; }
		}
		public bool bOrdenCerrada 
		{ 
			get { return _bOrdenCerrada; } 
            set { _bOrdenCerrada = value; }
		}
		
        /// <summary>
        /// After this constructor the integers are 0, the strings null, both dates
        /// DateTime.MinValue and bOrdenCerrada false.
        /// </summary>
        public Pca_OrdenCompraDto() : base()
        {
        }
        
        public Pca_OrdenCompraDto(int CveOrdenCompra, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, DateTime FechaElaboracion, DateTime FechaSurtido, int CveOpcionSurtido, bool OrdenCerrada) : base()
        {
			this.iCveOrdenCompra = CveOrdenCompra;
			this.cCveNumeroUnidad = CveNumeroUnidad;
			this.cCveDelegacion = CveDelegacion;
			this.cCveEsquema = CveEsquema;
			this.cCveLocalidad = CveLocalidad;
			this.dFechaElaboracion = FechaElaboracion;
			this.dFechaSurtido = FechaSurtido;
			this.iCveOpcionSurtido = CveOpcionSurtido;
			this.bOrdenCerrada = OrdenCerrada;
        }
        
        /// <summary>
        /// Copies the nine fields declared here, while the base part comes from base() rather than
        /// from dto; passing null throws NullReferenceException.
        /// </summary>
        public Pca_OrdenCompraDto(Pca_OrdenCompraDto dto) : base()
        {
			this.iCveOrdenCompra = dto.iCveOrdenCompra;
			this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
			this.cCveDelegacion = dto.cCveDelegacion;
			this.cCveEsquema = dto.cCveEsquema;
			this.cCveLocalidad = dto.cCveLocalidad;
			this.dFechaElaboracion = dto.dFechaElaboracion;
			this.dFechaSurtido = dto.dFechaSurtido;
			this.iCveOpcionSurtido = dto.iCveOpcionSurtido;
			this.bOrdenCerrada = dto.bOrdenCerrada;
        }
        
        /// <summary>
        /// Produces nine pipe-terminated segments after the base text, with a null string becoming
        /// an empty segment and dates formatted with the current culture's short pattern; for
        /// example, iCveOpcionSurtido 3 and bOrdenCerrada false end the text with "|3|False|".
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena +=  base.ToString();
			cadena = cadena + this.iCveOrdenCompra.ToString() + "|";
			cadena = cadena + this.cCveNumeroUnidad + "|";
			cadena = cadena + this.cCveDelegacion + "|";
			cadena = cadena + this.cCveEsquema + "|";
			cadena = cadena + this.cCveLocalidad + "|";
			cadena = cadena + this.dFechaElaboracion.ToShortDateString() + "|";
			cadena = cadena + this.dFechaSurtido.ToShortDateString() + "|";
			cadena = cadena + this.iCveOpcionSurtido.ToString() + "|";
			cadena = cadena + this.bOrdenCerrada.ToString() + "|";
            return cadena;
        }
    }
}
