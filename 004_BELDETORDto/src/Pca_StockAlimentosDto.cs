/*
 * Holds a stock entry linking a stock type and an ingredient, with a per-child portion as text and
 * a deleted flag. It carries optional references to both related records and a list of detail
 * rows. ToString writes the scalar fields only.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_StockAlimentosDto : AbstractDto
    {
        #region "Atributos Generados"

        public int iCveStockAlimentos { get; set; }
        public int iCveCatTipoStock { get; set; }
        public int iCveIngrediente { get; set; }
        /// <summary>
        /// Kept as a string, so any numeric portion is neither parsed nor validated here.
        /// </summary>
        public string cRacionNino { get; set; }
        public bool bEliminado { get; set; }


        /// <summary>
        /// These references are null on a new instance and separate from iCveCatTipoStock and
        /// iCveIngrediente.
        /// </summary>
        public Pca_CatTipoStock Pca_CatTipoStock { get; set; }

        public Pca_IngredienteDto Pca_IngredienteDto { get; set; }

        /// <summary>
        /// Null until assigned; code adding details must create the list first.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleDto> Lista_Pca_StockAlimentos_DetalleDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_StockAlimentosDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// For example, keys 4, 1 and 22, portion "30" and false give the base text then
        /// "4|1|22|30|False|".
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveStockAlimentos.ToString() + "|";
            resul += this.iCveCatTipoStock.ToString() + "|";
            resul += this.iCveIngrediente.ToString() + "|";
            resul += this.cRacionNino + "|";
            resul += this.bEliminado.ToString() + "|";
            return resul;
        }
    }
}
