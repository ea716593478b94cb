/*
 * Reads the substituted detail rows of developed minutas for a report and keeps them for
 * GetResult. It uses the same query type, optional application date and optional
 * iCveConcentradoRaciones filter as PlacaObtenerMinutaDesarrolladaDetalleOriginalCmd. The two
 * commands differ only in which DAO read they call and in the name they report.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ReporteMinutaDesarrollada
{
    public class PlacaObtenerMinutaDesarrolladaDetalleSustituidaCmd : AbstractCmd
    {
        private readonly int _tipoConsulta;
        private readonly DateTime? _fechaAplicacion;
        /// <summary>
        /// Both the date and this key are nullable and are forwarded to the DAO unchanged, so a
        /// null here leaves the filtering choice to the DAO.
        /// </summary>
        private readonly int? _iCveConcentradoRaciones;
        private List<Pca_MinutaDesarrollada_DetalleExtendedDto> _listaMinutaDesarrolladaDetalle;

        public PlacaObtenerMinutaDesarrolladaDetalleSustituidaCmd(int tipoConsulta, DateTime? fechaAplicacion, int? iCveConcentradoRaciones)
        {
            _tipoConsulta = tipoConsulta;
            _fechaAplicacion = fechaAplicacion;
            _iCveConcentradoRaciones = iCveConcentradoRaciones;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerMinutaDesarrolladaDetalleSustituidaCmd";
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
            return Convert.ToString(_fechaAplicacion);
        }

        protected override bool PerformOperation()
        {
            var mdDao = new Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction);
            _listaMinutaDesarrolladaDetalle = mdDao.READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_SUSTITUIDA(_tipoConsulta, _fechaAplicacion, _iCveConcentradoRaciones);

            // Success requires at least one row; the DAO is relied on to return a list rather than
            // null.
            return _listaMinutaDesarrolladaDetalle.Count > 0;
        }

        public List<Pca_MinutaDesarrollada_DetalleExtendedDto> GetResult()
        {
            return _listaMinutaDesarrolladaDetalle;
        }
    }
}
