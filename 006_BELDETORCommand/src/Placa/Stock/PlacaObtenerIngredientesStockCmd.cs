/*
 * Lists the ingredients held in stock for one stock type key, read through
 * Pca_StockAlimentosDao.SEARCH_STOCK_INGREDIENTES, and hands the list back through GetResult.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaObtenerIngredientesStockCmd : AbstractCmd
    {
        private readonly int _iCveTipoStock;
        private List<Pca_StockAlimentosDto> _listIngredienteStockDto;

        public PlacaObtenerIngredientesStockCmd(int iCveTipoStock)
        {
            _iCveTipoStock = iCveTipoStock;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerIngredientesStockCmd";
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
        /// The type key alone is the argument, e.g. 4 gives "4".
        /// </summary>
        protected override string GetArgumentString()
        {
            return _iCveTipoStock.ToString();
        }

        /// <summary>
        /// Reports success only when at least one ingredient comes back; an empty list yields false
        /// but remains available from GetResult.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_StockAlimentosDao stockAlimentosDao = new Pca_StockAlimentosDao(sqlConnection, sqlTransaction);
            _listIngredienteStockDto = stockAlimentosDao.SEARCH_STOCK_INGREDIENTES(_iCveTipoStock);

            return _listIngredienteStockDto.Count > 0;
        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<Pca_StockAlimentosDto> GetResult()
        {
            return _listIngredienteStockDto;
        }
    }
}
