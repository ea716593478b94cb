/*
 * For one developed minuta key, reads menu dish rows through
 * READ_DISPONIBILIDAD_FRUTAS_MINUTA_DESARROLLADA and holds them for GetResult. Success is reported
 * only when that list is non-empty.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.AsignarFrutasAguaPlatillo
{
    public class PlacaObtenerMenusPlatillosDesarrolladosConFrutasMinutaDesarrolladaCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        /// <summary>
        /// Null until PerformOperation assigns the DAO's list.
        /// </summary>
        List<Pca_MenuPlatilloDesarrolladoDto> _menusPlatillosDesarrollados;

        public PlacaObtenerMenusPlatillosDesarrolladosConFrutasMinutaDesarrolladaCmd(int iCveMinutaDesarrollada)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;

            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerMenusPlatillosDesarrolladosConFrutasMinutaDesarrolladaCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => Convert.ToString(_iCveMinutaDesarrollada);

        protected override bool PerformOperation()
        {
            Pca_MenuPlatilloDesarrolladoDao pca_MenuPlatilloDesarrolladoDao = new Pca_MenuPlatilloDesarrolladoDao(sqlConnection, sqlTransaction);
            _menusPlatillosDesarrollados = pca_MenuPlatilloDesarrolladoDao.READ_DISPONIBILIDAD_FRUTAS_MINUTA_DESARROLLADA(_iCveMinutaDesarrollada);

            // A minuta with no rows yields false, while the empty list stays readable through
            // GetResult.
            return _menusPlatillosDesarrollados.Count > 0 ? true : false;
        }

        public List<Pca_MenuPlatilloDesarrolladoDto> GetResult() => _menusPlatillosDesarrollados;
    }
}
