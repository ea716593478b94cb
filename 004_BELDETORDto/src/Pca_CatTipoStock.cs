/*
 * Holds a stock-type catalog row: key, description and deleted flag, plus a list of stock entries
 * of that type. ToString writes the three scalar values.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatTipoStock : AbstractDto
    {

        #region Campos



        public int iCveCatTipoStock { get; set; }
        public string cDescripcion { get; set; }
        public bool bEliminado { get; set; }



        /// <summary>
        /// Null until assigned; the empty constructor creates no list.
        /// </summary>
        public List<Pca_StockAlimentosDto> Lista_Pca_StockAlimentosDto { get; set; }

        #endregion Campos

        #region Constructores
        public Pca_CatTipoStock()
        {

        }

        #endregion Constructores

        /// <summary>
        /// For example, key 1, "Seco" and false give the base text followed by "1|Seco|False|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveCatTipoStock.ToString() + "|";
            resul += this.cDescripcion + "|";
            resul += this.bEliminado.ToString() + "|";
            return resul;
        }

    }
}
