/*
 * Reads the stock detail for a single stock item key through
 * Pca_StockAlimentos_DetalleDao.SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO and exposes that one dto
 * through GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaObtenerStockPorIngredienteCmd : AbstractCmd
    {
        private readonly int _iCveStockAlimento;
        private Pca_StockAlimentos_DetalleExtendedDto _dtoResult;

        public PlacaObtenerStockPorIngredienteCmd(int iCveStockAlimento)
        {
            _iCveStockAlimento = iCveStockAlimento;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerStockPorIngredienteCmd";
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
        /// The item key alone, e.g. 42 gives "42".
        /// </summary>
        protected override string GetArgumentString()
        {
            return _iCveStockAlimento.ToString();
        }

        /// <summary>
        /// Unlike the list commands, success depends on a non-null dto rather than a count: when
        /// the DAO returns null, this yields false and GetResult returns null.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_StockAlimentos_DetalleDao stockDetalleDao = new Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction);
            _dtoResult = stockDetalleDao.SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO(_iCveStockAlimento);

            return _dtoResult != null;
        }

        public Pca_StockAlimentos_DetalleExtendedDto GetResult()
        {
            return _dtoResult;
        }
    }
}
