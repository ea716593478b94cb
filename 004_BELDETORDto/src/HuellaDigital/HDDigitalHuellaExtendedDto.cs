/*
 * Extends HDDigitalHuellaDto with an Int16 action code and three descriptive strings. Copying
 * chains to the base copy constructor first, so the inherited fields are set before the four new
 * ones; the byte array is still shared. Both ToString and StartNullDto build on the base versions.
 */
using System;

namespace BELDETOR.Dto.HuellaDigital
{
    public class HDDigitalHuellaExtendedDto : HDDigitalHuellaDto
    {
        private Int16 iaccionRegistro = 0;
        private string sdescMano = "";
        private string sdescDedo = "";
        private string scurpDigitalH = "";

        #region Constructors
        public HDDigitalHuellaExtendedDto() { }

        /// <summary>
        /// base(dto) runs before this body, copying the inherited fields from the same source,
        /// including the shared byte array.
        /// </summary>
        public HDDigitalHuellaExtendedDto(HDDigitalHuellaExtendedDto dto) : base(dto)
        {
            this.iaccionRegistro = dto.iaccionRegistro;
            this.sdescMano = dto.sdescMano;
            this.sdescDedo = dto.sdescDedo;
            this.scurpDigitalH = dto.scurpDigitalH;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set iaccionRegistro
        /// </summary>
        public Int16 iAccionRegistro
        {
            get { return this.iaccionRegistro; }
            set { this.iaccionRegistro = value; }
        }

        /// <summary>
        /// Get and Set sDescMano
        /// </summary>
        public string sDescMano
        {
            get { return this.sdescMano; }
            set { this.sdescMano = value; }
        }

        /// <summary>
        /// Get and Set sDescDedo
        /// </summary>
        public string sDescDedo
        {
            get { return this.sdescDedo; }
            set { this.sdescDedo = value; }
        }

        /// <summary>
        /// Get and Set sCURPDigitalH
        /// </summary>
        public string sCURPDigitalH
        {
            get { return this.scurpDigitalH; }
            set { this.scurpDigitalH = value; }
        }
        #endregion
        #region Metodos
        /// <summary>
        /// The output is the full base row followed by sDescMano, sDescDedo and sCURPDigitalH.
        /// iAccionRegistro is not written.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.sDescMano + "|";
            row = row + this.sDescDedo + "|";
            row = row + this.sCURPDigitalH + "|";
            return row;
        }

        /// <summary>
        /// Clears the three local strings first, then calls the base to clear its reference fields.
        /// iAccionRegistro keeps its value.
        /// </summary>
        public override void StartNullDto()
        {
            this.sDescMano = null;
            this.sDescDedo = null;
            this.sCURPDigitalH = null;
            base.StartNullDto();

        }
        #endregion Metodos
    }
}
