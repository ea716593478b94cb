/*
 * Builds a stock report from three boolean filters passed to
 * Pca_StockAlimentos_DetalleDao.SEARCH_STOCK_ALIMENTOS_REPORTE and, when rows come back, also
 * loads staff of category 10 through PersonalDao.SEARCH_PERSONAL_BY_CAT. Both lists are read on
 * the same connection and transaction and are exposed by separate getters after PerformOperation.
 */
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Placa;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaObtenerReporteStockCmd : AbstractCmd
    {
        /// <summary>
        /// The three flags are forwarded in this order to the report query, which decides what each
        /// one selects.
        /// </summary>
        private readonly bool _bStock1;
        private readonly bool _bStock2;
        private readonly bool _bStock3;

        private List<Pca_StockAlimentos_DetalleExtendedDto> _listRepStock;
        private List<PersonalExtendedDto> _listPersonal;

        public PlacaObtenerReporteStockCmd(bool bStock1, bool bStock2, bool bStock3)
        {
            _bStock1 = bStock1;
            _bStock2 = bStock2;
            _bStock3 = bStock3;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerReporteStockCmd";
        }

        /// <summary>
        /// Bool.ToString yields "True" or "False", so true, false, true gives "True|False|True".
        /// </summary>
        protected override string GetArgumentString()
        {
            return _bStock1.ToString() + "|" + _bStock2.ToString() + "|" + _bStock3.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            Pca_StockAlimentos_DetalleDao stockDetalleDao = new Pca_StockAlimentos_DetalleDao(sqlConnection, sqlTransaction);
            _listRepStock = stockDetalleDao.SEARCH_STOCK_ALIMENTOS_REPORTE(_bStock1, _bStock2, _bStock3);

            // The staff lookup runs only for a non-empty report, so no second query is made when
            // there is nothing to show.
            if (_listRepStock.Count > 0)
            {
                PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
                _listPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(10);
            }

            return _listRepStock.Count > 0;
        }

        public List<Pca_StockAlimentos_DetalleExtendedDto> GetResultStockAlimentosDetalle()
        {
            return _listRepStock;
        }

        /// <summary>
        /// Stays null when the report was empty or PerformOperation has not run.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonalNutricion()
        {
            return _listPersonal;
        }
    }
}
