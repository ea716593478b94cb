/*
 * Holds one room row of an indicator report: room identity and capacity, population, programmed
 * and real attendance and days worked for the month and accumulated, pending requests and DRARONO
 * counts, plus delegation, unit and month keys. Values sit in private fields behind get/set
 * properties that only store and return, so no total or ratio is derived here. A copy constructor
 * duplicates every field, and ToString emits the base text followed by each value with a "|" after
 * it, in field declaration order.
 */
namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// Indicadores Conciliacion
    /// </summary>
    public class ReporteIndicadoresDto : AbstractDto
    {
        /// <summary>
        /// String fields start as "" and counters at 0, so a fresh row prints empty segments and
        /// zeros.
        /// </summary>
        private string scvenumerosala = "";
        private string scvetiposala = "";
        private string sdescripcionsala = "";
        private int icapacidadinstalada = 0;
        private int ipoblacionninos = 0;
        private int ipoblacionninas = 0;
        /// <summary>
        /// Programmed and real attendance are kept side by side for the month; the class never
        /// compares or combines them.
        /// </summary>
        private int iasistenciasprog = 0;
        private int iasistenciasreales = 0;
        /// <summary>
        /// For days worked, the real figure comes before the programmed one, both here and in
        /// ToString. Attendance lists programmed first, so positions are easy to swap by mistake.
        /// </summary>
        private int idiaslaboradosreales = 0;
        private int idiaslaboradosprog = 0;
        private int isolpendientesaseg = 0;
        /// <summary>
        /// Backs iSolPendientesDRARONO, and the three fields after it back the Madres, Padres and
        /// Hijos DRARONO properties; the names differ but the mapping is one field to one
        /// property.
        /// </summary>
        private int isolpendientesimss = 0;
        private int imadresimss = 0;
        private int ipadresimss = 0;
        private int ihijosimss = 0;
        /// <summary>
        /// In the accumulated figures, programmed days come before real days, the reverse of the
        /// monthly pair above.
        /// </summary>
        private int idiaslaboradosprogacum = 0;
        private int idiaslaboradosrealesacum = 0;
        private int iasistenciasprogacum = 0;
        private int iasistenciasrealesacum = 0;
        private string scvedelegacion = "";
        private string scvenumerounidad = "";
        /// <summary>
        /// The month is kept as text, and nothing here checks its format.
        /// </summary>
        private string smesconsulta = "";

        /// <summary>
        /// Constructores
        /// </summary>
        public ReporteIndicadoresDto() {}
        /// <summary>
        /// Constructor
        /// </summary>
        public ReporteIndicadoresDto(ReporteIndicadoresDto dto)
        {
            // Copies each field straight from dto; a null dto throws NullReferenceException on
            // this first read. Strings are shared references that neither row can alter, since
            // strings are immutable. Every declared field is copied, so a new field must be added
            // here and to ToString.
            scvenumerosala               = dto.scvenumerosala;
            scvetiposala                 = dto.scvetiposala;
            sdescripcionsala             = dto.sdescripcionsala;
            icapacidadinstalada          = dto.icapacidadinstalada;
            ipoblacionninos              = dto.ipoblacionninos;
            ipoblacionninas              = dto.ipoblacionninas;
            iasistenciasprog             = dto.iasistenciasprog;
            iasistenciasreales           = dto.iasistenciasreales;
            idiaslaboradosreales         = dto.idiaslaboradosreales;
            idiaslaboradosprog           = dto.idiaslaboradosprog;
            isolpendientesaseg           = dto.isolpendientesaseg;
            isolpendientesimss           = dto.isolpendientesimss;
            imadresimss                  = dto.imadresimss;
            ipadresimss                  = dto.ipadresimss;
            ihijosimss                   = dto.ihijosimss;
            idiaslaboradosprogacum       = dto.idiaslaboradosprogacum;
            idiaslaboradosrealesacum     = dto.idiaslaboradosrealesacum;
            iasistenciasprogacum         = dto.iasistenciasprogacum;
            iasistenciasrealesacum       = dto.iasistenciasrealesacum;
            scvedelegacion               = dto.scvedelegacion;
            scvenumerounidad             = dto.scvenumerounidad;
            smesconsulta                 = dto.smesconsulta;
        }
        /// <summary>
        /// NoSala Clave
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }
        /// <summary>
        /// TipoSala Clave
        /// </summary>
        public string sCveTipoSala
        {
            get { return scvetiposala; }
            set { scvetiposala = value; }
        }
        /// <summary>
        /// Descripción de la sala
        /// </summary>
        public string sDescripcionSala
        {
            get { return sdescripcionsala; }
            set { sdescripcionsala = value; }
        }
        /// <summary>
        /// Capacidad Instalada
        /// </summary>
        public int iCapacidadInstalada
        {
            get { return icapacidadinstalada; }
            set { icapacidadinstalada = value; }
        }
        /// <summary>
        /// Población Niños
        /// </summary>
        public int iPoblacionNinos
        {
            get { return ipoblacionninos; }
            set { ipoblacionninos = value; }
        }
        /// <summary>
        /// Población Niñas
        /// </summary>
        public int iPoblacionNinas
        {
            get { return ipoblacionninas; }
            set { ipoblacionninas = value; }
        }
        /// <summary>
        /// Asistencias Progamadas
        /// </summary>
        public int iAsistenciAsProg
        {
            get { return iasistenciasprog; }
            set { iasistenciasprog = value; }
        }
        /// <summary>
        /// Asistencias Reales
        /// </summary>
        public int iAsistenciasReales
        {
            get { return iasistenciasreales; }
            set { iasistenciasreales = value; }
        }
        /// <summary>
        /// Dias Laborados Reales
        /// </summary>
        public int iDiasLaboradosReales
        {
            get { return idiaslaboradosreales; }
            set { idiaslaboradosreales = value; }
        }
        /// <summary>
        /// Dias Laborados Programados
        /// </summary>
        public int iDiasLaboradosProg
        {
            get { return idiaslaboradosprog; }
            set { idiaslaboradosprog = value; }
        }
        /// <summary>
        /// Solicitudes Pendientes Asegurados
        /// </summary>
        public int iSolPendientesAseg
        {
            get { return isolpendientesaseg; }
            set { isolpendientesaseg = value; }
        }
        /// <summary>
        /// Solicitudes Pendientes DRARONO
        /// </summary>
        public int iSolPendientesDRARONO
        {
            get { return isolpendientesimss; }
            set { isolpendientesimss = value; }
        }
        /// <summary>
        /// Madres DRARONO
        /// </summary>
        public int iMadresDRARONO
        {
            get { return imadresimss; }
            set { imadresimss = value; }
        }
        /// <summary>
        /// Padres DRARONO
        /// </summary>
        public int iPadresDRARONO
        {
            get { return ipadresimss; }
            set { ipadresimss = value; }
        }
        /// <summary>
        /// Hijos DRARONO
        /// </summary>
        public int iHijosDRARONO
        {
            get { return ihijosimss; }
            set { ihijosimss = value; }
        }
        /// <summary>
        /// Dias Programados Acumulado
        /// </summary>
        public int iDiasLaboradosProgAcum
        {
            get { return idiaslaboradosprogacum; }
            set { idiaslaboradosprogacum = value; }
        }
        /// <summary>
        /// Dias Reales Acumulados
        /// </summary>
        public int iDiasLaboradosRealesAcum
        {
            get { return idiaslaboradosrealesacum; }
            set { idiaslaboradosrealesacum = value; }
        }
        /// <summary>
        /// Asistencias Programadas Acumuladas
        /// </summary>
        public int iAsistenciasProgAcum
        {
            get { return iasistenciasprogacum; }
            set { iasistenciasprogacum = value; }
        }
        /// <summary>
        /// Asistencias Reales Acumuladas
        /// </summary>
        public int iAsistenciasRealesAcum
        {
            get { return iasistenciasrealesacum; }
            set { iasistenciasrealesacum = value; }
        }
        /// <summary>
        /// CveDelegacion
        /// </summary>
        public string sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }
        /// <summary>
        /// Número de Guarderia
        /// </summary>
        public string sCveNumeroUnidad
        {
            get { return scvenumerounidad; }
            set { scvenumerounidad = value; }
        }
        /// <summary>
        /// Mes Solicitado
        /// </summary>
        public string sMesConsulta
        {
            get { return smesconsulta; }
            set { smesconsulta = value; }
        }

        /// <summary>
        /// Render
        /// </summary>
        public override string ToString()
        {
            // The text is built from base.ToString() plus one long concatenation. Every value is
            // followed by "|", so the result always ends with a separator.
            string sCampos = "";

            // The base text is prepended with no separator between it and the room key.
            sCampos += base.ToString();
            // Segments follow field declaration order, so after the base text the room key comes
            // first and the month last. A string value that itself contains "|" would shift the
            // position of every later segment for anyone splitting on the separator.
            sCampos += sCveNumeroSala                      + "|" + 
                       sCveTipoSala                        + "|" + 
                       sDescripcionSala                    + "|" + 
                       iCapacidadInstalada                 + "|" + 
                       iPoblacionNinos                     + "|" + 
                       iPoblacionNinas                     + "|" + 
                       iAsistenciAsProg                    + "|" + 
                       iAsistenciasReales                  + "|" + 
                       iDiasLaboradosReales                + "|" +
                       iDiasLaboradosProg                  + "|" +
                       iSolPendientesAseg                  + "|" +
                       iSolPendientesDRARONO                  + "|" +
                       iMadresDRARONO                         + "|" +
                       iPadresDRARONO                         + "|" +
                       iHijosDRARONO                          + "|" +
                       iDiasLaboradosProgAcum              + "|" +
                       iDiasLaboradosRealesAcum            + "|" +
                       iAsistenciasProgAcum                + "|" +
                       iAsistenciasRealesAcum              + "|" +
                       sCveDelegacion                      + "|" +
                       sCveNumeroUnidad                    + "|" +
                       sMesConsulta                        + "|";
            // Returns the assembled line. Numbers use default formatting, and null or empty
            // strings appear as empty segments.
            return sCampos;
        }
    }
}
