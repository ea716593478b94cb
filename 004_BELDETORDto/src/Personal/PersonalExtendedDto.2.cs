/*
 * Extends the personnel transfer object with display descriptions, a month, folio and year, hire
 * and leave dates and a personal CURP, each held in a plain field behind a get/set property. The
 * copy constructor lets the base copy its own data first and then copies each of the fifteen added
 * fields. ToString writes the base text and then every added value as a pipe-terminated segment.
 * StartNullDto nulls each added string before handing over to the base reset.
 */
using System;

namespace BELDETOR.Dto.Personal
{
    /// <summary>
    /// Clase para mapeo de datos extendidos de Personal 
    /// </summary>
    public class PersonalExtendedDto : PersonalDto
    {
        #region Campos

        /// <summary>
        /// Every string field starts as an empty string, so an unset value prints as an empty
        /// segment. After StartNullDto the value is null, which string concatenation also prints as
        /// an empty segment.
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
        /// This is a value type, so StartNullDto cannot null it and ToString always prints a
        /// number, 0 when it was never assigned.
        /// </summary>
        private short sifolio = 0;
        private string sanio = "";
        /// <summary>
        /// new DateTime() is DateTime.MinValue, and neither date is nullable. An unassigned date
        /// therefore still prints as that minimum date in short-date form rather than as an empty
        /// segment.
        /// </summary>
        private DateTime dfechaAlta = new DateTime();
        private DateTime dfechaBaja = new DateTime();
        private string scurpPersonal = "";

        #endregion

        #region Constructores

        /// <summary>
        /// Constructor por default sin parametros
        /// </summary>
        public PersonalExtendedDto()
        {
        }

        /// <summary>
        /// Constructor que copia los datos de otro DTO
        /// <param name="dto">DTO que contiene la información a copiar</param>
        /// </summary>
        public PersonalExtendedDto(PersonalExtendedDto dto)
            : base(dto)
        {
            // The base constructor has already run here, so only the fields declared in this class
            // are copied. A field added to this class needs its own line here, or copies keep that
            // field's initial value.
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
        #endregion

        #region Propiedades

        /// <summary>
        /// sNombreCompleto
        /// </summary>
        public string sNombreCompleto
        {
            get { return snombreCompleto; }
            set { snombreCompleto = value; }
        }

        /// <summary>
        /// sDescCategoria
        /// </summary>
        public string sDescCategoria
        {
            get { return sdescCategoria; }
            set { sdescCategoria = value; }
        }

        /// <summary>
        /// sDescSala
        /// </summary>
        public string sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }

        /// <summary>
        /// sDomicilio
        /// </summary>
        public string sDomicilio
        {
            get { return sdomicilio; }
            set { sdomicilio = value; }
        }
        /// <summary>
        /// sFolioUnificado
        /// </summary>
        public string sFolioUnificado
        {
            get { return sfolioUnificado; }
            set { sfolioUnificado = value; }
        }
        /// <summary>
        /// sDescEstadoCivil
        /// </summary>
        public string sDescEstadoCivil
        {
            get { return sdescEstadoCivil; }
            set { sdescEstadoCivil = value; }
        }
        /// <summary>
        /// sDescEstadoContrato
        /// </summary>
        public string sDescEstadoContrato
        {
            get { return sdescEstadoContrato; }
            set { sdescEstadoContrato = value; }
        }
        /// <summary>
        /// sDescEntidadFederativa
        /// </summary>
        public string sDescEntidadFederativa
        {
            get { return sdescEntidadFederativa; }
            set { sdescEntidadFederativa = value; }
        }
        /// <summary>
        /// sDescMunicipio
        /// </summary>
        public string sDescMunicipio
        {
            get { return sdescMunicipio; }
            set { sdescMunicipio = value; }
        }


        /// <summary>
        /// sMes
        /// </summary>
        public string sMes
        {
            get { return smes; }
            set { smes = value; }
        }

        /// <summary>
        /// siFolio
        /// </summary>
        public short siFolio
        {
            get { return sifolio; }
            set { sifolio = value; }
        }

        /// <summary>
        /// sAnio
        /// </summary>
        public string sAnio
        {
            get { return sanio; }
            set { sanio = value; }
        }


        /// <summary>
        /// dFechaAlta
        /// </summary>
        public DateTime dFechaAlta
        {
            get { return dfechaAlta; }
            set { dfechaAlta = value; }
        }

        /// <summary>
        /// dFechaBaja
        /// </summary>
        public DateTime dFechaBaja
        {
            get { return dfechaBaja; }
            set { dfechaBaja = value; }
        }

        /// <summary>
        /// sCURPPersonal
        /// </summary>
        public string sCURPPersonal
        {
            get { return scurpPersonal; }
            set { scurpPersonal = value; }
        }

        #endregion

        #region Methods
        /// <summary>
        /// Convierte a un cadena de caracteres el objeto
        /// </summary>
        /// <returns>Cadena con el contenido del objeto</returns>
        public override string ToString()
        {
            String cadena = "";
            cadena += base.ToString();

            // Segments follow field declaration order, one "|" after each. Inserting or removing a
            // segment shifts the position of every segment after it.
            cadena = cadena + sNombreCompleto + "|";
            cadena = cadena + sDescCategoria + "|";
            cadena = cadena + sDescSala + "|";
            cadena = cadena + sDomicilio + "|";
            cadena = cadena + sFolioUnificado + "|";
            cadena = cadena + sDescEstadoCivil + "|";
            cadena = cadena + sDescEstadoContrato + "|";
            cadena = cadena + sDescEntidadFederativa + "|";
            cadena = cadena + sDescMunicipio + "|";
            cadena = cadena + sMes + "|";
            // siFolio is a short, so concatenation converts it to text with its own ToString; a
            // folio of 12 becomes "12|".
            cadena = cadena + siFolio + "|";
            cadena = cadena + sAnio + "|";
            // Both dates use the current culture's short-date pattern, so the same value can
            // produce different text under different cultures.
            cadena = cadena + dFechaAlta.ToShortDateString() + "|";
            cadena = cadena + dFechaBaja.ToShortDateString() + "|";
            cadena = cadena + sCURPPersonal + "|";
            
            return cadena;
        }


        /// <summary>
        /// Inicializa un dto
        /// </summary>
        public override void StartNullDto()
        {
            // All twelve string fields are nulled. siFolio and the two dates keep their current
            // values because their types cannot hold null.
            sNombreCompleto = null;
            sDescCategoria = null;
            sDescSala = null;
            sDomicilio = null;
            sFolioUnificado = null;
            sDescEstadoCivil = null;
            sDescEstadoContrato = null;
            sDescEntidadFederativa = null;
            sDescMunicipio = null;
            sMes = null;
            sAnio = null;
            sCURPPersonal = null;
            // The base reset runs last, after this class's own fields have been cleared.
            base.StartNullDto();
        }


        #endregion
    }

}
