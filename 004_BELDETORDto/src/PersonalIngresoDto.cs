/*
 * Holds one PersonalIngreso entry. It has two string fields (sMes and sAnio), an Int16 folio, a
 * CURP string, an entry date and a send flag, and the last two are nullable. The date starts at
 * DateTime.MinValue and the flag at false, not null. StartNullDto clears both so a caller can mark
 * them as unknown. ToString prints the date as a short date, or nothing when it is null.
 */
using System;

namespace BELDETOR.Dto
{
    public class PersonalIngresoDto : AbstractDto
    {
        private string smes = "";
        private Int16 sifolio = 0;
        private string sanio = "";
        private string scurp = "";
        /// <summary>
        /// The date starts with a value, so HasValue is true on a fresh instance. ToString prints
        /// that minimum date until a real value or StartNullDto replaces it.
        /// </summary>
        private DateTime? dfechaIngreso = new DateTime?(DateTime.MinValue);
        private bool? benviar = false;

        #region Constructors
        public PersonalIngresoDto() { }

        /// <summary>
        /// Takes a non-nullable date and flag and stores them in the nullable fields, so this
        /// constructor never leaves them null.
        /// </summary>
        public PersonalIngresoDto(string smes, Int16 sifolio, string sanio, string scurp, DateTime dfechaIngreso, bool benviar)
        {
            this.smes = smes;
            this.sifolio = sifolio;
            this.sanio = sanio;
            this.scurp = scurp;
            this.dfechaIngreso = dfechaIngreso;
            this.benviar = benviar;
        }

        public PersonalIngresoDto(PersonalIngresoDto dto)
        {
            this.smes = dto.smes;
            this.sifolio = dto.sifolio;
            this.sanio = dto.sanio;
            this.scurp = dto.scurp;
            this.dfechaIngreso = dto.dfechaIngreso;
            this.benviar = dto.benviar;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set sMes
        /// </summary>
        public string sMes
        {
            get { return this.smes; }
            set { this.smes = value; }
        }

        /// <summary>
        /// Get and Set siFolio
        /// </summary>
        public Int16 siFolio
        {
            get { return this.sifolio; }
            set { this.sifolio = value; }
        }

        /// <summary>
        /// Get and Set sAnio
        /// </summary>
        public string sAnio
        {
            get { return this.sanio; }
            set { this.sanio = value; }
        }

        /// <summary>
        /// Get and Set sCurp
        /// </summary>
        public string sCurp
        {
            get { return this.scurp; }
            set { this.scurp = value; }
        }

        /// <summary>
        /// Get and Set dFechaIngreso
        /// </summary>
        public DateTime? dFechaIngreso
        {
            get { return this.dfechaIngreso; }
            set { this.dfechaIngreso = value; }
        }

        /// <summary>
        /// Get and Set bEnviar
        /// </summary>
        public bool? bEnviar
        {
            get { return this.benviar; }
            set { this.benviar = value; }
        }
        #endregion
        #region Metodos
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.sMes + "|";
            row = row + this.siFolio + "|";
            row = row + this.sAnio + "|";
            row = row + this.sCurp + "|";
            // ToShortDateString uses the current culture's short date pattern and drops the time
            // part. A null date yields an empty segment.
            row = row + (this.dFechaIngreso.HasValue ? this.dFechaIngreso.Value.ToShortDateString() : "") + "|";
            row = row + this.bEnviar + "|";
            return row;
        }

        /// <summary>
        /// Only the two nullable members are cleared. The strings and the folio keep their values.
        /// </summary>
        public override void StartNullDto()
        {
            this.dFechaIngreso = null;
            this.bEnviar = null;

        }
        #endregion Metodos
    }
}
