/*
 * Fetches the Pca_CatIngredienteSustitucionDto list for one ingredient key through
 * Pca_CatIngredienteSustitucionDao.SEARCH_INGREDIENTES_SUSTITUCION and returns it from GetResult
 * once PerformOperation has run.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.SustituirIngredientes
{
    public class PlacaObtenerIngredientesSustitucionCmd : AbstractCmd
    {
        private readonly int _iCveIngrediente;
        private List<Pca_CatIngredienteSustitucionDto> _listaIngredientesSustitucion;

        public PlacaObtenerIngredientesSustitucionCmd(int iCveIngrediente)
        {
            _iCveIngrediente = iCveIngrediente;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// When the DAO returns an empty list, this returns false and GetResult yields that empty
        /// list rather than null.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_CatIngredienteSustitucionDao ingredienteSustitucionDao = new Pca_CatIngredienteSustitucionDao(sqlConnection, sqlTransaction);
            _listaIngredientesSustitucion=ingredienteSustitucionDao.SEARCH_INGREDIENTES_SUSTITUCION(_iCveIngrediente);

            bool result = _listaIngredientesSustitucion.Count>0;

            return result;
        }

        /// <summary>
        /// Null until PerformOperation runs; the caller receives the field itself, not a copy.
        /// </summary>
        public List<Pca_CatIngredienteSustitucionDto> GetResult()
        {
            return _listaIngredientesSustitucion;
        }

        protected override string GetName()
        {
            return "PlacaObtenerIngredientesSustitucionCmd";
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
        /// Only the ingredient key, e.g. 205 gives "205".
        /// </summary>
        protected override string GetArgumentString()
        {
            return Convert.ToString(_iCveIngrediente);
        }
    }
}
