/*
 * Lists developed minutas for a report through one DAO read, filtered by a query type, an
 * iCveConcentradoRaciones key and an application date range, all given to the constructor. Unlike
 * the two detail commands in this folder, the key and both dates are required values rather than
 * nullable ones. The list is kept for GetResult, and an empty result makes PerformOperation return
 * false.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ReporteMinutaDesarrollada
{
    public class PlacaObtenerMinutasDesarrolladasCmd : AbstractCmd
    {
        private readonly int _tipoConsulta;
        private readonly int _iCveConcentradoRaciones;
        private readonly DateTime _fechaAplicacionInicial;
        private readonly DateTime _fechaAplicacionFinal;
        private List<Pca_MinutaDesarrolladaExtendedDto> _listaMinutasDesarrolladas;

        public PlacaObtenerMinutasDesarrolladasCmd(int tipoConsulta, int iCveConcentradoRaciones, DateTime fechaAplicacionInicial, DateTime fechaAplicacionFinal)
        {
            _tipoConsulta = tipoConsulta;
            _iCveConcentradoRaciones = iCveConcentradoRaciones;
            _fechaAplicacionInicial = fechaAplicacionInicial;
            _fechaAplicacionFinal = fechaAplicacionFinal;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerMinutasDesarrolladasCmd";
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
            // Fields are joined with single spaces in constructor order, so type 1 and key 20 give
            // "1 20 ", followed by each date in the current culture's format.
            return Convert.ToString(_tipoConsulta) + " " + Convert.ToString(_iCveConcentradoRaciones) + " " + Convert.ToString(_fechaAplicacionInicial) + " " + Convert.ToString(_fechaAplicacionFinal);
        }

        protected override bool PerformOperation()
        {
            var mdDao = new Pca_MinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            _listaMinutasDesarrolladas = mdDao.READ_MINUTAS_DESARROLLADAS(_tipoConsulta, _iCveConcentradoRaciones, _fechaAplicacionInicial, _fechaAplicacionFinal);

            return _listaMinutasDesarrolladas.Count > 0;
        }

        public List<Pca_MinutaDesarrolladaExtendedDto> GetResult()
        {
            return _listaMinutasDesarrolladas;
        }
    }
}
