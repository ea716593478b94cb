/*
 * Adds an int iEstadoSustitucion, starting at 0, to Pca_MinutaDesarrolladaDto.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    public class Pca_MinutaDesarrolladaExtendedDto : Pca_MinutaDesarrolladaDto
    {

        #region Attributes
        #endregion

        #region Default constructor
        public Pca_MinutaDesarrolladaExtendedDto() { }       
        #endregion

        #region Implementation of abstract methods
        #endregion

        #region Method re-implementation
        #endregion

        #region Class specific
        public int iEstadoSustitucion { get; set; }
        #endregion

        #region Methods overrides Object

        #region toString()
        /// <summary>
        /// Returns exactly the base text; iEstadoSustitucion is not included, so two instances that
        /// differ only in that value print the same.
        /// </summary>
        public override String ToString()
        {

            string temp = "";
            temp += base.ToString();
            return temp;
        }
        #endregion

        #endregion

        #region Method to declare Object test null
        #endregion
    }
}
