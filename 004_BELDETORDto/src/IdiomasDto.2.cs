/*
 * Holds a language key as a nullable 16-bit integer, plus a description string. It offers empty,
 * explicit-value and copy constructors. ToString appends both values, pipe-terminated, after the
 * base text. StartNullDto resets the pair to a key of 0 and a null description.
 */
using System;

namespace BELDETOR.Dto
{
    ///<summary>
    /// Dto que representa a la entiedad Idiomas.
    ///</summary>

    public class IdiomasDto : AbstractDto
    {
        private Nullable<System.Int16> sicveIdioma;
        private string sdescripcion;

        public IdiomasDto()
        {
            this.sicveIdioma = 0;
            this.sdescripcion = "";
        }

        /// <summary>
        /// Assigns through the property setters rather than the fields. The effect is the same
        /// because the setters only store the value.
        /// </summary>
        public IdiomasDto(Nullable<System.Int16> sicveIdioma, string sdescripcion)
        {
            this.siCveIdioma = sicveIdioma;
            this.sDescripcion = sdescripcion;
        }

        public IdiomasDto(IdiomasDto dto)
        {
            this.siCveIdioma = dto.sicveIdioma;
            this.sDescripcion = dto.sdescripcion;
        }

        #region Getters Y Setters

        public Nullable<System.Int16> siCveIdioma
        {
            get
            {
                return this.sicveIdioma;
            }
            set
            {
                this.sicveIdioma = value;
            }
        }

        public string sDescripcion
        {
            get
            {
                return this.sdescripcion;
            }
            set
            {
                this.sdescripcion = value;
            }
        }
        #endregion

        /// <summary>
        /// A null key prints as "" through Nullable ToString. For example, key 3 with description
        /// "x" gives the base text followed by "3|x|".
        /// </summary>
        public override string ToString()
        {
            string sDatos = "";
            sDatos = sDatos + base.ToString();
            sDatos = sDatos + this.siCveIdioma.ToString() + "|";
            sDatos = sDatos + this.sDescripcion + "|";
            return sDatos;
        }

        /// <summary>
        /// The key is reset to 0, not to null, so after this call ToString ends with "0||".
        /// </summary>
        public override void StartNullDto()
        {
            this.siCveIdioma = 0;
            this.sDescripcion = null;
        }
    }
}
