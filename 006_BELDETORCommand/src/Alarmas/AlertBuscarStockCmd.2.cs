/*
 * Loads the stock alarm rows from Pca_StockAlimentos_DetalleDao.SEARCH_ALARMA_STOCK_ALIMENTOS
 * without any input. It keeps them for GetResult and reports success when at least one row is
 * found.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

#endregion

namespace BELDETOR.Command.Alarmas
{
    #region seguimiento2

    /// <summary>
    /// Busca las alarmas del stock de alimentos
    /// </summary>
    public class AlertBuscarStockCmd : AbstractCmd
    {
        #region Constructor

        public AlertBuscarStockCmd()
        {
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos heredados

        protected override String GetName()
        {
            return "AlertBuscarStockCmd";
        }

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

        protected override Boolean PerformOperation()
        {
            var stock = new Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction);

            _listStock = stock.SEARCH_ALARMA_STOCK_ALIMENTOS();
            // An empty list gives false but is still returned by GetResult.
            var res = _listStock.Count > 0;
            return res;
        }

        #endregion

        #region utilerias

        public List<Pca_StockAlimentos_DetalleExtendedDto> GetResult()
        {
            return _listStock;
        }

        #endregion

        #region propiedades privadas

        /// <summary>
        /// Assigned only in PerformOperation, so GetResult returns null before the command runs.
        /// </summary>
        private List<Pca_StockAlimentos_DetalleExtendedDto> _listStock;

        #endregion
    }

    #endregion
}
