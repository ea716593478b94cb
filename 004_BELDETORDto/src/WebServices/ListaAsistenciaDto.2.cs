/*
 * Holds one attendance row for a child in a room and shift: key codes, dates, entry and exit
 * times, and entry and exit details. Those details include person type, manual flags and
 * authorized-person keys, plus tutor-type and continuity changes. All properties are plain get/set
 * over private fields. ToString renders a pipe-delimited line with base.ToString() first and the
 * row's values after it in a fixed order, which any reader that splits on "|" depends on.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class ListaAsistenciaDto : AbstractDto
    {
        #region Variables Privadas
        private string scveNumeroSala = "";
        private string scveTurno = "";
        private string stipoAsistencia = "";
        private string scURPNino = "";        
        /// <summary>
        /// These dates start at the clock time of construction, so unset dates print as the day of
        /// creation rather than as blanks.
        /// </summary>
        private DateTime dfechaInscripcion = DateTime.Now;
        private DateTime dfechaAsistencia = DateTime.Now;
        private DateTime dfecha = DateTime.Now;
        private bool besAseguradoDRARONO = false;
        private string ssalaAnterior = "";
        private string scveNumeroUnidad = "";
        private string scveDelegacion = "";
        private string scveEsquema = "";
        private string scveLocalidad = "";
        private string shoraentrada = "";
        private string shorasalida = "";
        //Campo de baja - indica la fecha del ultimo dia de servicio
        private DateTime dbaja = DateTime.Now;

        /// <summary>
        /// Fields from here on have no initializer. The decimal and Int16 values start at 0,
        /// strings at null, booleans at false and the nullable dates at null.
        /// </summary>
        private decimal ffactorNino;
        private Int16 icveTipoPersonaEntrada;
        private Int16 iesManualEntrada;
        private string ccvePersonaAutorizadaEntrada;
        private Int16 icveTipoPersonaSalida;
        private Int16 iesManualSalida;
        private string ccvePersonaAutorizadaSalida;
        private Int16 itipoTutorInicio;
        private Int16 itipoTutorFinal;
        /// <summary>
        /// Nullable, so a missing change date is null rather than a placeholder date, unlike the
        /// non-nullable dates above.
        /// </summary>
        private DateTime? dfechaCambioTipoTutor;
        private Boolean bcontinuidadInicio;
        private Boolean bcontinuidadFinal;
        private DateTime? dfechaContinuidad;
        #endregion
        
        #region Constructores
        /// <summary>
        /// Only the base constructor and the field initializers run, so nothing is required before
        /// the setters are used.
        /// </summary>
        public ListaAsistenciaDto()
            : base()
        {

        }
        #endregion
        #region Accesadores
        /// <summary>
        /// Every property here reads and writes its field directly, with no trimming, range check
        /// or null guard.
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        public string sCveTurno
        {
            get { return scveTurno; }
            set { scveTurno = value; }
        }

        public string sTipoAsistencia
        {
            get { return stipoAsistencia; }
            set { stipoAsistencia = value; }
        }

        public string sCURPNino
        {
            get { return scURPNino; }
            set { scURPNino = value; }
        }

        public DateTime dFechaInscripcion
        {
            get { return dfechaInscripcion; }
            set { dfechaInscripcion = value; }
        }
        public DateTime dFechaAsistencia
        {
            get { return dfechaAsistencia; }
            set { dfechaAsistencia = value; }
        }
        public DateTime dFecha 
        {
            get { return dfecha; }
            set { dfecha = value; }
        }

        /// <summary>
        /// A plain flag. ToString writes it between the attendance date and the previous room.
        /// </summary>
        public bool bEsAseguradoDRARONO
        {
            get { return besAseguradoDRARONO; }
            set { besAseguradoDRARONO = value; }
        }

        public string sSalaAnterior
        {
            get { return ssalaAnterior; }
            set { ssalaAnterior = value; }
        }
        public string sCveNumeroUnidad
        {
            get { return scveNumeroUnidad; }
            set { scveNumeroUnidad = value; }
        }
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }
        public string sCveEsquema
        {
            get { return scveEsquema; }
            set { scveEsquema = value; }
        }
        public string sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }
        /// <summary>
        /// Times are kept as text, so no format is imposed on entry or exit times.
        /// </summary>
        public string sHoraEntrada
        {
            get { return shoraentrada; }
            set { shoraentrada = value; }
        }

        public string sHoraSalida
        {
            get { return shorasalida; }
            set { shorasalida = value; }
        }

        public DateTime dBaja
        {
            get { return dbaja; }
            set { dbaja = value; }
        }

        /// <summary>
        /// No range is enforced, so negative or fractional values are stored as given.
        /// </summary>
        public decimal fFactorNino
        {
            get { return ffactorNino; }
            set { ffactorNino = value; }
        }
        public Int16 iCveTipoPersonaEntrada
        {
            get { return icveTipoPersonaEntrada; }
            set { icveTipoPersonaEntrada = value; }
        }
        public Int16 iEsManualEntrada
        {
            get { return iesManualEntrada; }
            set { iesManualEntrada = value; }
        }
        public string cCvePersonaAutorizadaEntrada
        {
            get { return ccvePersonaAutorizadaEntrada; }
            set { ccvePersonaAutorizadaEntrada = value; }
        }
        public Int16 iCveTipoPersonaSalida
        {
            get { return icveTipoPersonaSalida; }
            set { icveTipoPersonaSalida = value; }
        }
        public Int16 iEsManualSalida
        {
            get { return iesManualSalida; }
            set { iesManualSalida = value; }
        }
        public string cCvePersonaAutorizadaSalida
        {
            get { return ccvePersonaAutorizadaSalida; }
            set { ccvePersonaAutorizadaSalida = value; }
        }
        public Int16 iTipoTutorInicio
        {
            get { return itipoTutorInicio; }
            set { itipoTutorInicio = value; }
        }
        public Int16 iTipoTutorFinal
        {
            get { return itipoTutorFinal; }
            set { itipoTutorFinal = value; }
        }
        public DateTime? dFechaCambioTipoTutor
        {
            get { return dfechaCambioTipoTutor; }
            set { dfechaCambioTipoTutor = value; }
        }
        public Boolean bContinuidadInicio
        {
            get { return bcontinuidadInicio; }
            set { bcontinuidadInicio = value; }
        }
        public Boolean bContinuidadFinal
        {
            get { return bcontinuidadFinal; }
            set { bcontinuidadFinal = value; }
        }
        public DateTime? dFechaContinuidad
        {
            get { return dfechaContinuidad; }
            set { dfechaContinuidad = value; }
        }
        #endregion
        #region Metodos
        /// <summary>
        /// Builds the line by repeated string concatenation. With the defaults, the string columns
        /// are empty and the dates show the day of construction.
        /// </summary>
        public override string ToString()
        {
            string sColumnas = "";

            // If base.ToString() returns "", the line starts with "|", which is an empty first
            // column.
            sColumnas += base.ToString() + "|";

            sColumnas += sCveNumeroSala + "|";
            sColumnas += sCveTurno + "|";
            sColumnas += sTipoAsistencia + "|";
            // Whoever splits this text relies on the column order: base text, room, shift,
            // attendance type and CURP, then the dates and flags.
            sColumnas += sCURPNino + "|";
            // Dates use ToShortDateString, which follows the current culture. bEsAseguradoDRARONO
            // writes "True" or "False".
            sColumnas += dFecha.ToShortDateString() + "|";
            sColumnas += dFechaAsistencia.ToShortDateString() + "|";
            sColumnas += bEsAseguradoDRARONO.ToString() + "|";
            sColumnas += sSalaAnterior + "|";
            sColumnas += sCveNumeroUnidad + "|";
            sColumnas += sCveDelegacion + "|";
            sColumnas += sCveEsquema + "|";
            sColumnas += sCveLocalidad + "|";
            sColumnas += sHoraEntrada + "|";
            sColumnas += sHoraSalida + "|";
            sColumnas += dBaja.ToShortDateString() + "|";

            // The decimal is concatenated using the current culture's decimal separator, so 1.5
            // prints as "1,5" under a culture that uses commas.
            sColumnas += fFactorNino +"|";
            // Int16 values print as plain integers, so the defaults give "0|".
            sColumnas += iCveTipoPersonaEntrada +"|";
            sColumnas += iEsManualEntrada + "|";
            // A null person key concatenates as "", which leaves an empty column between pipes.
            sColumnas += cCvePersonaAutorizadaEntrada + "|";
            sColumnas += iCveTipoPersonaSalida + "|";
            sColumnas += iEsManualSalida + "|";
            // The line ends with "|" after the last value, so splitting on "|" yields one extra
            // empty element at the end.
            sColumnas += cCvePersonaAutorizadaSalida + "|";

            return sColumnas;
        }
        #endregion
    }
}
