/*
 * Registers a stock update for one ingredient by passing the item key, presentation size,
 * presentation unit and quantity to Pca_MovimientosStockDao.UPDATE_MOVIMIENTO_STOCK, and keeps the
 * integer it returns for GetResult.
 */
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaModificaStockIngredienteCmd : AbstractCmd
    {
        private readonly int _iCveStockAlimento;
        private readonly decimal _dPresentacion;
        private readonly string _cUnidadPresentacion;
        private readonly decimal _dCantidadAIngresar;

        /// <summary>
        /// Integer returned by the DAO; 0 until PerformOperation runs.
        /// </summary>
        private int _iCveMovimientoStock;

        public PlacaModificaStockIngredienteCmd(int iCveStockAlimento, decimal dPresentacion, string cUnidadPresentacion, decimal dCantidadAIngresar)
        {
            _iCveStockAlimento = iCveStockAlimento;
            _dPresentacion = dPresentacion;
            _cUnidadPresentacion = cUnidadPresentacion;
            _dCantidadAIngresar = dCantidadAIngresar;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaModificaStockIngredienteCmd";
        }

        /// <summary>
        /// Joins the four inputs with pipes and no trailing pipe, e.g. 3, 1.5, "kg" and 10 give
        /// "3|1.5|kg|10"; decimals follow the current culture, and a null unit throws.
        /// </summary>
        protected override string GetArgumentString()
        {
            return _iCveStockAlimento.ToString() + "|" + _dPresentacion.ToString() + "|" + _cUnidadPresentacion.ToString() + "|" + _dCantidadAIngresar.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            Pca_MovimientosStockDao movStockDao = new Pca_MovimientosStockDao(sqlConnection, sqlTransaction);
            _iCveMovimientoStock = movStockDao.UPDATE_MOVIMIENTO_STOCK(_iCveStockAlimento, _dPresentacion, _cUnidadPresentacion, _dCantidadAIngresar);

            // Any nonzero value counts as success, a negative one included, whereas
            // PlacaInsertaValeAlmacenCmd accepts only positive keys.
            return _iCveMovimientoStock != 0;
        }

        public int GetResult()
        {
            return _iCveMovimientoStock;
        }
    }
}
