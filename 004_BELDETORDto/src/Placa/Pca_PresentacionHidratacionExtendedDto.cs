/*
 * Adds a description and two decimal amounts, nCantidad and nCantidadTotal, to
 * Pca_PresentacionHidratacionDto. The copy constructor copies these three fields without chaining
 * to a base copy constructor. ToString appends all three after the base text. StartNullDto nulls
 * only the description, since the decimals cannot be null.
 */
using System;



namespace BELDETOR.Dto.Placa
{
    public class Pca_PresentacionHidratacionExtendedDto: Pca_PresentacionHidratacionDto
    {
        #region Attributes
        private string sdescPlatillo = "";
        private decimal ncantidad = 0.0m;
        private decimal ncantidadTotal = 0.0m;
        #endregion
        #region Default constructor
        public Pca_PresentacionHidratacionExtendedDto() { }
        public Pca_PresentacionHidratacionExtendedDto(Pca_PresentacionHidratacionExtendedDto dto)
        {
            this.sdescPlatillo = dto.sdescPlatillo;
            this.ncantidad = dto.ncantidad;
            this.ncantidadTotal = dto.ncantidadTotal;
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
        public decimal nCantidad
        {
            get { return ncantidad; }
            set { ncantidad = value; }
        }
        public decimal nCantidadTotal
        {
            get { return ncantidadTotal; }
            set { ncantidadTotal = value; }
        }
        #endregion
        #region Methods override Object

        #region toString()
        /// <summary>
        /// Example: description "x" with amounts 2.5m and 10m adds "x|2.5|10|". decimal.ToString
        /// follows the current culture, so the decimal separator may differ.
        /// </summary>
        public override String ToString()
        {
            string temp = "";
            temp += base.ToString();
            temp += this.sDescPlatillo + "|";
            temp += this.nCantidad.ToString() + "|";
            temp += this.nCantidadTotal.ToString() + "|";
            return temp;
        }
        #endregion
        #endregion
        #region Method to declare Object test null
        /// <summary>
        /// nCantidad and nCantidadTotal keep their values after this call, so ToString still prints
        /// them.
        /// </summary>
        public override void StartNullDto()
        {
            this.sDescPlatillo = null;
            base.StartNullDto();
        }
        #endregion
    }
}
