/*
 * Saves edits to a batch of purchase order detail rows by sending each one, in list order, to the
 * DAO update, inside a command that declares itself transactional.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaActualizarOrdenCompraDetalleCmd : AbstractCmd
    {
        private readonly List<Pca_OrdenCompra_DetalleDto> _ordenCompraDetalles;

        public PlacaActualizarOrdenCompraDetalleCmd(List<Pca_OrdenCompra_DetalleDto> ordenCompraDetalles)
        {
            _ordenCompraDetalles = ordenCompraDetalles;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaActualizarOrdenCompraDetalleCmd";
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
            return _ordenCompraDetalles.ToString();
        }

        protected override bool PerformOperation()
        {
            var ordenCompraDetalleDao = new Pca_OrdenCompra_DetalleDao(sqlConnection, sqlTransaction);
            // Each detail gets its own UPDATE call. An empty list makes no calls and still returns
            // true, and an exception on any row stops the loop before the rows after it are sent.
            foreach (var detalle in _ordenCompraDetalles)
            {
                ordenCompraDetalleDao.UPDATE_ORDEN_COMPRA_DETALLE(detalle);
            }

            return true;
        }
    }
}
