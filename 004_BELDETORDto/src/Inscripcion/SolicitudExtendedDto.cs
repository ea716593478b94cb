/*
 * Extends SolicitudDto with more fields such as sApellidoPaterno, sNSS and sCveSubdelegacion, plus
 * a second nullable status value and a long counter. The copy constructor fills this level's
 * fields and a set of inherited ones, ToString chains its values after the base text, and
 * StartNullDto nulls this level before handing on to the base. Strings start empty, iCveEstatus2
 * at 0 and iCountSalas at 0.
 */
namespace BELDETOR.Dto.Inscripcion
{
    using BELDETOR.Dto;

    

    public class SolicitudExtendedDto : SolicitudDto
    {
        private string sapellidoPaterno = "";
        private string sapellidoMaterno = "";
        private string snombre = "";
        /// <summary>
        /// Nullable so StartNullDto can clear it; it starts as 0, not null, so a new instance
        /// prints "0|" in this slot.
        /// </summary>
        private int? icveEstatus2 = new int?(0);
        private string sfolio = "";
        private string scveDelegacion = "";
        private string snumeroUnidad = "";
        private string smesCierre = "";
        /// <summary>
        /// A plain long has no missing state; it prints as its number, "0" on a new instance.
        /// </summary>
        private long icountSalas = 0L;
        private string sultimoMesInscrito = "";
        private string snss = "";
        private string scveSubdelegacion = "";

        public SolicitudExtendedDto() { }

        /// <summary>
        /// The base parameterless constructor runs first with its own defaults; this level's fields
        /// are copied directly, then the inherited values from siAnio on are assigned through the
        /// base properties.
        /// </summary>
        public SolicitudExtendedDto(SolicitudExtendedDto dto)
        {
            this.sapellidoPaterno = dto.sapellidoPaterno;
            this.sapellidoMaterno = dto.sapellidoMaterno;
            this.snombre = dto.snombre;
            this.icveEstatus2 = dto.icveEstatus2;
            this.sfolio = dto.sfolio;
            this.scveDelegacion = dto.scveDelegacion;
            this.snumeroUnidad = dto.snumeroUnidad;
            this.smesCierre = dto.smesCierre;
            this.icountSalas = dto.icountSalas;
            this.sultimoMesInscrito = dto.sultimoMesInscrito;
            this.snss = dto.snss;
            this.scveSubdelegacion = dto.scveSubdelegacion;
            this.siAnio = dto.siAnio;
            this.dcFolio = dto.dcFolio;
            this.sCURPNino = dto.sCURPNino;
            this.dFechaEmision = dto.dFechaEmision;
            this.dFechaProbableInscripcion = dto.dFechaProbableInscripcion;
            this.dFechaOrientacionInicial = dto.dFechaOrientacionInicial;
            this.sObservaciones = dto.sObservaciones;
            this.iCveEstatus = dto.iCveEstatus;
            this.dFechaInscripcion = dto.dFechaInscripcion;
        }

        public string sApellidoPaterno
        {
            get { return this.sapellidoPaterno; }
            set { this.sapellidoPaterno = value;}
        }

        public string sApellidoMaterno
        {
            get { return this.sapellidoMaterno; }
            set { this.sapellidoMaterno = value; }
        }

        public string sNombre
        {
            get { return this.snombre; }
            set { this.snombre = value; }
        }

        public int? iCveEstatus2
        {
            get { return this.icveEstatus2; }
            set { this.icveEstatus2 = value; }
        }

        public string sFolio
        {
            get { return this.sfolio; }
            set { this.sfolio = value; }
        }

        public string sCveDelegacion
        {
            get { return this.scveDelegacion; }
            set { this.scveDelegacion = value; }
        }

        public string sNumeroUnidad
        {
            get { return this.snumeroUnidad; }
            set { this.snumeroUnidad = value; }
        }

        public string sMesCierre
        {
            get { return this.smesCierre; }
            set { this.smesCierre = value; }
        }

        public long iCountSalas
        {
            get { return this.icountSalas; }
            set { this.icountSalas = value; }
        }

        public string sUltimoMesInscrito
        {
            get { return this.sultimoMesInscrito; }
            set { this.sultimoMesInscrito = value; }
        }

        public string sNSS
        {
            get { return this.snss; }
            set { this.snss = value; }
        }

        public string sCveSubdelegacion
        {
            get { return this.scveSubdelegacion; }
            set { this.scveSubdelegacion = value; }
        }

        /// <summary>
        /// Writes the base text and then this level's twelve values, each followed by a pipe, in
        /// the same order as the field declarations.
        /// </summary>
        public override string ToString()
        {
            string str = "";
            str += base.ToString();
            str = str + this.sApellidoPaterno + "|";
            str = str + this.sApellidoMaterno + "|";
            str = str + this.sNombre + "|";
            // A null int? concatenates as an empty string, so after StartNullDto this slot is just
            // "|", while a value of 3 gives "3|".
            str = str + this.iCveEstatus2 + "|";
            str = str + this.sFolio + "|";
            str = str + this.sCveDelegacion + "|";
            str = str + this.sNumeroUnidad + "|";
            str = str + this.sMesCierre + "|";
            str = str + this.iCountSalas + "|";
            str = str + this.sUltimoMesInscrito + "|";
            str = str + this.sNSS + "|";
            return (str + this.sCveSubdelegacion + "|");
        }

        /// <summary>
        /// Clears this level's fields first and then the base. iCountSalas keeps its value because
        /// a long cannot hold null.
        /// </summary>
        public override void StartNullDto()
        {
            // These strings then read back as null through the getters, not as the initial empty
            // strings.
            this.sApellidoPaterno = null;
            this.sApellidoMaterno = null;
            this.sNombre = null;
            this.iCveEstatus2 = null;
            this.sFolio = null;
            this.sCveDelegacion = null;
            this.sNumeroUnidad = null;
            this.sMesCierre = null;
            this.sUltimoMesInscrito = null;
            this.sNSS = null;
            this.sCveSubdelegacion = null;
            base.StartNullDto();
        }
    }
}
