/*
 * Describes a person as an AbstractDto: an identifier string, a name, two surnames, an e-mail and
 * an optional registration date. Values come in through the constructors or the pass-through
 * properties. ToString writes them after the base text, each followed by "|", and StartNullDto
 * sets all six to null.
 */
using System;
using BELDETOR.Dto;

namespace BELDETOR.Dto
{
    public class PersonaDto : AbstractDto
    {
        private string soidPersona = "";
        private string snombre = "";
        private string sap_pat = "";
        private string sap_mat = "";
        private string seMail = "";
        /// <summary>
        /// Nullable and defaulted to construction time. The six-argument constructor takes a plain
        /// DateTime, so only the setter or StartNullDto can make it null.
        /// </summary>
        private DateTime? dfechaAlta = DateTime.Now;
        #region Constructores
        public PersonaDto() { }


        public PersonaDto(string soidPersona, string snombre, string sap_pat, string sap_mat, string seMail, DateTime dfechaAlta)
        {
            this.soidPersona = soidPersona;
            this.snombre = snombre;
            this.sap_pat = sap_pat;
            this.sap_mat = sap_mat;
            this.seMail = seMail;
            this.dfechaAlta = dfechaAlta;
        }

        /// <summary>
        /// Copies all six fields; a null dto throws NullReferenceException at the first read.
        /// </summary>
        public PersonaDto(PersonaDto dto)
        {
            this.soidPersona = dto.soidPersona;
            this.snombre = dto.snombre;
            this.sap_pat = dto.sap_pat;
            this.sap_mat = dto.sap_mat;
            this.seMail = dto.seMail;
            this.dfechaAlta = dto.dfechaAlta;
        }
        #endregion

        #region publicos
        public string sOIDPersona
        {
            set { this.soidPersona = value; }
            get { return soidPersona; }
        }
        public string sNombre
        {
            set { this.snombre = value; }
            get { return snombre; }
        }
        public string sAp_pat
        {
            set { this.sap_pat = value; }
            get { return sap_pat; }
        }
        public string sAp_mat
        {
            set { this.sap_mat = value; }
            get { return sap_mat; }
        }
        public string sEMail
        {
            set { this.seMail = value; }
            get { return seMail; }
        }
        public DateTime? dFechaAlta
        {
            set { this.dfechaAlta = value; }
            get { return dfechaAlta; }
        }
        #endregion
        public override string ToString()
        {
            string S = "";
            S += base.ToString();
            S += this.sOIDPersona + "|";
            S += this.sNombre + "|";
            S += this.sAp_pat + "|";
            S += this.sAp_mat + "|";
            S += this.sEMail + "|";
            // A null date contributes an empty segment. After StartNullDto the object prints as
            // base + "||||||", one pipe for each of the six null fields.
            S += this.dFechaAlta + "|";
            return S;
        }

        /// <summary>
        /// Clears every field, the date included, since dfechaAlta is a DateTime? and can hold
        /// null.
        /// </summary>
        public override void StartNullDto()
        {
            this.sOIDPersona = null;
            this.sNombre = null;
            this.sAp_pat = null;
            this.sAp_mat = null;
            this.sEMail = null;
            this.dFechaAlta = null;
        }
    }
}
