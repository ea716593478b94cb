/*
 * Lists the stock ingredients for one stock type key through
 * Pca_StockAlimentosDao.SEARCH_STOCK_INGREDIENTES_EXISTENTES, a different DAO query from
 * SEARCH_STOCK_INGREDIENTES, and returns them through GetResult.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaObtenerIngredientesStockExistentesCmd : AbstractCmd
    {
        private readonly int _cveCatTipoStock;
        private List<Pca_StockAlimentosDto> _listIngredienteExistenteStockDto;

        public PlacaObtenerIngredientesStockExistentesCmd(int cveCatTipoStock)
        {
            _cveCatTipoStock = cveCatTipoStock;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerIngredientesStockExistentesCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The stock type key is the whole argument string.
        /// </summary>
        protected override string GetArgumentString()
        {
            return _cveCatTipoStock.ToString();
        }

        /// <summary>
        /// True only for a non-empty list; an empty result still replaces the null field, so
        /// GetResult then returns an empty list rather than null.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_StockAlimentosDao stockAlimentosDao = new Pca_StockAlimentosDao(sqlConnection, sqlTransaction);
            _listIngredienteExistenteStockDto = stockAlimentosDao.SEARCH_STOCK_INGREDIENTES_EXISTENTES(_cveCatTipoStock);

            return _listIngredienteExistenteStockDto.Count > 0;
        }

        /// <summary>
        /// Meaningful only after PerformOperation.
        /// </summary>
        public List<Pca_StockAlimentosDto> GetResult()
        {
            return _listIngredienteExistenteStockDto;
        }
    }
}
