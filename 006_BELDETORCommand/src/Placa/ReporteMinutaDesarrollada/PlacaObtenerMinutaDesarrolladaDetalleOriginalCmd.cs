/*
 * Reads the original detail rows of developed minutas for a report and keeps them for GetResult,
 * filtered by a query type, an optional application date and an optional iCveConcentradoRaciones
 * key. PlacaObtenerMinutaDesarrolladaDetalleSustituidaCmd takes the same arguments but calls the
 * substituted-detail read instead.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ReporteMinutaDesarrollada
{
    public class PlacaObtenerMinutaDesarrolladaDetalleOriginalCmd : AbstractCmd
    {
        private readonly int _tipoConsulta;
        private readonly DateTime? _fechaAplicacion;
        private readonly int? _iCveConcentradoRaciones;
        private List<Pca_MinutaDesarrollada_DetalleExtendedDto> _listaMinutaDesarrolladaDetalle;

        public PlacaObtenerMinutaDesarrolladaDetalleOriginalCmd(int tipoConsulta, DateTime? fechaAplicacion, int? iCveConcentradoRaciones)
        {
            _tipoConsulta = tipoConsulta;
            _fechaAplicacion = fechaAplicacion;
            _iCveConcentradoRaciones = iCveConcentradoRaciones;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerMinutaDesarrolladaDetalleByFechaAplicacionCmd";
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
            // Only the date goes into the argument string; a null date gives an empty string,
            // because the nullable is boxed and Convert.ToString returns String.Empty for a null
            // object.
            return Convert.ToString(_fechaAplicacion);
        }

        protected override bool PerformOperation()
        {
            var mdDao = new Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction);
            _listaMinutaDesarrolladaDetalle = mdDao.READ_MINUTA_DESARROLLADA_DETALLE_REPORTE_ORIGINAL(_tipoConsulta, _fechaAplicacion, _iCveConcentradoRaciones);

            // At least one row is needed for success; no rows gives false.
            return _listaMinutaDesarrolladaDetalle.Count > 0;
        }

        public List<Pca_MinutaDesarrollada_DetalleExtendedDto> GetResult()
        {
            return _listaMinutaDesarrolladaDetalle;
        }
    }
}
