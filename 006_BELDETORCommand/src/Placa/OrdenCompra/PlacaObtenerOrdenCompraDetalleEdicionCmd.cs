/*
 * Fetches the detail rows of one purchase order, limited to one food group, using the two keys
 * given to the constructor, and keeps them for GetResult. Unlike several read commands here, it
 * treats an empty list as success and fails only when the DAO returns null.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaObtenerOrdenCompraDetalleEdicionCmd : AbstractCmd
    {
        private readonly int _iCveOrdenCompraParam;
        private readonly int _iCveCatGrupoAlimenticioParam;
        private List<Pca_OrdenCompra_DetalleDto> _listaOrdenCompraDetalle;

        public PlacaObtenerOrdenCompraDetalleEdicionCmd(int iCveOrdenCompra, int iCveCatGrupoAlimenticio)
        {
            _iCveOrdenCompraParam = iCveOrdenCompra;
            _iCveCatGrupoAlimenticioParam = iCveCatGrupoAlimenticio;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerOrdenCompraDetalleGrupoAlimenticioCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            // The keys are joined with a pipe, so order 7 and group 3 give "7|3".
            return _iCveOrdenCompraParam.ToString() + "|" + _iCveCatGrupoAlimenticioParam.ToString();
        }

        protected override bool PerformOperation()
        {
            Pca_OrdenCompra_DetalleDao ordenCompraDetalleDao = new Pca_OrdenCompra_DetalleDao(sqlConnection, sqlTransaction);
            _listaOrdenCompraDetalle = ordenCompraDetalleDao.SEARCH_ORDEN_COMPRA_DETALLE(_iCveOrdenCompraParam, _iCveCatGrupoAlimenticioParam);

            // Null gives false; any list, whether empty or not, gives true.
            return _listaOrdenCompraDetalle != null;
        }

        public List<Pca_OrdenCompra_DetalleDto> GetResult()
        {
            return _listaOrdenCompraDetalle;
        }
    }
}
