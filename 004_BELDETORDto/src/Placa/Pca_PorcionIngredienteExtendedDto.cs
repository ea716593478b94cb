/*
 * Adds an int key, icveCatPlatillo, to Pca_PorcionIngredienteDto. The copy constructor copies only
 * that key. ToString and StartNullDto defer entirely to the base, so the key is neither printed
 * nor reset.
 */
using System;



namespace BELDETOR.Dto.Placa
{
    public class Pca_PorcionIngredienteExtendedDto: Pca_PorcionIngredienteDto
    { 
        #region Attributes
        private int icveCatPlatillo = 0;
        #endregion
        #region Default constructor
        public Pca_PorcionIngredienteExtendedDto() { }
        public Pca_PorcionIngredienteExtendedDto(Pca_PorcionIngredienteExtendedDto dto)
        {
            
            this.icveCatPlatillo = dto.icveCatPlatillo;
        }
        #endregion
        #region Implementation of abstract methods
        #endregion
        #region Method re-implementation
        #endregion
        #region Class specific
        public Int32 iCveCatPlatillo
        {
            get { return icveCatPlatillo; }
            set { icveCatPlatillo = value; }
        }
        #endregion
        #region Methods override Object

        #region toString()
        public override String ToString()
        {
            string temp = "";
            temp += base.ToString();
            return temp;
        }
        #endregion
        #endregion
        #region Method to declare Object test null
        /// <summary>
        /// Only the base version runs; icveCatPlatillo is an int and cannot be null, so it keeps
        /// its value.
        /// </summary>
        public override void StartNullDto()
        {
            base.StartNullDto();
        }
        #endregion
    }
}
