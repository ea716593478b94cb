/*
 * Searches purchase orders by a supply period bounded by the two dates given to the constructor,
 * through a single DAO call, and keeps the result for GetResult.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaObtenerOrdenesCompraPeriodoSurtidoCmd : AbstractCmd
    {
        /// <summary>
        /// Both bounds are passed to the DAO as given; nothing here checks that the start comes
        /// before the end.
        /// </summary>
        private readonly DateTime _fechaSurtidoInicial;
        private readonly DateTime _fechaSurtidoFinal;
        private List<Pca_OrdenCompraDto> _listaOrdenesCompra;

        public PlacaObtenerOrdenesCompraPeriodoSurtidoCmd(DateTime fechaSurtidoInicial, DateTime fechaSurtidoFinal)
        {
            _fechaSurtidoInicial = fechaSurtidoInicial;
            _fechaSurtidoFinal = fechaSurtidoFinal;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerOrdenesCompraPeriodoSurtidoCmd";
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
            return null;
        }

        protected override bool PerformOperation()
        {
            var ordenCompraDao = new Pca_OrdenCompraDao(sqlConnection, sqlTransaction);
            _listaOrdenesCompra = ordenCompraDao.SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO(_fechaSurtidoInicial, _fechaSurtidoFinal);
            // Success means at least one order was found; the DAO is relied on to return a list,
            // possibly empty, rather than null.
            return _listaOrdenesCompra.Count > 0;
        }

        public List<Pca_OrdenCompraDto> GetResult()
        {
            return _listaOrdenesCompra;
        }
    }
}
