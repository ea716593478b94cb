/*
 * Holds one record of ten values (an integer key, four string codes, three dates and two flags) as
 * a serializable subclass of BaseDto. Values arrive through the property setters, the ten-argument
 * constructor or the copy constructor, and none of these paths checks or transforms them. ToString
 * flattens the record into pipe-terminated text after the base class text, with the fields in
 * declaration order.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// [Serializable] lets runtime serializers walk the private fields below, so any field added
    /// later must also be of a serializable type or serialization fails.
    /// </summary>
    [Serializable]
    public class Pca_ConcentradoRacionesDto : BaseDto
    {
		private int _iCveConcentradoRaciones;
		private string _cCveNumeroUnidad;
		private string _cCveDelegacion;
		private string _cCveEsquema;
		private string _cCveLocalidad;
		private DateTime _dFechaCreacion;
		private DateTime _dFechaInicio;
		private DateTime _dFechaFin;
		private bool _bPlaneado;
		private bool _bAutomatico;
		
		/// <summary>
		/// Every property here is a plain pass-through to its backing field with no validation, so
		/// null strings and unset dates, which hold DateTime.MinValue, are stored and returned as
		/// given.
		/// </summary>
		public int iCveConcentradoRaciones 
		{ 
			get { return _iCveConcentradoRaciones; } 
            set { _iCveConcentradoRaciones = value; }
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
		public DateTime dFechaCreacion 
		{ 
			get { return _dFechaCreacion; } 
            set { _dFechaCreacion = value; }
		}
		public DateTime dFechaInicio 
		{ 
			get { return _dFechaInicio; } 
            set { _dFechaInicio = value; }
		}
		public DateTime dFechaFin 
		{ 
			get { return _dFechaFin; } 
            set { _dFechaFin = value; }
		}
		public bool bPlaneado 
		{ 
			get { return _bPlaneado; } 
            set { _bPlaneado = value; }
		}
		public bool bAutomatico 
		{ 
			get { return _bAutomatico; } 
            set { _bAutomatico = value; }
		}
		
        /// <summary>
        /// Leaves each field at its default: 0 for the key, null for the strings, DateTime.MinValue
        /// for the dates and false for the flags.
        /// </summary>
        public Pca_ConcentradoRacionesDto() : base()
        {
        }
        
        public Pca_ConcentradoRacionesDto(int CveConcentradoRaciones, string CveNumeroUnidad, string CveDelegacion, string CveEsquema, string CveLocalidad, DateTime FechaCreacion, DateTime FechaInicio, DateTime FechaFin, bool Planeado, bool Automatico) : base()
        {
			this.iCveConcentradoRaciones = CveConcentradoRaciones;
			this.cCveNumeroUnidad = CveNumeroUnidad;
			this.cCveDelegacion = CveDelegacion;
			this.cCveEsquema = CveEsquema;
			this.cCveLocalidad = CveLocalidad;
			this.dFechaCreacion = FechaCreacion;
			this.dFechaInicio = FechaInicio;
			this.dFechaFin = FechaFin;
			this.bPlaneado = Planeado;
			this.bAutomatico = Automatico;
        }
        
        /// <summary>
        /// Copies the ten fields declared here one by one, while the base part is built by base()
        /// and is not taken from dto; a null dto throws NullReferenceException on the first read.
        /// </summary>
        public Pca_ConcentradoRacionesDto(Pca_ConcentradoRacionesDto dto) : base()
        {
			this.iCveConcentradoRaciones = dto.iCveConcentradoRaciones;
			this.cCveNumeroUnidad = dto.cCveNumeroUnidad;
			this.cCveDelegacion = dto.cCveDelegacion;
			this.cCveEsquema = dto.cCveEsquema;
			this.cCveLocalidad = dto.cCveLocalidad;
			this.dFechaCreacion = dto.dFechaCreacion;
			this.dFechaInicio = dto.dFechaInicio;
			this.dFechaFin = dto.dFechaFin;
			this.bPlaneado = dto.bPlaneado;
			this.bAutomatico = dto.bAutomatico;
        }
        
        /// <summary>
        /// Each field is appended with a trailing "|", giving ten segments after the base text and
        /// ending the line with a pipe, and a null string adds an empty segment; dates use the
        /// current culture's short date pattern, and flags print True or False, so key 7, Planeado
        /// true and Automatico false give base text + "7|…|True|False|".
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena +=  base.ToString();
			cadena = cadena + this.iCveConcentradoRaciones.ToString() + "|";
			cadena = cadena + this.cCveNumeroUnidad + "|";
			cadena = cadena + this.cCveDelegacion + "|";
			cadena = cadena + this.cCveEsquema + "|";
			cadena = cadena + this.cCveLocalidad + "|";
			cadena = cadena + this.dFechaCreacion.ToShortDateString() + "|";
			cadena = cadena + this.dFechaInicio.ToShortDateString() + "|";
			cadena = cadena + this.dFechaFin.ToShortDateString() + "|";
			cadena = cadena + this.bPlaneado.ToString() + "|";
			cadena = cadena + this.bAutomatico.ToString() + "|";
            return cadena;
        }
    }
}
