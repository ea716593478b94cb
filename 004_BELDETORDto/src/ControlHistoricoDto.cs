/*
 * Carries fourteen values (eleven ints and three strings) and has a blank, a positional and a
 * copying constructor. All three constructors go through the plain properties, so setting a field
 * and setting its property have the same effect. Nothing is checked: the counts, the range
 * iRegistroInicial to iRegistroFinal and the statuses take whatever ints callers pass.
 * ControlHistoricoExtendedDto builds on it through base(dto) and adds a message. No ToString is
 * overridden here, so printing either type starts with its full type name instead of field values.
 */
using System;

namespace BELDETOR.Dto
{
    /// <summary>
    /// Per-table control row for moving historical records to the central server, with counts, a
    /// record range, a group and statuses. Unlike the other DTOs it does not derive from
    /// AbstractDto or override ToString. Its namespace is BELDETOR.Dto, although the file sits under
    /// DataSync.
    /// </summary>
    public class ControlHistoricoDto
    {
        /// <summary>
        /// All ints start at 0 and all strings at "". A blank-constructed row therefore reads as
        /// zero counts and empty names, not nulls.
        /// </summary>
        private int isecuencia = 0;
        private String snombreTabla = "";
        private int itotalRegistros = 0;
        private int itotalRegistrosCentral = 0;
        private int itotalRegistrosEnviados = 0;
        private int igrupo = 0;
        private int iregistroInicial = 0;
        private int iregistroFinal = 0;
        private int istatus = 0;
        private int icuarteto = 0;
        private String sexcluirCampos = "";
        private int ianioInicial = 0;
        private String scampoAnioInicial = "";
        private int istatusProceso = 0;

        public ControlHistoricoDto() { }

        /// <summary>
        /// Takes the fourteen values in field order. Eight ints sit next to each other
        /// (totalRegistros through cuarteto), so swapping two positional arguments still compiles
        /// and stores the values in the wrong properties.
        /// </summary>
        public ControlHistoricoDto(int secuencia, String nombreTabla, int totalRegistros,
                            int totalRegistrosCentral, int totalRegistrosEnviados, int grupo,
                            int registroInicial, int registroFinal, int status, int cuarteto, String excluirCampos,
                            int anioInicial, String campoAnioInicial, int statusProceso)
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
        /// Copies every one of the fourteen properties from dto, and a null dto throws
        /// NullReferenceException on the first read. Strings are shared by reference, which is
        /// harmless since they are immutable. ControlHistoricoExtendedDto's copy constructor relies
        /// on this one to fill its inherited part.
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

        /// <summary>
        /// No property rejects a value, so a null string can be stored here and read back as null.
        /// </summary>
        public int iSecuencia
        {
            get { return isecuencia; }
            set { isecuencia = value; }
        }

        public String sNombreTabla
        {
            get { return snombreTabla; }
            set { snombreTabla = value; }
        }

        public String sExcluirCampos
        {
            get { return sexcluirCampos; }
            set { sexcluirCampos = value; }
        }

        public String sCampoAnioInicial
        {
            get { return scampoAnioInicial; }
            set { scampoAnioInicial = value; }
        }

        public int iTotalRegistros
        {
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
