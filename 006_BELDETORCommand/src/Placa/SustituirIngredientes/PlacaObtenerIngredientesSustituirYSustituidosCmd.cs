/*
 * Reads Pca_MinutaDesarrollada_DetalleDto rows for the given iCveMinutaDesarrollada,
 * iCveHorarioAlimentacion and iCveCatPlatillo keys through
 * Pca_MinutaDesarrollada_DetalleDao.SEARCH_MINUTA_DESARROLLADA_DETALLE_INGREDIENTES_SUSTITUCION
 * and returns them from GetResult. The three keys go to the DAO in the same order the constructor
 * takes them.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.SustituirIngredientes
{
    public class PlacaObtenerIngredientesSustituirYSustituidosCmd : AbstractCmd
    {
        private readonly int _iCveMinutaDesarrollada;
        private readonly int _iCveHorarioAlimentacion;
        private readonly int _iCveCatPlatillo;

        /// <summary>
        /// Null until PerformOperation runs; afterwards it holds whatever list the DAO returned, an
        /// empty one included.
        /// </summary>
        private List<Pca_MinutaDesarrollada_DetalleDto> listaMinutaDesarrolladaDetalle;
        public PlacaObtenerIngredientesSustituirYSustituidosCmd(int iCveMinutaDesarrollada, int iCveHorarioAlimentacion, int iCveCatPlatillo)
        {
            _iCveMinutaDesarrollada = iCveMinutaDesarrollada;
            _iCveHorarioAlimentacion = iCveHorarioAlimentacion;
            _iCveCatPlatillo = iCveCatPlatillo;

            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Success needs at least one row, so an empty result gives false while GetResult still
        /// returns the empty list.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_MinutaDesarrollada_DetalleDao minutaDesarrolladaDetalle = new Pca_MinutaDesarrollada_DetalleDao(sqlConnection, sqlTransaction);
            listaMinutaDesarrolladaDetalle = minutaDesarrolladaDetalle.SEARCH_MINUTA_DESARROLLADA_DETALLE_INGREDIENTES_SUSTITUCION(_iCveMinutaDesarrollada, _iCveHorarioAlimentacion, _iCveCatPlatillo);
            return listaMinutaDesarrolladaDetalle.Count > 0;
        }

        /// <summary>
        /// Returns the field itself, so changes the caller makes to the list are seen by any later
        /// reader of this command.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDto> GetResult()
        {
            return listaMinutaDesarrolladaDetalle;
        }        

        protected override string GetName()
        {
            return "PlacaObtenerIngredientesByMinutaRegimenTiempoPlatilloCmd";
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
        /// Joins the keys in constructor order, so minuta 7, schedule 2 and platillo 15 give
        /// "7|2|15".
        /// </summary>
        protected override string GetArgumentString()
        {
            return Convert.ToString(_iCveMinutaDesarrollada) + "|" +
                Convert.ToString(_iCveHorarioAlimentacion) + "|" +
                Convert.ToString(_iCveCatPlatillo);
        }        
    }
}
