/*
 * Lists the Pca_CatPlatilloDto entries for one iCveMinutaDesarrollada and iCveHorarioAlimentacion
 * through Pca_CatPlatilloDao.READ_PLATILLOS_SUSTITUCION_INGREDIENTES, keeping them for GetResult.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.SustituirIngredientes
{
    public class PlacaObtenerPlatillosSustIngrCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        private readonly int _iCveHorarioAlimentacion;

        /// <summary>
        /// Null until PerformOperation runs.
        /// </summary>
        private List<Pca_CatPlatilloDto> _listaPlatillos;

        public PlacaObtenerPlatillosSustIngrCmd(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;
            _iCveHorarioAlimentacion = iCveHorarioAlimentacion;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerPlatillosSustIngrCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Minuta key then schedule key, e.g. 7 and 2 give "7|2".
        /// </summary>
        protected override string GetArgumentString()
        {
            return Convert.ToString(_iCveMinutaDesarrollada) + "|" +
                Convert.ToString(_iCveHorarioAlimentacion);
        }

        /// <summary>
        /// Reports false when no platillo comes back, though the empty list is still stored and
        /// served by GetResult.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_CatPlatilloDao catPlatilloDao = new Pca_CatPlatilloDao(sqlConnection, sqlTransaction);
            _listaPlatillos = catPlatilloDao.READ_PLATILLOS_SUSTITUCION_INGREDIENTES(_iCveMinutaDesarrollada, _iCveHorarioAlimentacion);
            return _listaPlatillos.Count>0;
        }

        /// <summary>
        /// The caller receives the stored list instance itself.
        /// </summary>
        public List<Pca_CatPlatilloDto> GetResult()
        {
            return _listaPlatillos;
        }
    }
}
