/*
 * Holds one log record: an int identifier, an origin string, an int result code, a message string,
 * an instruction string, a timestamp and an int version. It can be built empty with defaults, from
 * all seven values, or as a copy of another instance. ToString joins the base class text and the
 * seven values with '|' separators.
 */
using System;

namespace BELDETOR.Dto 
{
    public class BitacoraHistoricoSyncDto : AbstractDto
    {
        private int iidbitacora = 0;
        private string stransaccionorigen = "";
        private int icveresultadotransaccion = 0;
        private string smensajetransaccion = "";
        private string sinstrucciontransaccion = "";
        /// <summary>
        /// Defaults to the local time at the moment the instance is built, so an empty-constructed
        /// record carries its creation time rather than DateTime.MinValue.
        /// </summary>
        private DateTime dfecha = System.DateTime.Now;
        private int iversionserver = 0;


        /// <summary>
        /// Leaves every field at its initializer: zeros, empty strings and the construction time.
        /// </summary>
        public BitacoraHistoricoSyncDto()
            : base()
        {
        }


        /// <summary>
        /// Stores each argument as given; a null string stays null here, and ToString then writes
        /// an empty segment for it.
        /// </summary>
        public BitacoraHistoricoSyncDto(int iidbitacora, string stransaccionorigen, int icveresultadotransaccion, string smensajetransaccion, string sinstrucciontransaccion, DateTime dfecha, int iversionserver)
        {
            this.iidbitacora = iidbitacora;
            this.stransaccionorigen = stransaccionorigen;
            this.icveresultadotransaccion = icveresultadotransaccion;
            this.smensajetransaccion = smensajetransaccion;
            this.sinstrucciontransaccion = sinstrucciontransaccion;
            this.dfecha = dfecha;
            this.iversionserver = iversionserver;
        }

        /// <summary>
        /// Reads the other instance's private fields directly, which C# allows within the same
        /// class. A null argument throws NullReferenceException. Nothing is passed to the base
        /// constructor, so AbstractDto's parameterless constructor sets up any base state rather
        /// than copying it from the source.
        /// </summary>
        public BitacoraHistoricoSyncDto(BitacoraHistoricoSyncDto Dto)
        {
            this.iidbitacora = Dto.iidbitacora;
            this.stransaccionorigen = Dto.stransaccionorigen;
            this.icveresultadotransaccion = Dto.icveresultadotransaccion;
            this.smensajetransaccion = Dto.smensajetransaccion;
            this.sinstrucciontransaccion = Dto.sinstrucciontransaccion;
            this.dfecha = Dto.dfecha;
            this.iversionserver = Dto.iversionserver;
        }

        public int iIdBitacora
        {
            get { return iidbitacora; }
            set { iidbitacora = value; }
        }

        public string sTransaccionOrigen
        {
            get { return stransaccionorigen; }
            set { stransaccionorigen = value; }
        }

        public int iCveResultadoTransaccion
        {
            get { return icveresultadotransaccion; }
            set { icveresultadotransaccion = value; }
        }

        public string sMensajeTransaccion
        {
            get { return smensajetransaccion; }
            set { smensajetransaccion = value; }
        }

        public string sInstruccionTransaccion
        {
            get { return sinstrucciontransaccion; }
            set { sinstrucciontransaccion = value; }
        }

        public DateTime dFecha
        {
            get { return dfecha; }
            set { dfecha = value; }
        }

        public int iVersionServer
        {
            get { return iversionserver; }
            set { iversionserver = value; }
        }

        /// <summary>
        /// Appends each value followed by '|', so the text ends with a trailing pipe. For id 5,
        /// origin "A", code 0, message "ok", null instruction, a date and version 2, the part after
        /// the base text reads "5|A|0|ok||&lt;date&gt;|2|". The date uses DateTime's default format
        /// for the current culture.
        /// </summary>
        public override string ToString()
        {
            string skey = "";
            skey += base.ToString();
            skey += (iIdBitacora) + "|";
            skey += (sTransaccionOrigen) + "|";
            skey += (iCveResultadoTransaccion) + "|";
            skey += (sMensajeTransaccion) + "|";
            skey += (sInstruccionTransaccion) + "|";
            skey += (dFecha) + "|";
            skey += (iVersionServer) + "|";
            return skey;
        }
    }
}
