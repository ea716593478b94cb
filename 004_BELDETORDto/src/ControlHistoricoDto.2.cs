/*
 * Holds one row of control data about a named table: record counts, a start and end record number,
 * a group, status codes, an initial year with the field name it applies to, and a text of fields
 * to exclude. Values enter through the full constructor, the copy constructor or the setters, and
 * leave only through the getters. The class runs no logic and checks nothing. Every int starts at
 * 0 and every string at an empty string, so a default-built instance yields no null until a setter
 * or constructor argument supplies one.
 */
namespace BELDETOR.Dto
{
    /// <summary>
    /// Unlike most classes here, this one has no base class of its own and no ToString override, so
    /// printing it gives only the type's default text.
    /// </summary>
    public class ControlHistoricoDto
    {
        /// <summary>
        /// Backing fields; the properties below read and write these directly, with no validation.
        /// </summary>
        private int isecuencia = 0;
        private string snombreTabla = "";
        private int itotalRegistros = 0;
        private int itotalRegistrosCentral = 0;
        private int itotalRegistrosEnviados = 0;
        private int igrupo = 0;
        private int iregistroInicial = 0;
        private int iregistroFinal = 0;
        private int istatus = 0;
        private int icuarteto = 0;
        private string sexcluirCampos = "";
        private int ianioInicial = 0;
        private string scampoAnioInicial = "";
        private int istatusProceso = 0;

        public ControlHistoricoDto()
        {
        }

        /// <summary>
        /// Stores each argument as given through its property. A null nombreTabla, excluirCampos or
        /// campoAnioInicial replaces the empty-string default with null. A registroInicial greater
        /// than registroFinal is accepted as is.
        /// </summary>
        public ControlHistoricoDto(int secuencia, string nombreTabla, int totalRegistros, int totalRegistrosCentral,
            int totalRegistrosEnviados, int grupo, int registroInicial, int registroFinal, int status,
            int cuarteto, string excluirCampos, int anioInicial, string campoAnioInicial, int statusProceso)
        {
            this.iSecuencia = secuencia;
            this.sNombreTabla = nombreTabla;
            this.iTotalRegistros = totalRegistros;
            this.iTotalRegistrosCentral = totalRegistrosCentral;
            this.iTotalRegistrosEnviados = totalRegistrosEnviados;
            this.iGrupo = grupo;
            this.iRegistroInicial = registroInicial;
            this.iRegistroFinal = registroFinal;
            this.iStatus = status;
            this.iCuarteto = cuarteto;
            this.sExcluirCampos = excluirCampos;
            this.iAnioInicial = anioInicial;
            this.sCampoAnioInicial = campoAnioInicial;
            this.iStatusProceso = statusProceso;
        }

        /// <summary>
        /// Copies all fourteen values, three strings and eleven ints. Strings are immutable, so the
        /// copy shares no mutable state with dto. A null dto throws NullReferenceException at the
        /// first read.
        /// </summary>
        public ControlHistoricoDto(ControlHistoricoDto dto)
        {
            this.iSecuencia = dto.iSecuencia;
            this.sNombreTabla = dto.sNombreTabla;
            this.iTotalRegistros = dto.iTotalRegistros;
            this.iTotalRegistrosCentral = dto.iTotalRegistrosCentral;
            this.iTotalRegistrosEnviados = dto.iTotalRegistrosEnviados;
            this.iGrupo = dto.iGrupo;
            this.iRegistroInicial = dto.iRegistroInicial;
            this.iRegistroFinal = dto.iRegistroFinal;
            this.iStatus = dto.iStatus;
            this.iCuarteto = dto.iCuarteto;
            this.sExcluirCampos = dto.sExcluirCampos;
            this.iAnioInicial = dto.iAnioInicial;
            this.sCampoAnioInicial = dto.sCampoAnioInicial;
            this.iStatusProceso = dto.iStatusProceso;
        }

        public int iSecuencia { 
            get { return isecuencia; }
            set { isecuencia = value; } }
        public string sNombreTabla {
            get { return snombreTabla; }
            set { snombreTabla = value; }
        }
        public string sExcluirCampos {
            get { return sexcluirCampos; }
            set { sexcluirCampos = value; }
        }
        public string sCampoAnioInicial {
            get { return scampoAnioInicial; }
            set { scampoAnioInicial = value; }
        }
        public int iTotalRegistros {

            get { return itotalRegistros; }
            set { itotalRegistros = value; }
        }
        public int iTotalRegistrosCentral
        {

            get { return itotalRegistrosCentral; }
            set { itotalRegistrosCentral = value; }
        }
        public int iTotalRegistrosEnviados
        {

            get { return itotalRegistrosEnviados; }
            set { itotalRegistrosEnviados = value; }
        }
        public int iGrupo
        {

            get { return igrupo; }
            set { igrupo = value; }
        }
        public int iRegistroInicial
        {

            get { return iregistroInicial; }
            set { iregistroInicial = value; }
        }
        public int iRegistroFinal
        {

            get { return iregistroFinal; }
            set { iregistroFinal = value; }
        }
        public int iStatus
        {

            get { return istatus; }
            set { istatus = value; }
        }
        public int iCuarteto
        {

            get { return icuarteto; }
            set { icuarteto = value; }
        }
        public int iAnioInicial
        {

            get { return ianioInicial; }
            set { ianioInicial = value; }
        }
        public int iStatusProceso
        {

            get { return istatusProceso; }
            set { istatusProceso = value; }
        }
    }
}
