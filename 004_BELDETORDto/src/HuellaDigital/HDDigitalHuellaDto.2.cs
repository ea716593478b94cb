using System;


namespace BELDETOR.Dto.HuellaDigital
{
    /// <summary>
    /// Describes la transferencia de datos para el objeto HDDigitalHuella 
    /// </summary>    
    public class HDDigitalHuellaDto : AbstractDto
    {
        /// <summary>
        /// Huella del Digital 
        /// </summary>
        private byte[] bhuella;
        /// <summary>
        /// CURP 
        /// </summary>
        private string cCURP = "";
        /// <summary>
        /// Fecha de registro 
        /// </summary>
        private DateTime dfecregistro = DateTime.Now;
        /// <summary>
        /// Clave de tipo de persona 
        /// </summary>
        private int icvetipoPersona = 0;
        /// <summary>
        /// Estatus 
        /// </summary>
        private bool bstatus = false;
        /// <summary>
        /// Mano 
        /// </summary>
        private int imano = 0;
        /// <summary>
        /// Dedo 
        /// </summary>
        private int idedo = 0;
        /// <summary>
        /// NSS 
        /// </summary>
        private string snss = "";
        /// <summary>
        /// CURP 
        /// </summary>
        private string scurpnino = "";
        /// <summary>
        /// Constructor por default 
        /// </summary>
        public HDDigitalHuellaDto() { }

        /// <summary>
        /// Constructor que establece los valores de las propiedades según los parámetros 
        /// </summary>
        public HDDigitalHuellaDto(string NSS, string CURPNino, byte[] huella)
        {
            // This constructor sets only the NSS, the child's CURP and the fingerprint bytes; the
            // other fields keep their defaults.
            snss = NSS;
            scurpnino = CURPNino;
            bhuella = huella;
        }

        /// <summary>
        /// Constructor que establece los valores de las propiedades según los parámetros 
        /// </summary> 
        public HDDigitalHuellaDto(string CURP, byte[] huella, DateTime FecRegistro, int cveTipoPersona, bool Status, int Mano, int Dedo)
        {
            // This constructor sets the person's fingerprint record. It does not set the NSS or
            // the child's CURP, which stay empty strings.
            this.cCURP = CURP;
            // The fingerprint array reference is stored as given, so the caller and this object
            // share the bytes.
            this.bhuella = huella;
            this.dfecregistro = FecRegistro;
            this.icvetipoPersona = cveTipoPersona;
            this.bstatus = Status;
            this.imano = Mano;
            this.idedo = Dedo;
        }

        /// <summary>
        /// Constructor que asigna una referencia (this) a los parámetros de la clase 
        /// </summary> 
        public HDDigitalHuellaDto(HDDigitalHuellaDto dto)
        {
            // Only the NSS, the child's CURP and the fingerprint reference are copied; the CURP,
            // date, type, status, hand and finger return to their defaults in the copy.
            this.snss = dto.snss;
            this.scurpnino = dto.scurpnino;
            this.bhuella = dto.bhuella;
        }

        /// <summary>
        /// Propiedad que almacena el NSS 
        /// </summary>
        public string sNSS
        {
            get { return snss; }
            set { snss = value; }
        }
        /// <summary>
        /// Propiedad que almacena el CURP 
        /// </summary>
        public string sCURPNino
        {
            get { return scurpnino; }
            set { scurpnino = value; }
        }

        /// <summary>
        /// Propiedad que almacena la huella digital de la Persona 
        /// </summary>
        public byte[] bHuella
        {
            get { return bhuella; }
            set { bhuella = value; }
        }
        /// <summary>
        /// Propiedad que almacena el CURP de la Persona 
        /// </summary>
        public string sCURP
        {
            get { return cCURP; }
            set { cCURP = value; }
        }

        /// <summary>
        /// Propiedad que almacena la fecha de registro de la Huella 
        /// </summary>
        public DateTime dFecRegistro
        {
            get { return dfecregistro; }
            set { dfecregistro = value; }
        }

        /// <summary>
        /// Propiedad que almacena la clave de tipo de persona 
        /// </summary>
        public int iCveTipoPersona
        {
            get { return icvetipoPersona; }
            set { icvetipoPersona = value; }
        }

        /// <summary>
        /// Propiedad que almacena el estatus de la Huella Digital de la Persona 
        /// </summary>
        public bool bStatus
        {
            get { return bstatus; }
            set { bstatus = value; }
        }

        /// <summary>
        /// Propiedad que almacena la mano ingresada de la Huella Digital 
        /// </summary>
        public int iMano
        {
            get { return imano; }
            set { imano = value; }
        }

        /// <summary>
        /// Propiedad que almacena el Dedo ingresado de la Huella Digital 
        /// </summary>
        public int iDedo
        {
            get { return idedo; }
            set { idedo = value; }
        }

        /// <summary>
        /// Convierte a un cadena de caracteres el objeto 
        /// </summary>
        /// <returns>Cadena con el contenido del objeto 
        /// </returns>
        public override string ToString()
        {
            String cadena = "";
            cadena += base.ToString();
            cadena = cadena + sNSS + "|";
            cadena = cadena + sCURPNino + "|";
            // A null fingerprint prints as an empty segment; otherwise the array's type name is
            // printed, not the bytes.
            cadena = cadena + bHuella?.ToString() + "|";
            cadena = cadena + sCURP + "|";
            // The registration date uses the current culture's general format, which includes the
            // time of day.
            cadena = cadena + dFecRegistro.ToString() + "|";
            cadena = cadena + iCveTipoPersona.ToString() + "|";
            cadena = cadena + bStatus.ToString() + "|";
            cadena = cadena + iMano.ToString() + "|";
            cadena = cadena + iDedo.ToString() + "|";
            return cadena;
        }
        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // Only the reference fields are set to null; the date, type, status, hand and finger
            // keep their values.
            this.sNSS = null;
            this.sCURPNino = null;
            this.bHuella = null;
            this.sCURP = null;
        }
    }

}
