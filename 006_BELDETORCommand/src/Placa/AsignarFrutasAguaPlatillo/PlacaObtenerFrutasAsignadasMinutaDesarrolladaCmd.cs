/*
 * Loads the fruit control rows stored for one developed minuta key and keeps them for GetResult.
 * The operation succeeds only when at least one row comes back.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.AsignarFrutasAguaPlatillo
{
    public class PlacaObtenerFrutasAsignadasMinutaDesarrolladaCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        /// <summary>
        /// Stays null until PerformOperation runs, so calling GetResult before execution returns
        /// null.
        /// </summary>
        List<Pca_ControlFrutasMinutaDesarrolladaDto> _listaControlFrutasMinutaDesarrollada;

        public PlacaObtenerFrutasAsignadasMinutaDesarrolladaCmd(int iCveMinutaDesarrollada)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;

            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerMinutasRdsConFrutasByClaveMinutaCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => Convert.ToString(_iCveMinutaDesarrollada);

        protected override bool PerformOperation()
        {
            var pca_ControlFrutasMinutaDesarrolladaDao = new Pca_ControlFrutasMinutaDesarrolladaDao(sqlConnection, sqlTransaction);
            _listaControlFrutasMinutaDesarrollada = pca_ControlFrutasMinutaDesarrolladaDao.SEARCH_CONTROL_FRUTAS_MINUTA_DESARROLLADA(_iCveMinutaDesarrollada);

            // An empty search result makes the command report failure even though the query ran,
            // and the empty list stays available through GetResult.
            var blnRetorno = _listaControlFrutasMinutaDesarrollada.Count > 0 ? true : false;

            return blnRetorno;
        }

        /// <summary>
        /// Returns the same list instance that PerformOperation filled.
        /// </summary>
        public List<Pca_ControlFrutasMinutaDesarrolladaDto> GetResult() => _listaControlFrutasMinutaDesarrollada;
    }
}
