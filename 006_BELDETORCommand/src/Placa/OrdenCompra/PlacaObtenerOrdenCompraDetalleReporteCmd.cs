/*
 * Gathers the data for a purchase order report: the extended detail rows of one order and the list
 * of personnel in a fixed category. Both reads use the inherited connection and transaction in one
 * PerformOperation, and each list has its own getter. The command returns true whenever neither
 * call throws, so an empty report still counts as success.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaObtenerOrdenCompraDetalleReporteCmd : AbstractCmd
    {
        private readonly int _iCveOrdenCompra;
        private List<Pca_OrdenCompra_DetalleExtendedDto> _listaOrdenCompraDetalles;
        private List<PersonalExtendedDto> _listaPersonal;
        

        public PlacaObtenerOrdenCompraDetalleReporteCmd(int iCveOrdenCompra)
        {
            _iCveOrdenCompra = iCveOrdenCompra;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerReporteOrdenCompraCmd";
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
            return Convert.ToString(_iCveOrdenCompra);
        }

        protected override bool PerformOperation()
        {
            var ordenCompraDetalleDao = new Pca_OrdenCompra_DetalleDao(sqlConnection, sqlTransaction);
            var personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            _listaOrdenCompraDetalles = ordenCompraDetalleDao.SEARCH_ORDEN_COMPRA_DETALLE_REPORTE(_iCveOrdenCompra);
            // The category is the literal 10 rather than a constructor argument, unlike
            // PlacaObtenerInformacionReporteConcentradoCmd, which takes it as a parameter.
            _listaPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(10);
            return true;
        }

        public List<Pca_OrdenCompra_DetalleExtendedDto> GetResultOrdenCompraDetalles()
        {
            return _listaOrdenCompraDetalles;
        }

        public List<PersonalExtendedDto> GetResultPersonalNutricion()
        {
            return _listaPersonal;
        }
    }
}
