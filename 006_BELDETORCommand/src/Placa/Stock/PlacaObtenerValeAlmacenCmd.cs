/*
 * Loads the SEARCH_VALE_STOCK rows for one stock movement key and the bAcumulado flag through
 * Pca_MovimientosStockDao, and when any row is found also loads category 10 staff through
 * PersonalDao.SEARCH_PERSONAL_BY_CAT. Both lists are read through separate getters after
 * PerformOperation.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaObtenerValeAlmacenCmd : AbstractCmd
    {
        private readonly int _iCveMovimientoStock;
        /// <summary>
        /// Passed straight to SEARCH_VALE_STOCK, which decides how it changes the rows returned.
        /// </summary>
        private readonly bool _bAcumulado;

        private List<tbl_Pca_MovimientosStockExtendedDto> _listValeAlmacen;
        private List<PersonalExtendedDto> _listPersonal;

        public PlacaObtenerValeAlmacenCmd(int iCveMovimientoStock, bool bAcumulado)
        {
            _iCveMovimientoStock = iCveMovimientoStock;
            _bAcumulado = bAcumulado;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerValeAlmacenCmd";
        }

        /// <summary>
        /// E.g. key 17 with the flag set gives "17|True".
        /// </summary>
        protected override string GetArgumentString()
        {
            return _iCveMovimientoStock.ToString() + "|" + _bAcumulado.ToString();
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
            Pca_MovimientosStockDao movStockDao = new Pca_MovimientosStockDao(sqlConnection, sqlTransaction);
            _listValeAlmacen = movStockDao.SEARCH_VALE_STOCK(_iCveMovimientoStock, _bAcumulado);

            // Staff are fetched only when the vale query returned rows, so an empty result leaves
            // _listPersonal null.
            if (_listValeAlmacen.Count > 0)
            {
                PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
                _listPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(10);
            }

            return _listValeAlmacen.Count > 0;
        }

        public List<tbl_Pca_MovimientosStockExtendedDto> GetResultValeAlmacen()
        {
            return _listValeAlmacen;
        }

        /// <summary>
        /// Null unless PerformOperation ran and found rows.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonalNutricion()
        {
            return _listPersonal;
        }
    }
}
