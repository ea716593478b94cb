/*
 * Pairs a description string with an Int16 key, defaulting to an empty string and 0. It offers
 * empty, two-argument and copy constructors. ToString appends the description and then the key,
 * each with a trailing pipe, to base.ToString().
 */
using System;

namespace BELDETOR.Dto
{
    public class EntidadFederativaDto : AbstractDto
    {
        private string sdescripcion = "";
        private Int16 sicveEntidadFederativa = 0;

        #region Constructors
        public EntidadFederativaDto() { }

        /// <summary>
        /// The description comes first, then the key, which is also the order ToString writes them.
        /// </summary>
        public EntidadFederativaDto(string sdescripcion, Int16 sicveEntidadFederativa)
        {
            this.sdescripcion = sdescripcion;
            this.sicveEntidadFederativa = sicveEntidadFederativa;
        }

        public EntidadFederativaDto(EntidadFederativaDto dto)
        {
            this.sdescripcion = dto.sdescripcion;
            this.sicveEntidadFederativa = dto.sicveEntidadFederativa;
        }
        #endregion Constructors

        #region Getter y Setter
        /// <summary>
        /// Get and Set sDescripcion
        /// </summary>
        public string sDescripcion
        {
            get { return this.sdescripcion; }
            set { this.sdescripcion = value; }
        }

        /// <summary>
        /// Get and Set siCveEntidadFederativa
        /// </summary>
        public Int16 siCveEntidadFederativa
        {
            get { return this.sicveEntidadFederativa; }
            set { this.sicveEntidadFederativa = value; }
        }
        #endregion
        #region Metodos
        /// <summary>
        /// Example: ("X", 9) yields the base text followed by X|9|. A null description leaves |9|.
        /// </summary>
        public override string ToString()
        {
            string row = "";
            row += base.ToString();
            row = row + this.sDescripcion + "|";
            row = row + this.siCveEntidadFederativa + "|";
            return row;
        }
        #endregion Metodos
    }
}
