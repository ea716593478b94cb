namespace BELDETOR.Dto.Personal
{
    using System;

    /// <summary>
    /// Clase extendida para la DTO Personal
    /// </summary>
    public class PersonalExtendedDto : PersonalDto
    {


        /// <summary>
        /// Extra staff fields on top of PersonalDto. The strings start as "", siFolio as 0 and both
        /// dates as DateTime.MinValue.
        /// </summary>
        private string snombreCompleto = "";

        private string sdescCategoria = "";

        private string sdescSala = "";

        private string sdomicilio = "";

        private string sfolioUnificado = "";

        private string sdescEstadoCivil = "";

        private string sdescEstadoContrato = "";

        private string sdescEntidadFederativa = "";

        private string sdescMunicipio = "";

        private string smes = "";

        /// <summary>
        /// An Int16 holds at most 32767, so a larger folio cannot be stored here.
        /// </summary>
        private Int16 sifolio = 0;

        private string sanio = "";

        /// <summary>
        /// A DateTime cannot be null, so an unset dFechaAlta or dFechaBaja is MinValue (January 1
        /// of year 1), not a missing value. Callers must compare against MinValue to detect it.
        /// </summary>
        private System.DateTime dfechaAlta = new DateTime();

        private System.DateTime dfechaBaja = new DateTime();

        private System.String scurpPersonal = "";

        /// <summary>
        /// Constructor de la clase vacio
        /// </summary>
        public PersonalExtendedDto()
        { }

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dto">El dto de la clase</param>
        public PersonalExtendedDto(PersonalExtendedDto dto)
            : base(dto)
        {
            // The base constructor copies the PersonalDto fields first, and these lines add the
            // extended ones. A new field must be added here too, or the copy keeps its default.
            this.snombreCompleto = dto.snombreCompleto;
            this.sdescCategoria = dto.sdescCategoria;
            this.sdescSala = dto.sdescSala;
            this.sdomicilio = dto.sdomicilio;
            this.sfolioUnificado = dto.sfolioUnificado;
            this.sdescEstadoCivil = dto.sdescEstadoCivil;
            this.sdescEstadoContrato = dto.sdescEstadoContrato;
            this.sdescEntidadFederativa = dto.sdescEntidadFederativa;
            this.sdescMunicipio = dto.sdescMunicipio;
            this.smes = dto.smes;
            this.sifolio = dto.sifolio;
            this.sanio = dto.sanio;
            this.dfechaAlta = dto.dfechaAlta;
            this.dfechaBaja = dto.dfechaBaja;
            this.scurpPersonal = dto.scurpPersonal;
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sNombreCompleto
        /// </summary>
        public string sNombreCompleto
        {
            get { return snombreCompleto; }
            set { this.snombreCompleto = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescCategoria
        /// </summary>
        public string sDescCategoria
        {
            get { return sdescCategoria; }
            set { this.sdescCategoria = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescSala
        /// </summary>
        public string sDescSala
        {
            get { return sdescSala; }
            set { this.sdescSala = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDomicilio
        /// </summary>
        public string sDomicilio
        {
            get { return sdomicilio; }
            set { this.sdomicilio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sFolioUnificado
        /// </summary>
        public string sFolioUnificado
        {
            get { return sfolioUnificado; }
            set { this.sfolioUnificado = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescEstadoCivil
        /// </summary>
        public string sDescEstadoCivil
        {
            get { return sdescEstadoCivil; }
            set { this.sdescEstadoCivil = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescEstadoContrato
        /// </summary>
        public string sDescEstadoContrato
        {
            get { return sdescEstadoContrato; }
            set { this.sdescEstadoContrato = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescEntidadFederativa
        /// </summary>
        public string sDescEntidadFederativa
        {
            get { return sdescEntidadFederativa; }
            set { this.sdescEntidadFederativa = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sDescMunicipio
        /// </summary>
        public string sDescMunicipio
        {
            get { return sdescMunicipio; }
            set { this.sdescMunicipio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sMes
        /// </summary>
        public string sMes
        {
            get { return smes; }
            set { this.smes = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad siFolio
        /// </summary>
        public Int16 siFolio
        {
            get { return sifolio; }
            set { this.sifolio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sAnio
        /// </summary>
        public string sAnio
        {
            get { return sanio; }
            set { this.sanio = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad dFechaAlta
        /// </summary>
        public System.DateTime dFechaAlta
        {
            get { return dfechaAlta; }
            set { this.dfechaAlta = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad dFechaBaja
        /// </summary>
        public System.DateTime dFechaBaja
        {
            get { return dfechaBaja; }
            set { this.dfechaBaja = value; }
        }

        /// <summary>
        /// Propiedad compleja setter y getter de la propiedad sCURPPersonal
        /// </summary>
        public string sCURPPersonal
        {
            get { return scurpPersonal; }
            set { this.scurpPersonal = value; }
        }

        //METODOS
        /// <summary>
        /// Muestra el contenido del dto en una cadena
        /// </summary>
        /// <returns>regresa el contenido del dto en una cadena</returns>
        public override String ToString()
        {
            String result = "";
            // Base text first, then the extended values, each followed by "|". The dates use
            // ToShortDateString, which follows the current thread culture, so the same record can
            // print differently on machines set up differently. An unset date prints as year 1,
            // for example "01/01/0001" under a day/month/year culture.
            result += base.ToString();
            result += this.sNombreCompleto + "|";
            result += this.sDescCategoria + "|";
            result += this.sDescSala + "|";
            result += this.sDomicilio + "|";
            result += this.sFolioUnificado + "|";
            result += this.sDescEstadoCivil + "|";
            result += this.sDescEstadoContrato + "|";
            result += this.sDescEntidadFederativa + "|";
            result += this.sDescMunicipio + "|";
            result += this.sMes + "|";
            // siFolio always prints a number. 0 prints "0", never an empty slot.
            result += this.siFolio.ToString() + "|";
            result += this.sAnio + "|";
            result += this.dFechaAlta.ToShortDateString() + "|";
            result += this.dFechaBaja.ToShortDateString() + "|";
            result += this.sCURPPersonal + "|";
            return result;
        }

        /// <summary>
        /// Establece codicion por default de null a todas la propiedades complejas
        /// </summary>
        public override void StartNullDto()
        {

            // Only the string fields can be set to null here. siFolio, dFechaAlta and dFechaBaja
            // are value types and keep their current values.
            this.sNombreCompleto = null;
            this.sDescCategoria = null;
            this.sDescSala = null;
            this.sDomicilio = null;
            this.sFolioUnificado = null;
            this.sDescEstadoCivil = null;
            this.sDescEstadoContrato = null;
            this.sDescEntidadFederativa = null;
            this.sDescMunicipio = null;
            this.sMes = null;
            this.sAnio = null;
            this.sCURPPersonal = null;

            // Runs last so that PersonalDto's own fields are reset as well.
            base.StartNullDto();
        }
    }
}
