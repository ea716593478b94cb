/*
 * Holds the employer and workplace data tied to one insured person. These are the NSS, employer
 * registration, job, company name, street address, working hours, phone and extension, matrícula,
 * modalidad, municipio and entidad federativa claves, hour notes and a send flag. All nineteen
 * values live in private fields behind pass-through properties, and both the parameter constructor
 * and the copy constructor write those fields directly. ToString joins every value into one
 * pipe-delimited line after the base class's text. StartNullDto replaces the empty-string, zero
 * and false defaults with null in every member.
 */
using System;

namespace BELDETOR.Dto
{
    public class EmpresaAseguradoDto : AbstractDto
    {
        #region Variables privadas correspondientes a los campos de la tabla puestosguarderias de BD
        /// <summary>
        /// String fields default to "", so a default-constructed instance never returns null from
        /// its properties until StartNullDto runs or a caller assigns null.
        /// </summary>
        private string snss = "";
        private string sregistroPatronal = "";
        private string spuesto = "";
        private string srazonSocial = "";
        private string scalle = "";
        private string snumeroExterior = "";
        /// <summary>
        /// Address parts, including the exterior and interior numbers and the postal code, are
        /// strings, so leading zeros and letters are kept as entered.
        /// </summary>
        private string snumeroInterior = "";
        private string scolonia = "";
        private string scodigoPostal = "";
        /// <summary>
        /// Working hours are free-form strings; no parsing happens here, and nothing checks that
        /// the start comes before the end.
        /// </summary>
        private string shorarioTrabajoInicio = "";
        private string shorarioTrabajoFin = "";
        private string stelefono = "";
        private string sexts = "";
        private string smatricula = "";
        private string scveModalidad = "";
        /// <summary>
        /// The two claves and the send flag are nullable so StartNullDto can clear them, but their
        /// initial values are still 0 and false, not null.
        /// </summary>
        private short? sicveMunicipio = 0;
        private short? sicveEntidadFederativa = 0;
        private string shorarioObservaciones = "";
        private bool? benviar = false;
        #endregion

        #region Constructores
        /// <summary>
        /// Leaves every field at its initializer: empty strings, claves of 0 and a send flag of
        /// false.
        /// </summary>
        public EmpresaAseguradoDto()
        {
        }

        /// <summary>
        /// Constructor con parámetros
        /// </summary>
        /// <param name="snss">SNSS</param>
        /// <param name="sregistroPatronal">SRegistroPatronal</param>
        /// <param name="spuesto">SPuesto</param>
        /// <param name="srazonSocial">SRazonSocial</param>
        /// <param name="scalle">SCalle</param>
        /// <param name="snumeroExterior">SNumeroExterior</param>
        /// <param name="snumeroInterior">SNumeroInterior</param>
        /// <param name="scolonia">SColonia</param>
        /// <param name="scodigoPostal">SCodigoPostal</param>
        /// <param name="shorarioTrabajoInicio">SHorarioTrabajoInicio</param>
        /// <param name="shorarioTrabajoFin">SHorarioTrabajoFin</param>
        /// <param name="stelefono">STelefono</param>
        /// <param name="sexts">SExts</param>
        /// <param name="smatricula">SMatricula</param>
        /// <param name="scveModalidad">SCveModalidad</param>
        /// <param name="sicveMunicipio">SiCveMunicipio</param>
        /// <param name="sicveEntidadFederativa">SiCveEntidadFederativa</param>
        /// <param name="shorarioObservaciones">SHorarioObservaciones</param>
        /// <param name="benviar">BEnviar</param>
        public EmpresaAseguradoDto(string snss, string sregistroPatronal, string spuesto,
                                   string srazonSocial, string scalle,string snumeroExterior,
                                   string snumeroInterior,string scolonia,string scodigoPostal,
                                   string shorarioTrabajoInicio,string shorarioTrabajoFin,
                                   string stelefono,string sexts,string smatricula,
                                   string scveModalidad,Int16 sicveMunicipio, Int16 sicveEntidadFederativa, 
                                   string shorarioObservaciones, Boolean benviar)
        {
            // Fields are written directly, bypassing the properties; since the properties add no
            // logic, the result is the same as going through the setters.
            this.snss = snss;
            this.sregistroPatronal =sregistroPatronal;
            this.spuesto =spuesto;
            this.srazonSocial =srazonSocial;
            this.scalle = scalle;
            this.snumeroExterior =snumeroExterior;
            this.snumeroInterior =snumeroInterior;
            this.scolonia =scolonia;
            this.scodigoPostal =scodigoPostal;
            this.shorarioTrabajoInicio =shorarioTrabajoInicio;
            this.shorarioTrabajoFin =shorarioTrabajoFin;
            this.stelefono =stelefono;
            this.sexts =sexts;
            this.smatricula =smatricula;
            this.scveModalidad =scveModalidad;
            // The constructor takes Int16 and Boolean rather than their nullable forms, so these
            // assignments convert implicitly and never store null. Only a setter or StartNullDto
            // can make siCveMunicipio, siCveEntidadFederativa or bEnviar null.
            this.sicveMunicipio =sicveMunicipio;
            this.sicveEntidadFederativa =sicveEntidadFederativa;
            this.shorarioObservaciones =shorarioObservaciones;
            this.benviar =benviar;

        }
        #endregion
        
        #region Constructor para clonar
        /// <summary>
        /// Constructor para clonar
        /// </summary>
        /// <param name="Dto">Objeto EmpresaAseguradoDto a clonar</param>
        public EmpresaAseguradoDto(EmpresaAseguradoDto Dto) 
        {
            // Copies all nineteen fields from the source; each one is a string or a nullable value
            // type, so the copy shares nothing that can be changed in place. A null Dto throws
            // NullReferenceException on this line.
            this.snss = Dto.snss;
            this.sregistroPatronal = Dto.sregistroPatronal;
            this.spuesto = Dto.spuesto;
            this.srazonSocial = Dto.srazonSocial;
            this.scalle = Dto.scalle;
            this.snumeroExterior = Dto.snumeroExterior;
            this.snumeroInterior = Dto.snumeroInterior;
            this.scolonia = Dto.scolonia;
            this.scodigoPostal = Dto.scodigoPostal;
            this.shorarioTrabajoInicio = Dto.shorarioTrabajoInicio;
            this.shorarioTrabajoFin = Dto.shorarioTrabajoFin;
            this.stelefono = Dto.stelefono;
            this.sexts = Dto.sexts;
            this.smatricula = Dto.smatricula;
            this.scveModalidad = Dto.scveModalidad;
            this.sicveMunicipio = Dto.sicveMunicipio;
            this.sicveEntidadFederativa = Dto.sicveEntidadFederativa;
            this.shorarioObservaciones = Dto.shorarioObservaciones;
            this.benviar = Dto.benviar;
        }
        #endregion

        #region Propiedades
        /// <summary>
        /// Número de Seguro Social (NSS).
        /// </summary>
        public string sNSS
        {
            get { return this.snss; }
            set { this.snss = value; }
        }

        /// <summary>
        /// Registro patronal de la empresa.
        /// </summary>
        public string sRegistroPatronal
        {
            get { return this.sregistroPatronal; }
            set { this.sregistroPatronal = value; }
        }

        /// <summary>
        /// Puesto dentro de la empresa.
        /// </summary>
        public string sPuesto
        {
            get { return this.spuesto; }
            set { this.spuesto = value; }
        }

        /// <summary>
        /// Razón Social de la empresa.
        /// </summary>
        public string sRazonSocial
        {
            get { return this.srazonSocial; }
            set { this.srazonSocial = value; }
        }

        /// <summary>
        /// Calle donde se encuentra la empresa..
        /// </summary>
        public string sCalle
        {
            get { return this.scalle; }
            set { this.scalle = value; }
        }

        /// <summary>
        /// Número exterior de la empresa.
        /// </summary>
        public string sNumeroExterior
        {
            get { return this.snumeroExterior; }
            set { this.snumeroExterior = value; }
        }

        /// <summary>
        /// Número interior de la empresa.
        /// </summary>
        public string sNumeroInterior
        {
            get { return this.snumeroInterior; }
            set { this.snumeroInterior = value; }
        }

        /// <summary>
        /// Colonia de la empresa.
        /// </summary>
        public string sColonia
        {
            get { return this.scolonia; }
            set { this.scolonia = value; }
        }

        /// <summary>
        /// Código postal de la empresa.
        /// </summary>
        public string sCodigoPostal
        {
            get { return this.scodigoPostal; }
            set { this.scodigoPostal = value; }
        }

        /// <summary>
        /// Hora de trabajo inicio de la empresa.
        /// </summary>
        public string sHorarioTrabajoInicio
        {
            get { return this.shorarioTrabajoInicio; }
            set { this.shorarioTrabajoInicio = value; }
        }

        /// <summary>
        /// Hora de trabajo fin de la empresa.
        /// </summary>
        public string sHorarioTrabajoFin
        {
            get { return this.shorarioTrabajoFin; }
            set { this.shorarioTrabajoFin = value; }
        }

        /// <summary>
        /// Telefono de la empresa.
        /// </summary>
        public string sTelefono
        {
            get { return this.stelefono; }
            set { this.stelefono = value; }
        }

        /// <summary>
        /// Extensión del telefono de la empresa.
        /// </summary>
        public string sExts
        {
            get { return this.sexts; }
            set { this.sexts = value; }
        }

        /// <summary>
        /// Matrícula.
        /// </summary>
        public string sMatricula
        {
            get { return this.smatricula; }
            set { this.smatricula = value; }
        }

        /// <summary>
        /// Modalidad.
        /// </summary>
        public string sCveModalidad
        {
            get { return this.scveModalidad; }
            set { this.scveModalidad = value; }
        }

        /// <summary>
        /// Municipio de la empresa.
        /// </summary>
        public Int16? siCveMunicipio
        {
            get { return this.sicveMunicipio; }
            set { this.sicveMunicipio = value; }
        }

        /// <summary>
        /// Estado de la empresa.
        /// </summary>
        public Int16? siCveEntidadFederativa
        {
            get { return this.sicveEntidadFederativa; }
            set { this.sicveEntidadFederativa = value; }
        }

        /// <summary>
        /// Horarios de trabajo de la empresa.
        /// </summary>
        public string sHorarioObservaciones
        {
            get { return this.shorarioObservaciones; }
            set { this.shorarioObservaciones = value; }
        }

        /// <summary>
        /// Indicador de envio.
        /// </summary>
        public bool? bEnviar
        {
            get { return this.benviar; }
            set { this.benviar = value; }
        }

        public override string ToString()
        {
            // Produces the base text followed by the nineteen values in field order, each ending
            // with a pipe, so a full record has nineteen separators after the base part.
            string strInfo = "";
            // The base text comes first; if AbstractDto does not override ToString,
            // object.ToString contributes the full type name.
            strInfo += base.ToString();
            // A null string concatenates as empty, so after StartNullDto the string slots appear
            // as empty segments instead of throwing.
            strInfo += this.sNSS  + "|";
            strInfo += this.sRegistroPatronal + "|";
            strInfo += this.sPuesto + "|";
            strInfo += this.sRazonSocial + "|";
            strInfo += this.sCalle + "|";
            strInfo += this.sNumeroExterior + "|";
            strInfo += this.sNumeroInterior + "|";
            strInfo += this.sColonia + "|";
            strInfo += this.sCodigoPostal + "|";
            strInfo += this.sHorarioTrabajoInicio + "|";
            strInfo += this.sHorarioTrabajoFin + "|";
            strInfo += this.sTelefono + "|";
            strInfo += this.sExts + "|";
            strInfo += this.sMatricula + "|";
            strInfo += this.sCveModalidad + "|";
            // A nullable with no value returns an empty string from ToString, so after
            // StartNullDto the municipio slot shows as "|"; with municipio 12 the segment is
            // "12|".
            strInfo += this.siCveMunicipio.ToString() + "|";
            strInfo += this.siCveEntidadFederativa.ToString() + "|";
            strInfo += this.sHorarioObservaciones + "|";
            // A bool? prints True or False, or nothing at all when it is null.
            strInfo += this.bEnviar.ToString() + "|";

            return strInfo;
        }

        /// <summary>
        /// Método que sobrecarga al método StarNullDto
        /// </summary>
        public override void StartNullDto()
        {
            // Sets every member to null, including the nullable claves and the send flag. After
            // this, the string properties return null, and calling a method on them throws
            // NullReferenceException until new values are assigned.
            this.snss = null;
            this.sregistroPatronal = null;
            this.spuesto = null;
            this.srazonSocial = null;
            this.scalle = null;
            this.snumeroExterior = null;
            this.snumeroInterior = null;
            this.scolonia = null;
            this.scodigoPostal = null;
            this.shorarioTrabajoInicio = null;
            this.shorarioTrabajoFin = null;
            this.stelefono = null;
            this.sexts = null;
            this.smatricula = null;
            this.scveModalidad = null;
            // This is possible only because these two fields are declared short?; the non-nullable
            // Int16 clave in EntidadFederativaDto could not take null.
            this.sicveMunicipio = null;
            this.sicveEntidadFederativa = null;
            this.shorarioObservaciones = null;
            // Unlike the lines above, this one goes through the property; with a plain
            // pass-through setter the effect is the same.
            this.bEnviar = null;
        }

        #endregion
    }
}
