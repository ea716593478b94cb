/*
 * Holds one report row as twenty settable values: eighteen strings that start empty and two
 * non-nullable DateTime values that start at the moment of creation. Instances are created empty
 * and then filled through setters, or cloned with the copy constructor. ToString writes every
 * value, after the parent's text, as a pipe-terminated line. StartNullDto clears only the strings,
 * because the two dates can't hold null.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    public class ReporteExpedienteCedulaMenorDto : AbstractDto
    {
        private String scveunidadmedica = "";
        /// <summary>
        /// DateTime.Now is read when the instance is created, so an unfilled instance reports its
        /// own creation time in local time instead of an empty date. The same holds for
        /// dfechanacimiento.
        /// </summary>
        private DateTime dfechainscripcion = DateTime.Now;
        private String scvenumerosala = "";
        private String sdescsala = "";
        private String spaternonino = "";
        private string smaternonino = "";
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
        private String srazonsocial = "";
        private String sdomicilioempresa = "";
        private String sjornada = "";
        private String stelefono = "";

        public ReporteExpedienteCedulaMenorDto()
        {
        }
        //copy constructor
        public ReporteExpedienteCedulaMenorDto(ReporteExpedienteCedulaMenorDto dto)
        {
            // Copies the fields directly, both dates included, so the clone carries the source's
            // dates instead of its own creation time. Strings are immutable and DateTime is a
            // value type, so the clone shares nothing mutable with dto.
            this.scveunidadmedica = dto.scveunidadmedica;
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
            this.srazonsocial = dto.srazonsocial;
            this.sdomicilioempresa = dto.sdomicilioempresa;
            this.sjornada = dto.sjornada;
            this.stelefono = dto.stelefono;
        }

        public String sCveUnidadMedica
        {
            get { return this.scveunidadmedica; }
            set { this.scveunidadmedica = value; }
        }
        /// <summary>
        /// Non-nullable, so a missing date can't be stored as null here; the value stays at the
        /// creation time unless a caller sets it.
        /// </summary>
        public DateTime dFechaInscripcion
        {
            get { return this.dfechainscripcion; }
            set { this.dfechainscripcion = value; }
        }
        public String sCveNumeroSala
        {
            get { return this.scvenumerosala; }
            set { this.scvenumerosala = value; }
        }
        public String sDescSala
        {
            get { return this.sdescsala; }
            set { this.sdescsala = value; }
        }
        public String sPaternoNino
        {
            get { return this.spaternonino; }
            set { this.spaternonino = value; }
        }
        public string sMaternoNino
        {
            get { return this.smaternonino; }
            set { this.smaternonino = value; }
        }
        public String sNombre
        {
            get { return this.snombre; }
            set { this.snombre = value; }
        }
        public DateTime dFechaNacimiento
        {
            get { return this.dfechanacimiento; }
            set { this.dfechanacimiento = value; }
        }
        public String sCURPnino
        {
            get { return this.scurpnino; }
            set { this.scurpnino = value; }
        }
        public String sNSS
        {
            get { return this.snss; }
            set { this.snss = value; }
        }
        public String sCURPasegurado
        {
            get { return this.scurpasegurado; }
            set { this.scurpasegurado = value; }
        }
        public String sPaternoAse
        {
            get { return this.spaternoase; }
            set { this.spaternoase = value; }
        }
        public String sMaternoAse
        {
            get { return this.smaternoase; }
            set { this.smaternoase = value; }
        }
        public String sNombreAse
        {
            get { return this.snombrease; }
            set { this.snombrease = value; }
        }
        public String sDomicilio
        {
            get { return this.sdomicilio; }
            set { this.sdomicilio = value; }
        }
        public String sTelefonoAse
        {
            get { return this.stelefonoase; }
            set { this.stelefonoase = value; }
        }
        public String sRazonSocial
        {
            get { return this.srazonsocial; }
            set { this.srazonsocial = value; }
        }
        public String sDomicilioEmpresa
        {
            get { return this.sdomicilioempresa; }
            set { this.sdomicilioempresa = value; }
        }
        public String sJornada
        {
            get { return this.sjornada; }
            set { this.sjornada = value; }
        }
        public String sTelefono
        {
            get { return this.stelefono; }
            set { this.stelefono = value; }
        }
        

        public override string ToString()
        {
            string s = "";
            s += base.ToString();
            // Values appear in field order, each closed by "|". A string cleared by StartNullDto
            // prints as nothing and so shows as an empty slot between pipes. The two dates always
            // print, in the current culture's format.
            s += sCveUnidadMedica+"|";
            s += dFechaInscripcion+"|";
            s += sCveNumeroSala+"|";
            s += sDescSala+"|";
            s += sPaternoNino+"|";
            s += sMaternoNino+"|";
            s += sNombre+"|";
            s += dFechaNacimiento+"|";
            s += sCURPnino+"|";
            s += sNSS+"|";
            s += sCURPasegurado+"|";
            s += sPaternoAse+"|";
            s += sMaternoAse+"|";
            s += sNombreAse+"|";
            s += sDomicilio+"|";
            s += sTelefonoAse+"|";
            s += sRazonSocial+"|";
            s += sDomicilioEmpresa+"|";
            s += sJornada+"|";
            s += sTelefono+"|";
            return s;
        }
        /// <summary>
        /// Nulls the eighteen string properties. dFechaInscripcion and dFechaNacimiento are
        /// non-nullable and keep their current values, so after this call the row still shows two
        /// dates.
        /// </summary>
        public override void StartNullDto()
        {
            this.sCveUnidadMedica = null ;
            this.sCveNumeroSala = null;
            this.sDescSala = null;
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
            this.sRazonSocial = null;
            this.sDomicilioEmpresa = null;
            this.sJornada = null;
            this.sTelefono = null;
        }
    }
}
