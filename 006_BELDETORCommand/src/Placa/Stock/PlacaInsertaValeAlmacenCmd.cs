/*
 * Records a stock movement for one stock item with a quantity and a justification through
 * Pca_MovimientosStockDao.CREATE_MOVIMIENTO_STOCK, and keeps the key the DAO returns so callers
 * can read it through GetResult.
 */
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.Stock
{
    public class PlacaInsertaValeAlmacenCmd : AbstractCmd
    {
        private readonly int _iCveStockAlimentos;
        private readonly decimal _dCantidad;
        private readonly string _cJustificacion;
        /// <summary>
        /// Holds the movement key returned by the DAO; stays 0 until PerformOperation runs.
        /// </summary>
        private int _iCveMovimientoStock;

        public PlacaInsertaValeAlmacenCmd(int iCveStockAlimentos, decimal dCantidad, string cJustificacion)
        {
            _iCveStockAlimentos = iCveStockAlimentos;
            _dCantidad = dCantidad;
            _cJustificacion = cJustificacion;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaInsertaValeAlmacenCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Builds a pipe-separated string with a trailing pipe, e.g. 5, 2.5 and "ajuste" give
        /// "5|2.5|ajuste|"; the decimal follows the current culture, and a null justification
        /// throws here.
        /// </summary>
        protected override string GetArgumentString()
        {
            return _iCveStockAlimentos.ToString() + "|" + _dCantidad.ToString() + "|" + _cJustificacion.ToString() + "|";
        }

        protected override bool PerformOperation()
        {
            Pca_MovimientosStockDao movStockDao = new Pca_MovimientosStockDao(sqlConnection, sqlTransaction);
            _iCveMovimientoStock = movStockDao.CREATE_MOVIMIENTO_STOCK(_iCveStockAlimentos, _dCantidad, _cJustificacion);

            // Only a positive key counts as success; 0 or a negative value yields false.
            return _iCveMovimientoStock > 0;
        }

        public int GetResult()
        {
            return _iCveMovimientoStock;
        }
    }
}
