/*
 * Holds an identifier, a name, two surnames, an email address and an optional date in get/set
 * properties, built empty, from six values, or by copying another instance. ToString appends the
 * six values to the base class text, each followed by a pipe. StartNullDto overrides a base member
 * to set all six to null.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonaDto : AbstractDto
    {

        #region [ATRIBUTOS]

        string soidPersona = "";
        string snombre = "";
        string sap_pat = "";
        string sap_mat = "";
        string seMail = "";
        /// <summary>
        /// The date defaults to the clock reading taken when each instance is created, not to null.
        /// Null comes only from the setter or from StartNullDto.
        /// </summary>
        Nullable<DateTime> dfechaAlta = DateTime.Now;
        #endregion

        #region [CONSTRUCTOR]
        public PersonaDto()
        {
        }

        /// <summary>
        /// Takes the date as a plain DateTime, so this constructor always leaves it with a value.
        /// </summary>
        public PersonaDto(string soidPersona, string snombre, string sap_pat, string sap_mat, string seMail, DateTime dfechaAlta)
        {
            this.soidPersona = soidPersona;
            this.snombre = snombre;
            this.sap_pat = sap_pat;
            this.sap_mat = sap_mat;
            this.seMail = seMail;
            this.dfechaAlta = dfechaAlta;
           
        }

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

        #region OBTENER Y ESTABLECER

        public string sOIDPersona { get { return soidPersona; } set { soidPersona = value; } }
        public string sNombre { get { return snombre; } set { snombre = value; } }
        public string sAp_pat { get { return sap_pat; } set { sap_pat = value; } }
        public string sAp_mat { get { return sap_mat; } set { sap_mat = value; } }
        public string sEMail { get { return seMail; } set { seMail = value; } }
        public Nullable<DateTime> dFechaAlta { get { return dfechaAlta; } set { dfechaAlta = value; } }
        #endregion

        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();
            
            lineText += sOIDPersona + "|";
            lineText += sNombre + "|";
            lineText += sAp_pat + "|";
            lineText += sAp_mat + "|";
            lineText += sEMail + "|";
            // A date without a value prints as an empty string; a set date uses the current
            // culture's format.
            lineText += dFechaAlta.ToString() + "|";

            return lineText;
        }


        /// <summary>
        /// After this call, ToString adds six bare pipes to the base text.
        /// </summary>
        public override void StartNullDto()
        {
            sOIDPersona = null;
            sNombre = null;
            sAp_pat = null;
            sAp_mat = null;
            sEMail = null;
            dFechaAlta = null;
        }
    }
}
