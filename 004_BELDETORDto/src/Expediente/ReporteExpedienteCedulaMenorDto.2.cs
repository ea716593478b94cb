/*
 * Holds one flat row of report data for a child's record: unit, enrollment date, room key and
 * description, tutor type, the child's names, birth date, CURP and NSS, the insured person's CURP,
 * names, address, phones and email, and company name, address, working day and phone. It derives
 * directly from AbstractDto and keeps each value in a private field behind a plain property. The
 * copy constructor copies every field directly, ToString writes them after the base text in
 * declaration order, and StartNullDto nulls the string values.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    /// <summary>
    /// ToString and StartNullDto here override members that AbstractDto declares as virtual or
    /// abstract.
    /// </summary>
    public class ReporteExpedienteCedulaMenorDto : AbstractDto
    {
        #region constants

        #endregion constants

        #region constructors
        public ReporteExpedienteCedulaMenorDto() { }
        /// <summary>
        /// Copies all 22 fields of this class straight from dto's private fields; the body
        /// dereferences dto, so a null argument ends in an exception.
        /// </summary>
        public ReporteExpedienteCedulaMenorDto(ReporteExpedienteCedulaMenorDto dto)
        {
            this.sdescunidadmedica = dto.sdescunidadmedica;
            this.dfechainscripcion = dto.dfechainscripcion;
            this.scvenumerosala = dto.scvenumerosala;
            this.sdescsala = dto.sdescsala;
            this.spaternonino = dto.spaternonino;
            this.smaternonino = dto.smaternonino;
            this.snombre = dto.snombre;
            this.dfechanacimiento = dto.dfechanacimiento;
            this.scurpnino = dto.scurpnino;
            this.snss = dto.snss;
            this.scurpasegurado = dto.scurpasegurado;
            this.spaternoase = dto.spaternoase;
            this.smaternoase = dto.smaternoase;
            this.snombrease = dto.snombrease;
            this.sdomicilio = dto.sdomicilio;
            this.stelefonoase = dto.stelefonoase;
            this.scorreoelectronicoase = dto.scorreoelectronicoase;
            this.srazonsocial = dto.srazonsocial;
            this.sdomicilioempresa = dto.sdomicilioempresa;
            this.sjornada = dto.sjornada;
            this.stelefono = dto.stelefono;
            // Copied last although declared fifth; ToString writes it as the fifth column, so the
            // copy order does not affect the output.
            this.stipotutor = dto.stipotutor;
        }
        #endregion constructors

        #region fields
        private String sdescunidadmedica = "";
        /// <summary>
        /// Both dates are non-nullable and default to the construction time, so a fresh row shows
        /// that moment as enrollment and birth date until they are set.
        /// </summary>
        private DateTime dfechainscripcion = DateTime.Now;
        private String scvenumerosala = "";
        private String sdescsala = "";
        private String stipotutor = "";
        private String spaternonino = "";
        private String smaternonino = "";
        private String snombre = "";
        private DateTime dfechanacimiento = DateTime.Now;
        private String scurpnino = "";
        private String snss = "";
        private String scurpasegurado = "";
        private String spaternoase = "";
        private String smaternoase = "";
        private String snombrease = "";
        private String sdomicilio = "";
        private String stelefonoase = "";
        private String scorreoelectronicoase = "";
        private String srazonsocial = "";
        private String sdomicilioempresa = "";
        private String sjornada = "";
        private String stelefono = "";
        #endregion fields

        #region properties
        public String sDescUnidadMedica
        {
            get { return sdescunidadmedica; }
            set { sdescunidadmedica = value; }
        }

        public DateTime dFechaInscripcion
        {
            get { return dfechainscripcion; }
            set { dfechainscripcion = value; }
        }

        public String sCveNumeroSala
        {
            get { return scvenumerosala; }
            set { scvenumerosala = value; }
        }

        public String sDescSala
        {
            get { return sdescsala; }
            set { sdescsala = value; }
        }

        public String sTipoTutor
        {
            get { return stipotutor; }
            set { stipotutor = value; }
        }

        public String sPaternoNino
        {
            get { return spaternonino; }
            set { spaternonino = value; }
        }

        public String sMaternoNino
        {
            get { return smaternonino; }
            set { smaternonino = value; }
        }

        public String sNombre
        {
            get { return snombre; }
            set { snombre = value; }
        }

        public DateTime dFechaNacimiento
        {
            get { return dfechanacimiento; }
            set { dfechanacimiento = value; }
        }

        public String sCURPnino
        {
            get { return scurpnino; }
            set { scurpnino = value; }
        }

        public String sNSS
        {
            get { return snss; }
            set { snss = value; }
        }

        public String sCURPasegurado
        {
            get { return scurpasegurado; }
            set { scurpasegurado = value; }
        }

        public String sPaternoAse
        {
            get { return spaternoase; }
            set { spaternoase = value; }
        }

        public String sMaternoAse
        {
            get { return smaternoase; }
            set { smaternoase = value; }
        }

        public String sNombreAse
        {
            get { return snombrease; }
            set { snombrease = value; }
        }

        public String sDomicilio
        {
            get { return sdomicilio; }
            set { sdomicilio = value; }
        }

        public String sTelefonoAse
        {
            get { return stelefonoase; }
            set { stelefonoase = value; }
        }

        public String sCorreoElectronicoAse
        {
            get { return scorreoelectronicoase; }
            set { scorreoelectronicoase = value; }
        }

        public String sRazonSocial
        {
            get { return srazonsocial; }
            set { srazonsocial = value; }
        }

        public String sDomicilioEmpresa
        {
            get { return sdomicilioempresa; }
            set { sdomicilioempresa = value; }
        }

        public String sJornada
        {
            get { return sjornada; }
            set { sjornada = value; }
        }

        public String sTelefono
        {
            get { return stelefono; }
            set { stelefono = value; }
        }
        #endregion properties

        #region properties constructors

        #endregion properties constructors

        #region properties service layer

        #endregion properties service layer

        #region methods
        /// <summary>
        /// Appends all 22 fields after the base text in declaration order, each followed by "|", so
        /// the row ends with a separator. Null strings add nothing, so each column stays present
        /// even after StartNullDto. Both dates use DateTime.ToString and include the time in the
        /// current culture's format.
        /// </summary>
        public override String ToString()
        {
            String sConcatena = "";
            sConcatena += base.ToString();
            // Reads the field directly while the other lines use properties; both give the same
            // value because the getter only returns the field.
            sConcatena += sdescunidadmedica + "|";
            sConcatena += dFechaInscripcion.ToString() + "|";
            sConcatena += sCveNumeroSala + "|";
            sConcatena += sDescSala + "|";
            sConcatena += sTipoTutor + "|";
            sConcatena += sPaternoNino + "|";
            sConcatena += sMaternoNino + "|";
            sConcatena += sNombre + "|";
            sConcatena += dFechaNacimiento.ToString() + "|";
            sConcatena += sCURPnino + "|";
            sConcatena += sNSS + "|";
            sConcatena += sCURPasegurado + "|";
            sConcatena += sPaternoAse + "|";
            sConcatena += sMaternoAse + "|";
            sConcatena += sNombreAse + "|";
            sConcatena += sDomicilio + "|";
            sConcatena += sTelefonoAse + "|";
            sConcatena += sCorreoElectronicoAse + "|";
            sConcatena += sRazonSocial + "|";
            sConcatena += sDomicilioEmpresa + "|";
            sConcatena += sJornada + "|";
            sConcatena += sTelefono + "|";
            return sConcatena;
        }

        /// <summary>
        /// Metodo que coloca a null todos los campos de la clase ReporteExpedienteCedulaMenorDto.
        /// </summary>
        public override void StartNullDto()   
        {
            // Nulls the 20 string properties. The two DateTime values are non-nullable and keep
            // their current values, so ToString still prints both dates afterwards while the
            // string columns become empty.
            this.sDescUnidadMedica = null;
            this.sCveNumeroSala = null;
            this.sDescSala = null;
            this.sTipoTutor = null;
            this.sPaternoNino = null;
            this.sMaternoNino = null;
            this.sNombre = null;
            this.sCURPnino = null;
            this.sNSS = null;
            this.sCURPasegurado = null;
            this.sPaternoAse = null;
            this.sMaternoAse = null;
            this.sNombreAse = null;
            this.sDomicilio = null;
            this.sTelefonoAse = null;
            this.sCorreoElectronicoAse = null;
            this.sRazonSocial = null;
            this.sDomicilioEmpresa = null;
            this.sJornada = null;
            this.sTelefono = null;
        }
        #endregion methods
    }
}
