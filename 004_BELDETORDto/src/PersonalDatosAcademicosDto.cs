/*
 * Holds one academic record: an int key, a text identifier sCurp, a from and to period, career and
 * institution text, a nullable document type and a status. The all-values constructor takes
 * non-nullable dates and type, which convert implicitly, so only the setters or StartNullDto can
 * make them null. ToString writes every field in declaration order after the base text, each
 * followed by |. StartNullDto nulls the optional fields, while the key, sCurp and status stay as
 * they were.
 */
using BELDETOR.Dto.Personal;
using System;

namespace BELDETOR.Dto
{
    public class PersonalDatosAcademicosDto : AbstractDto
    {
        

        private int icveDatoAcademico = 0;
        private string scurp = "";
        /// <summary>
        /// Both period ends default to the construction time, not null.
        /// </summary>
        private DateTime? dperiodoDesde = DateTime.Now;
        private DateTime? dperiodoHasta = DateTime.Now;
        private string scarrera = "";
        private string sinstitucion = "";
        private short? sicveTipoDocumento = 0;
        /// <summary>
        /// Unlike the document type key, the status is a plain short and cannot be null.
        /// </summary>
        private short siestatus = 0;

        public PersonalDatosAcademicosDto()
        {
        }

        /// <summary>
        /// Passing 0 for sicveTipoDocumento stores 0, not null.
        /// </summary>
        public PersonalDatosAcademicosDto(int icveDatoAcademico, string scurp, DateTime dperiodoDesde, DateTime dperiodoHasta, string scarrera, string sinstitucion, short sicveTipoDocumento, short siestatus)
        {
            this.icveDatoAcademico = icveDatoAcademico;
            this.scurp = scurp;
            this.dperiodoDesde = dperiodoDesde;
            this.dperiodoHasta = dperiodoHasta;
            this.scarrera = scarrera;
            this.sinstitucion = sinstitucion;
            this.sicveTipoDocumento = sicveTipoDocumento;
            this.siestatus = siestatus;
        }

        /// <summary>
        /// Copies private fields directly; dto must not be null.
        /// </summary>
        public PersonalDatosAcademicosDto(PersonalDatosAcademicosDto dto)
        {
            this.icveDatoAcademico = dto.icveDatoAcademico;
            this.scurp = dto.scurp;
            this.dperiodoDesde = dto.dperiodoDesde;
            this.dperiodoHasta = dto.dperiodoHasta;
            this.scarrera = dto.scarrera;
            this.sinstitucion = dto.sinstitucion;
            this.sicveTipoDocumento = dto.sicveTipoDocumento;
            this.siestatus = dto.siestatus;
        }

        //*******************get and sets

        public int iCveDatoAcademico
        {
            get { return icveDatoAcademico; }
            set { this.icveDatoAcademico = value; }
        }
        public string sCurp
        {
            get { return scurp; }
            set { this.scurp = value; }
        }
        public DateTime? dPeriodoDesde
        {
            get { return dperiodoDesde; }
            set { this.dperiodoDesde = value; }
        }
        public DateTime? dPeriodoHasta
        {
            get { return dperiodoHasta; }
            set { this.dperiodoHasta = value; }
        }
        public string sCarrera
        {
            get { return scarrera; }
            set { this.scarrera = value; }
        }
        public string sInstitucion
        {
            get { return sinstitucion; }
            set { this.sinstitucion = value; }
        }
        public short? siCveTipoDocumento
        {
            get { return sicveTipoDocumento; }
            set { this.sicveTipoDocumento = value; }
        }
        public short siEstatus
        {
            get { return siestatus; }
            set { this.siestatus = value; }
        }
        public override string ToString()
        {
            String lcCadena = "";
            lcCadena += base.ToString();
            lcCadena += this.iCveDatoAcademico + "|";
            lcCadena += this.sCurp + "|";
            // A null date appends nothing before the |, while a set date is formatted with the
            // current culture, so the output can differ between machines.
            lcCadena += this.dPeriodoDesde + "|";
            lcCadena += this.dPeriodoHasta + "|";
            lcCadena += this.sCarrera + "|";
            lcCadena += this.sInstitucion + "|";
            lcCadena += this.siCveTipoDocumento + "|";
            lcCadena += this.siEstatus + "|";
            return lcCadena;
        }
        /// <summary>
        /// Leaves icveDatoAcademico, scurp and siestatus untouched, so a record cleared this way
        /// keeps its key, identifier and status.
        /// </summary>
        public override void StartNullDto()
        {
            this.dPeriodoDesde = default(Nullable<DateTime>);
            this.dPeriodoHasta = default(Nullable<DateTime>);
            this.sCarrera = null;
            this.sInstitucion = null;
            this.siCveTipoDocumento = default(Nullable<short>);
        }

    }
}
