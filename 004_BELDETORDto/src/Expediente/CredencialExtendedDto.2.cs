/*
 * Carries the extra data for a credential record on top of CredencialDto: names and keys for the
 * insured person, the child and an authorized person, plus the daycare, its director, the room,
 * shift, status, folio, enrollment date, a time text and a count. Each value sits in a private
 * field behind a plain property. The copy constructor lets the base copy its part and then copies
 * every field here. ToString appends these values after the base text as one pipe-terminated row.
 * StartNullDto nulls them and then hands on to the base. All three list the fields in the same
 * order, with snombreResponsable last.
 */
using System;

namespace BELDETOR.Dto.Expediente
{
    /// <summary>
    /// Inherits CredencialDto; because ToString and StartNullDto are overridden here, the base
    /// declares both as virtual, abstract or override.
    /// </summary>
    public class CredencialExtendedDto : CredencialDto
    {
        #region constants

        #endregion constants

        #region constructors
        /// <summary>
        /// Leaves every field at its initializer: empty strings, itotalES at 0, and
        /// dfechaInscripcion at the moment the instance is built, since DateTime.Now is read during
        /// construction.
        /// </summary>
        public CredencialExtendedDto() { }
        /// <summary>
        /// Field-by-field copy: base(dto) copies the inherited part first, then the body overwrites
        /// the initializer defaults with dto's values. Strings are immutable and the nullable date
        /// and count are value types, so the copy shares nothing mutable with dto. The body
        /// dereferences dto, so a null argument ends in an exception.
        /// </summary>
        public CredencialExtendedDto(CredencialExtendedDto dto)
            : base(dto)
        {
            this.scvePersonaAutorizada  = dto.scvePersonaAutorizada;
            this.sapellidoPaternoAsegurado = dto.sapellidoPaternoAsegurado;
            this.sapellidoMaternoAsegurado = dto.sapellidoMaternoAsegurado;
            this.snombreAsegurado = dto.snombreAsegurado;
            this.scurpAsegurado = dto.scurpAsegurado;
            this.scveEsquema = dto.scveEsquema;
            this.snombreGuarderia = dto.snombreGuarderia;
            this.snombreDirectora = dto.snombreDirectora;
            this.sapellidoPaternoNino = dto.sapellidoPaternoNino;
            this.sapellidoMaternoNino = dto.sapellidoMaternoNino;
            this.snombreNino = dto.snombreNino;
            this.sparentesco = dto.sparentesco;
            this.sdescEstatus = dto.sdescEstatus;
            this.snssCvePersonaAutorizada = dto.snssCvePersonaAutorizada;
            this.snss = dto.snss;
            this.sfolio = dto.sfolio;
            this.sdescSala = dto.sdescSala;
            this.sdescTurno = dto.sdescTurno;
            this.dfechaInscripcion = dto.dfechaInscripcion;
            this.shora = dto.shora;
            this.itotalES = dto.itotalES;
            // Copied last although declared first; a new field has to be added here, in ToString
            // and in StartNullDto, or copies and output leave it out without any error.
            this.snombreResponsable = dto.snombreResponsable;
        }
        #endregion constructors

        #region fields
        //Cuando sea una impresion de Credencial Sustituta
        private String snombreResponsable = "";
        /// <summary>
        /// String fields start empty rather than null. A fresh object therefore prints empty
        /// columns, and after StartNullDto the null strings still print as empty, because string
        /// concatenation treats null as "".
        /// </summary>
        private String scvePersonaAutorizada = "";
        private String sapellidoPaternoAsegurado = "";
        private String sapellidoMaternoAsegurado = "";
        private String snombreAsegurado = "";
        private String scurpAsegurado = "";
        private String scveEsquema = "";
        private String snombreGuarderia = "";
        private String snombreDirectora = "";
        private String sapellidoPaternoNino = "";
        private String sapellidoMaternoNino = "";
        private String snombreNino = "";
        private String sparentesco = "";
        private String sdescEstatus = "";
        private String snssCvePersonaAutorizada = "";
        private String snss = "";
        private String sfolio = "";
        private String sdescSala = "";
        private String sdescTurno = "";
        /// <summary>
        /// Defaults to the construction time, not to null; only StartNullDto or the setter makes it
        /// null.
        /// </summary>
        private DateTime? dfechaInscripcion = DateTime.Now;
        private String shora = "";
        /// <summary>
        /// Starts at 0, so a fresh object prints "0" in this column. Once StartNullDto sets it to
        /// null, the column is empty, since a null int? prints as "".
        /// </summary>
        private int? itotalES = 0;
        #endregion fields

        #region properties
        
        #region Credencial Sustituta
        /// <summary>
        /// Its backing field is written directly by ToString and StartNullDto rather than through
        /// this property; the getter and setter only read and assign, so both routes give the same
        /// result.
        /// </summary>
        public String sNombreResponsable
        {
            get { return snombreResponsable; }
            set { snombreResponsable = value; }
        }
        #endregion


        public String sCvePersonaAutorizada
        {
            get { return scvePersonaAutorizada; }
            set { scvePersonaAutorizada = value; }
        }

        public String sApellidoPaternoAsegurado
        {
            get { return sapellidoPaternoAsegurado; }
            set { sapellidoPaternoAsegurado = value; }
        }

        public String sApellidoMaternoAsegurado
        {
            get { return sapellidoMaternoAsegurado; }
            set { sapellidoMaternoAsegurado = value; }
        }

        public String sNombreAsegurado
        {
            get { return snombreAsegurado; }
            set { snombreAsegurado = value; }
        }

        public String sCURPAsegurado
        {
            get { return scurpAsegurado; }
            set { scurpAsegurado = value; }
        }

        public String sCveEsquema
        {
            get { return scveEsquema; }
            set { scveEsquema = value; }
        }

        public String sNombreGuarderia
        {
            get { return snombreGuarderia; }
            set { snombreGuarderia = value; }
        }

        public String sNombreDirectora
        {
            get { return snombreDirectora; }
            set { snombreDirectora = value; }
        }

        public String sApellidoPaternoNino
        {
            get { return sapellidoPaternoNino; }
            set { sapellidoPaternoNino = value; }
        }

        public String sApellidoMaternoNino
        {
            get { return sapellidoMaternoNino; }
            set { sapellidoMaternoNino = value; }
        }
        
        public String sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }

        public String sParentesco
        {
            get { return sparentesco; }
            set { sparentesco = value; }
        }

        public String sDescEstatus
        {
            get { return sdescEstatus; }
            set { sdescEstatus = value; }
        }

        public String sNSSCvePersonaAutorizada
        {
            get { return snssCvePersonaAutorizada; }
            set { snssCvePersonaAutorizada = value; }
        }

        public String sNSS
        {
            get { return snss; }
            set { snss = value; }
        }

        public String sFolio
        {
            get { return sfolio; }
            set { sfolio = value; }
        }

        public String sDescSala
        {
            get { return sdescSala; }
            set { sdescSala = value; }
        }

        public String sDescTurno
        {
            get { return sdescTurno; }
            set { sdescTurno = value; }
        }

        public DateTime? dFechaInscripcion
        {
            get { return dfechaInscripcion; }
            set { dfechaInscripcion = value; }
        }

        public String sHora
        {
            get { return shora; }
            set { shora = value; }
        }

        public int? iTotalES
        {
            get { return itotalES; }
            set { itotalES = value; }
        }
        #endregion properties

        #region properties constructors

        #endregion properties constructors

        #region properties service layer

        #endregion properties service layer

        #region methods
        /// <summary>
        /// Builds one pipe-delimited row: the base text first, then 22 values here, each followed
        /// by "|", so the row ends with a separator. Null strings add nothing and null nullable
        /// values print as empty, so every column stays present. Example: with every field empty,
        /// dfechaInscripcion null and iTotalES 3, the last five columns (sDescTurno, date, sHora,
        /// iTotalES, snombreResponsable) print as "|||3||".
        /// </summary>
        public override String ToString()
        {
            String sConcatena = "";
            sConcatena += base.ToString();
            sConcatena += sCvePersonaAutorizada + "|";
            sConcatena += sApellidoPaternoAsegurado + "|";
            sConcatena += sApellidoMaternoAsegurado + "|";
            sConcatena += sNombreAsegurado + "|";
            sConcatena += sCURPAsegurado + "|";
            sConcatena += sCveEsquema + "|";
            sConcatena += sNombreGuarderia + "|";
            sConcatena += sNombreDirectora + "|";
            sConcatena += sApellidoPaternoNino + "|";
            sConcatena += sApellidoMaternoNino + "|";
            sConcatena += sNombreNino + "|";
            sConcatena += sParentesco + "|";
            sConcatena += sDescEstatus + "|";
            sConcatena += sNSSCvePersonaAutorizada + "|";
            sConcatena += sNSS + "|";
            sConcatena += sFolio + "|";
            sConcatena += sDescSala + "|";
            sConcatena += sDescTurno + "|";
            // A null date gives an empty column; a set date prints date and time in the current
            // culture's default format, so the same record can give different rows under different
            // cultures.
            sConcatena += dFechaInscripcion.ToString() + "|";
            sConcatena += sHora + "|";
            sConcatena += iTotalES.ToString()+ "|";
            sConcatena += snombreResponsable + "|";
            return sConcatena;
        }

        /// <summary>
        /// Metodo que coloca a null todos los campos de la clase CredencialExtendedDto.
        /// </summary>
        public override void StartNullDto()   
        {
            // Nulls all 22 values of this class, including the nullable date and count, before the
            // base nulls its own part. After this, ToString still succeeds and prints an empty
            // column for each of them.
            this.sCvePersonaAutorizada = null;
            this.sApellidoPaternoAsegurado = null;
            this.sApellidoMaternoAsegurado = null;
            this.sNombreAsegurado = null;
            this.sCURPAsegurado = null;
            this.sCveEsquema = null;
            this.sNombreGuarderia = null;
            this.sNombreDirectora = null;
            this.sApellidoPaternoNino = null;
            this.sApellidoMaternoNino = null;
            this.sNombreNino = null;
            this.sParentesco = null;
            this.sDescEstatus = null;
            this.sNSSCvePersonaAutorizada = null;
            this.sNSS = null;
            this.sFolio = null;
            this.sDescSala = null;
            this.sDescTurno = null;
            this.dFechaInscripcion = null;
            this.sHora = null;
            this.iTotalES = null;
            this.snombreResponsable = null;
            base.StartNullDto();
        }
        #endregion methods
    }
}
