/*
 * Carries one record of twenty-six values, most of them nullable. Twenty-four have backing fields
 * and two are auto-properties. An instance can be built from field defaults, from a
 * twenty-argument constructor or by copying another instance. ToString writes twenty of the values
 * after the base text as segments that each end in "|". StartNullDto sets the twenty-four backed
 * values to null, giving an instance whose unset values are null rather than defaults. A fresh
 * instance is not blank, because most fields start with concrete values; StartNullDto is the call
 * that empties them.
 */
using System;

namespace BELDETOR.Dto
{
    public class SolicitudDto : AbstractDto
    {
        /// <summary>
        /// These nullable fields start with concrete values (zero, "", false or the current time),
        /// so HasValue is true on a fresh instance. They become empty only through StartNullDto or
        /// an explicit null assignment.
        /// </summary>
        private Int16? sianio = 0;
        /// <summary>
        /// default(decimal) is 0m, which matches the zero start of the integer keys.
        /// </summary>
        private decimal? dcfolio = default(decimal);
        private string scurpNino = "";
        /// <summary>
        /// Each DateTime? default reads DateTime.Now separately while the instance is built. The
        /// seven dates that have a default can therefore differ from one another by a few ticks.
        /// </summary>
        private DateTime? dfechaEmision = DateTime.Now;
        private DateTime? dfechaProbableInscripcion = DateTime.Now;
        private DateTime? dfechaOrientacionInicial = DateTime.Now;
        private string sobservaciones = "";
        private Int16? icveEstatus = 0;
        private DateTime? dfechaInscripcion = DateTime.Now;
        private DateTime? dfechaTramite = DateTime.Now;
        private bool? benviar = false;
        private string sfoliointernet = "";
        private Int32? iidinternet = 0;
        private Int32? iredictaminacion = 0;
        private Int32? iprioridad = 0;
        private DateTime? dfechaCancelacion = DateTime.Now;
        private Int16? iidMedioCancelacion = 0;
        private Int16? iidMotivoCancelacion = 0;
        private Int16? icveEstatusAlCancelar = 0;
        /// <summary>
        /// The continuity fields have no default and no constructor parameter. They stay
        /// null until set through their properties.
        /// </summary>
        private bool? bcontinuidad;
        private DateTime? dfechaContinuidad;
        private Int16? sianioReferenciaContinuidad;
        private decimal? dcfolioReferenciaContinuidad;
        /// <summary>
        /// Unlike the other dates, the positional constructor takes this one as DateTime?, so a
        /// caller can pass null there directly.
        /// </summary>
        private DateTime? dfechaExamenNoRequisitado = DateTime.Now;
        public SolicitudDto()
        {
        }
        /// <summary>
        /// Nineteen of the twenty parameters are non-nullable, so this constructor cannot leave
        /// those fields null. bDiscapacidad and sCveNumeroSalaDiscapacidad are not parameters, so
        /// they stay null. All the string parameters are stored as given, null included.
        /// </summary>
        public SolicitudDto(Int16 sianio, decimal dcfolio, string scurpNino,
            DateTime dfechaEmision, DateTime dfechaProbableInscripcion,
            DateTime dfechaOrientacionInicial, string sobservaciones,
            Int16 icveEstatus, DateTime dfechaInscripcion, DateTime dfechaTramite,
            bool benviar, string sfoliointernet,
            Int32 iidinternet, Int32 iredictaminacion, Int32 iprioridad, DateTime dfechaCancelacion,
            Int16 iidMedioCancelacion, Int16 iidMotivoCancelacion, Int16 icveEstatusAlCancelar, DateTime? dfechaExamenNoRequisitado)
        {
            // Each non-nullable argument converts implicitly to its nullable field. For example,
            // an Int16 of 5 becomes a short? with HasValue true.
            this.sianio = sianio;
            this.dcfolio = dcfolio;
            this.scurpNino = scurpNino;
            this.dfechaEmision = dfechaEmision;
            this.dfechaProbableInscripcion = dfechaProbableInscripcion;
            this.dfechaOrientacionInicial = dfechaOrientacionInicial;
            this.sobservaciones = sobservaciones;
            this.icveEstatus = icveEstatus;
            this.dfechaInscripcion = dfechaInscripcion;
            this.dfechaTramite = dfechaTramite;
            this.benviar = benviar;
            this.sfoliointernet = sfoliointernet;
            this.iidinternet = iidinternet;
            this.iredictaminacion = iredictaminacion;
            this.iprioridad = iprioridad;
            this.dfechaCancelacion = dfechaCancelacion;
            this.iidMedioCancelacion = iidMedioCancelacion;
            this.iidMotivoCancelacion = iidMotivoCancelacion;
            this.icveEstatusAlCancelar = icveEstatusAlCancelar;
            this.dfechaExamenNoRequisitado = dfechaExamenNoRequisitado;
        }
        /// <summary>
        /// The continuity, bDiscapacidad and sCveNumeroSalaDiscapacidad values are copied as well.
        /// A null dto throws NullReferenceException.
        /// </summary>
        public SolicitudDto(SolicitudDto dto)
        {
            // C# lets code in the same class read the private fields of dto directly. The two
            // auto-properties at the end are copied through their accessors because they have no
            // named field.
            sianio = dto.sianio;
            dcfolio = dto.dcfolio;
            scurpNino = dto.scurpNino;
            dfechaEmision = dto.dfechaEmision;
            dfechaProbableInscripcion = dto.dfechaProbableInscripcion;
            dfechaOrientacionInicial = dto.dfechaOrientacionInicial;
            sobservaciones = dto.sobservaciones;
            icveEstatus = dto.icveEstatus;
            dfechaInscripcion = dto.dfechaInscripcion;
            dfechaTramite = dto.dfechaTramite;
            benviar = dto.benviar;
            sfoliointernet = dto.sfoliointernet;
            iidinternet = dto.iidinternet;
            iredictaminacion = dto.iredictaminacion;
            iprioridad = dto.iprioridad;
            dfechaCancelacion = dto.dfechaCancelacion;
            iidMedioCancelacion = dto.iidMedioCancelacion;
            iidMotivoCancelacion = dto.iidMotivoCancelacion;
            icveEstatusAlCancelar = dto.icveEstatusAlCancelar;
            dfechaExamenNoRequisitado = dto.dfechaExamenNoRequisitado;
            bcontinuidad = dto.bcontinuidad;
            dfechaContinuidad = dto.dfechaContinuidad;
            sianioReferenciaContinuidad = dto.sianioReferenciaContinuidad;
            dcfolioReferenciaContinuidad = dto.dcfolioReferenciaContinuidad;
            // The two auto-properties are copied here, even though StartNullDto and ToString skip
            // them.
            bDiscapacidad = dto.bDiscapacidad;
            sCveNumeroSalaDiscapacidad = dto.sCveNumeroSalaDiscapacidad;
        }
        /// <summary>
        /// Each property only reads or writes its backing field, with no check or conversion.
        /// Setting null through any of them is allowed.
        /// </summary>
        public Int16? siAnio { get { return sianio; } set { sianio = value; } }
        public decimal? dcFolio { get { return dcfolio; } set { dcfolio = value; } }
        public string sCURPNino { get { return scurpNino; } set { scurpNino = value; } }
        public DateTime? dFechaEmision { get { return dfechaEmision; } set { dfechaEmision = value; } }
        public DateTime? dFechaProbableInscripcion { get { return dfechaProbableInscripcion; } set { dfechaProbableInscripcion = value; } }
        public DateTime? dFechaOrientacionInicial { get { return dfechaOrientacionInicial; } set { dfechaOrientacionInicial = value; } }
        public string sObservaciones { get { return sobservaciones; } set { sobservaciones = value; } }
        public Int16? iCveEstatus { get { return icveEstatus; } set { icveEstatus = value; } }
        public DateTime? dFechaInscripcion { get { return dfechaInscripcion; } set { dfechaInscripcion = value; } }
        public DateTime? dFechaTramite { get { return dfechaTramite; } set { dfechaTramite = value; } }
        public bool? bEnviar { get { return benviar; } set { benviar = value; } }
        public string sFolioInternet { get { return sfoliointernet; } set { sfoliointernet = value; } }
        public Int32? iIdInternet { get { return iidinternet; } set { iidinternet = value; } }
        public Int32? iRedictaminacion { get { return iredictaminacion; } set { iredictaminacion = value; } }

        public Int32? iPrioridad { get { return iprioridad; } set { iprioridad = value; } }

        public DateTime? dFechaCancelacion { get { return dfechaCancelacion; } set { dfechaCancelacion = value; } }
        public Int16? iIdMedioCancelacion { get { return iidMedioCancelacion; } set { iidMedioCancelacion = value; } }
        public Int16? iIdMotivoCancelacion { get { return iidMotivoCancelacion; } set { iidMotivoCancelacion = value; } }
        public Int16? iCveEstatusAlCancelar { get { return icveEstatusAlCancelar; } set { icveEstatusAlCancelar = value; } }
        /// <summary>
        /// Reading .Value on any of these four continuity properties without first checking
        /// HasValue throws InvalidOperationException on a fresh instance.
        /// </summary>
        public bool? bContinuidad { get { return bcontinuidad; } set { bcontinuidad = value; } }
        public DateTime? dFechaContinuidad { get { return dfechaContinuidad; } set { dfechaContinuidad = value; } }
        public short? siAnioReferenciaContinuidad { get { return sianioReferenciaContinuidad; } set { sianioReferenciaContinuidad = value; } }
        public decimal? dcFolioReferenciaContinuidad { get { return dcfolioReferenciaContinuidad; } set { dcfolioReferenciaContinuidad = value; } }

        /// <summary>
        /// Auto-properties with no backing field. StartNullDto and ToString
        /// leave them out.
        /// </summary>
        public bool? bDiscapacidad { get; set; }
        public string sCveNumeroSalaDiscapacidad { get; set; }
        /// <summary>
        /// This property comes after the auto-properties but is backed by
        /// dfechaExamenNoRequisitado. StartNullDto therefore clears it, and ToString writes it
        /// last.
        /// </summary>
        public DateTime? dFechaExamenNoRequisitado { get { return dfechaExamenNoRequisitado; } set { dfechaExamenNoRequisitado = value; } }
        /// <summary>
        /// Twenty values are written; the four continuity values are not among them. Nullable
        /// ToString returns "" when empty, so a null number or date prints as an empty segment
        /// rather than throwing. For example, after StartNullDto the output is the base text
        /// followed by twenty "|" characters in a row.
        /// </summary>
        public override string ToString()
        {
            string cadena = "";
            cadena += base.ToString();
            // siAnio and the other Int16? and Int32? values print in plain digits, such as "5".
            cadena += siAnio.ToString() + "|";
            // dcFolio prints in decimal's current-culture format, so 12.5m may appear as "12.5" or
            // "12,5".
            cadena += dcFolio.ToString() + "|";
            cadena += sCURPNino + "|";
            // This date and the others below, except dFechaTramite, use DateTime's default
            // current-culture format with both date and time.
            cadena += dFechaEmision.ToString() + "|";
            cadena += dFechaProbableInscripcion.ToString() + "|";
            cadena += dFechaOrientacionInicial.ToString() + "|";
            cadena += sObservaciones + "|";
            cadena += iCveEstatus.ToString() + "|";
            cadena += dFechaInscripcion.ToString() + "|";
            // This is the only field read through .Value. It prints as an empty segment when
            // dFechaTramite is null, for example after StartNullDto. It also prints as a long date
            // without a time, unlike the other dates.
            cadena += (dFechaTramite.HasValue ? dFechaTramite.Value.ToLongDateString() : "") + "|";
            // A null bEnviar prints as an empty segment; true prints "True".
            cadena += bEnviar.ToString() + "|";
            cadena += sFolioInternet + "|";
            cadena += iIdInternet.ToString() + "|";
            cadena += iRedictaminacion.ToString() + "|";
            cadena += iPrioridad.ToString() + "|";
            cadena += dFechaCancelacion.ToString() + "|";
            cadena += iIdMedioCancelacion.ToString() + "|";
            cadena += iIdMotivoCancelacion.ToString() + "|";
            cadena += iCveEstatusAlCancelar.ToString() + "|";
            cadena += dFechaExamenNoRequisitado.ToString() + "|";
            return cadena;
        }
        /// <summary>
        /// Sets every backed field to null, including the continuity fields. After this call
        /// bDiscapacidad and
        /// sCveNumeroSalaDiscapacidad keep their values.
        /// </summary>
        public override void StartNullDto()
        {
            // Each setter only writes its backing field, so clearing through the properties has
            // the same effect as nulling the fields.
            siAnio = null;
            dcFolio = null;
            sCURPNino = null;
            dFechaEmision = null;
            dFechaProbableInscripcion = null;
            dFechaOrientacionInicial = null;
            sObservaciones = null;
            iCveEstatus = null;
            dFechaInscripcion = null;
            // dFechaTramite is also cleared here; ToString reads it through HasValue, so it still
            // prints an empty segment.
            dFechaTramite = null;
            bEnviar = null;
            sFolioInternet = null;
            iIdInternet = null;
            iRedictaminacion = null;
            iPrioridad = null;
            dFechaCancelacion = null;
            iIdMedioCancelacion = null;
            iIdMotivoCancelacion = null;
            iCveEstatusAlCancelar = null;
            bContinuidad = null;
            dFechaContinuidad = null;
            siAnioReferenciaContinuidad = null;
            dcFolioReferenciaContinuidad = null;
            // This is the last backed field to be cleared. Nothing in this method touches the two
            // auto-properties.
            dFechaExamenNoRequisitado = null;
        }
    }
}
