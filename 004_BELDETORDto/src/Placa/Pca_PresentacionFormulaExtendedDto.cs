/*
 * Adds a dish description string to Pca_PresentacionFormulaDto. The copy constructor copies only
 * that string, without chaining to a base copy constructor. ToString appends it plus '|' after the
 * base text, and StartNullDto nulls it before calling the base.
 */
using System;



namespace BELDETOR.Dto.Placa
{
    public class Pca_PresentacionFormulaExtendedDto: Pca_PresentacionFormulaDto
    { 
        #region Attributes
        private string sdescPlatillo = "";
        #endregion
        #region Default constructor
        public Pca_PresentacionFormulaExtendedDto() { }
        public Pca_PresentacionFormulaExtendedDto(Pca_PresentacionFormulaExtendedDto dto)
        {
            this.sdescPlatillo = dto.sdescPlatillo;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public String sDescPlatillo
        {
            get { return sdescPlatillo; }
            set { sdescPlatillo = value; }
        }
        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// A null description, as after StartNullDto, leaves only the trailing '|'.
        /// </summary>
        public override String ToString()
        {
            string temp = "";
            temp += base.ToString();
            temp += this.sDescPlatillo + "|";
            return temp;
        }
        #endregion
        #endregion
        #region Method to declare Object test null
        public override void StartNullDto()
        {
            this.sDescPlatillo =null;
            base.StartNullDto();
        }
        #endregion
    }
}
