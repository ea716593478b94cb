/*
 * Holds sixteen values, three strings and thirteen nullable numbers, dates and a flag, so that
 * StartNullDto can set each one to null. Instances come from the parameterless constructor with
 * field defaults, from sixteen plain values that are wrapped into nullables, or as a copy of
 * another instance. ToString writes all sixteen after the base text in declaration order, each
 * with a trailing pipe.
 */
namespace BELDETOR.Dto
{
    using System;

    public class SolicitudDto : AbstractDto
    {
        private short? sianio = new short?(0);
        private decimal? dcfolio = new decimal?(decimal.Zero);
        private string scurpNino = "";
        /// <summary>
        /// Each date field reads DateTime.Now when the instance is created, so the six dates of a
        /// new object hold the local time of its creation, read once per field; constructors that
        /// set them overwrite these values.
        /// </summary>
        private DateTime? dfechaEmision = new DateTime?(DateTime.Now);
        private DateTime? dfechaProbableInscripcion = new DateTime?(DateTime.Now);
        private DateTime? dfechaOrientacionInicial = new DateTime?(DateTime.Now);
        private string sobservaciones = "";
        private short? icveEstatus = new short?(0);
        private DateTime? dfechaInscripcion = new DateTime?(DateTime.Now);
        private DateTime? dfechaTramite = new DateTime?(DateTime.Now);
        /// <summary>
        /// The flag starts as false and the integer counters below as 0, through implicit
        /// conversion to their nullable types.
        /// </summary>
        private bool? benviar = new bool?(false);
        private string sfoliointernet = "";
        private int? iidinternet = 0;
        private int? iredictaminacion = 0;
        private int? iprioridad = 0;
        private DateTime? dfechaCancelacion = new DateTime?(DateTime.Now);
        
        public SolicitudDto() { }

        /// <summary>
        /// Every argument is a plain value type or a string, so an instance built here has no null
        /// number, date or flag; the strings can still be null if null is passed.
        /// </summary>
        public SolicitudDto(short sianio, decimal dcfolio, string scurpNino, DateTime dfechaEmision, DateTime dfechaProbableInscripcion, DateTime dfechaOrientacionInicial, string sobservaciones, short icveEstatus, DateTime dfechaInscripcion, DateTime dfechaTramite, bool benviar, string sfoliointernet, int iidinternet, int iredictaminacion, int iprioridad, DateTime dfechaCancelacion)
        {
            // Each plain argument is wrapped with new T?(value), which always yields HasValue
            // true.
            this.sianio = new short?(sianio);
            this.dcfolio = new decimal?(dcfolio);
            this.scurpNino = scurpNino;
            this.dfechaEmision = new DateTime?(dfechaEmision);
            this.dfechaProbableInscripcion = new DateTime?(dfechaProbableInscripcion);
            this.dfechaOrientacionInicial = new DateTime?(dfechaOrientacionInicial);
            this.sobservaciones = sobservaciones;
            this.icveEstatus = new short?(icveEstatus);
            this.dfechaInscripcion = new DateTime?(dfechaInscripcion);
            this.dfechaTramite = new DateTime?(dfechaTramite);
            this.benviar = new bool?(benviar);
            this.sfoliointernet = sfoliointernet;
            this.iidinternet = new int?(iidinternet);
            this.iredictaminacion = new int?(iredictaminacion);
            this.iprioridad = new int ?(iprioridad);
            this.dfechaCancelacion = new DateTime?(dfechaCancelacion);
        }

        /// <summary>
        /// Copies the sixteen fields directly; nullable values are copied as values, so changing a
        /// date on one object does not change the other.
        /// </summary>
        public SolicitudDto(SolicitudDto dto)
        {
            this.sianio = dto.sianio;
            this.dcfolio = dto.dcfolio;
            this.scurpNino = dto.scurpNino;
            this.dfechaEmision = dto.dfechaEmision;
            this.dfechaProbableInscripcion = dto.dfechaProbableInscripcion;
            this.dfechaOrientacionInicial = dto.dfechaOrientacionInicial;
            this.sobservaciones = dto.sobservaciones;
            this.icveEstatus = dto.icveEstatus;
            this.dfechaInscripcion = dto.dfechaInscripcion;
            this.dfechaTramite = dto.dfechaTramite;
            this.benviar = dto.benviar;
            this.sfoliointernet = dto.sfoliointernet;
            this.iidinternet = dto.iidinternet;
            this.iredictaminacion = dto.iredictaminacion;
            this.iprioridad = dto.iprioridad;
            this.dfechaCancelacion = dto.dfechaCancelacion;
        }

        /// <summary>
        /// This and the other nullable properties store and return the value as is; no range or
        /// format check is made on set.
        /// </summary>
        public short? siAnio
        {
            get { return this.sianio; }
            set { this.sianio = value;}
        }

        public decimal? dcFolio
        {
            get { return this.dcfolio; }
            set { this.dcfolio = value; }
        }

        /// <summary>
        /// The three string fields are the only ones not wrapped in Nullable, since string already
        /// accepts null.
        /// </summary>
        public string sCURPNino
        {
            get { return this.scurpNino; }
            set { this.scurpNino = value; }
        }

        public DateTime? dFechaEmision
        {
            get { return this.dfechaEmision; }
            set { this.dfechaEmision = value; }
        }

        public DateTime? dFechaProbableInscripcion
        {
            get { return this.dfechaProbableInscripcion; }
            set { this.dfechaProbableInscripcion = value; }
        }

        public DateTime? dFechaOrientacionInicial
        {
            get { return this.dfechaOrientacionInicial; }
            set { this.dfechaOrientacionInicial = value; }
        }

        public string sObservaciones
        {
            get { return this.sobservaciones; }
            set { this.sobservaciones = value; }
        }

        public short? iCveEstatus
        {
            get { return this.icveEstatus; }
            set { this.icveEstatus = value; }
        }

        public DateTime? dFechaInscripcion
        {
            get { return this.dfechaInscripcion; }
            set { this.dfechaInscripcion = value; }
        }

        public DateTime? dFechaTramite
        {
            get { return this.dfechaTramite; }
            set { this.dfechaTramite = value; }
        }

        public bool? bEnviar
        {
            get { return this.benviar; }
            set { this.benviar = value; }
        }

        public string sFolioInternet
        {
            get { return this.sfoliointernet; }
            set { this.sfoliointernet = value; }
        }

        public int? iIdInternet
        {
            get { return this.iidinternet; }
            set { this.iidinternet = value; }
        }

        public int? iRedictaminacion
        {
            get { return this.iredictaminacion; }
            set { this.iredictaminacion = value; }
        }

        public int? iPrioridad
        {
            get { return this.iprioridad; }
            set { this.iprioridad = value; }
        }

        public DateTime? dFechaCancelacion
        {
            get { return this.dfechaCancelacion; }
            set { this.dfechaCancelacion = value; }
        }

        public override string ToString()
        {
            string str = "";
            str += base.ToString();
            // A null nullable adds nothing before its pipe, so a cleared siAnio gives "|" while 0
            // gives "0|"; decimal dcFolio prints with the current culture, so 1.5 can appear as
            // "1,5".
            str = str + this.siAnio + "|";
            str = str + this.dcFolio + "|";
            str = str + this.sCURPNino + "|";
            // Dates without an explicit format use the current culture's default date and time
            // pattern, unlike dFechaTramite below.
            str = str + this.dFechaEmision + "|";
            str = str + this.dFechaProbableInscripcion + "|";
            str = str + this.dFechaOrientacionInicial + "|";
            str = str + this.sObservaciones + "|";
            str = str + this.iCveEstatus + "|";
            str = str + this.dFechaInscripcion + "|";
            // This date is printed as a long date with no time; when it is null nothing is printed.
            str = str + (this.dFechaTramite.HasValue ? this.dFechaTramite.Value.ToLongDateString() : "") + "|";
            // A bool? prints as "True" or "False", or as nothing when null.
            str = str + this.bEnviar + "|";
            str = str + this.sFolioInternet + "|";
            str = str + this.iIdInternet + "|";
            // The field is read directly and holds the same value the iRedictaminacion property
            // returns.
            str = str + this.iredictaminacion + "|";
            str = str + this.iPrioridad + "|";
            // The field is read directly; it holds the same value as dFechaCancelacion and prints
            // in the same default pattern as the other dates.
            return (str + this.dfechaCancelacion + "|");
        }

        /// <summary>
        /// Sets every field to null, so all dates and numbers read as missing.
        /// </summary>
        public override void StartNullDto()
        {
            this.siAnio = null;
            this.dcFolio = null;
            this.sCURPNino = null;
            this.dFechaEmision = null;
            this.dFechaProbableInscripcion = null;
            this.dFechaOrientacionInicial = null;
            this.sObservaciones = null;
            this.iCveEstatus = null;
            this.dFechaInscripcion = null;
            this.dFechaTramite = null;
            this.bEnviar = null;
            this.sFolioInternet = null;
            this.iIdInternet = null;
            this.iRedictaminacion = null;
            this.iPrioridad = null;
            this.dfechaCancelacion = null;
            this.dFechaCancelacion = null;
        }
    }
}
