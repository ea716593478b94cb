/*
 * Fetches the stock-alarm report rows from
 * Pca_StockAlimentos_DetalleDao.SEARCH_STOCK_ALIMENTOS_REP_ALARMA, with no parameters, and exposes
 * them through GetResult once PerformOperation has run.
 */
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaObtenerAlarmaStockReporteCmd : AbstractCmd
    {
        private List<Pca_StockAlimentos_DetalleExtendedDto> _listStock;
        
        public PlacaObtenerAlarmaStockReporteCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerAlarmaStockReporteCmd";
        }

        /// <summary>
        /// The command takes no inputs, so the argument string is empty.
        /// </summary>
        protected override string GetArgumentString()
        {
            return "";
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
        /// An empty report gives false, yet the empty list is still kept for GetResult, which
        /// returns null only before PerformOperation.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_StockAlimentos_DetalleDao stockDetalleDao = new Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction);
            _listStock = stockDetalleDao.SEARCH_STOCK_ALIMENTOS_REP_ALARMA();

            return _listStock.Count > 0;
        }

        public List<Pca_StockAlimentos_DetalleExtendedDto> GetResult()
        {
            return _listStock;
        }
    }
}
