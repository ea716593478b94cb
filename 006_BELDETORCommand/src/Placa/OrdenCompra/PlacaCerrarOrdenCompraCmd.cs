/*
 * Closes one purchase order, identified by the key given to the constructor, through a single DAO
 * update in a command that declares itself transactional.
 */
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaCerrarOrdenCompraCmd : AbstractCmd
    {
        private readonly int _iCveOrdenCompra;
        
        public PlacaCerrarOrdenCompraCmd(int iCveOrdenCompra)
        {
            _iCveOrdenCompra = iCveOrdenCompra;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaCerrarOrdenCompraCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return null;
        }

        protected override bool PerformOperation()
        {
            var ordenCompraDao = new Pca_OrdenCompraDao(sqlConnection, sqlTransaction);
            // The outcome of the update is not checked; true is returned whenever the call does
            // not throw.
            ordenCompraDao.UPDATE_CERRAR_ORDEN_COMPRA(_iCveOrdenCompra);
            return true;
        }
    }
}
