/*
 * Reads the whole Pca_CatRegimenAlimenticioDto catalogue through
 * Pca_CatRegimenAlimenticioDao.READ_REGIMENES_ALIMENTICIOS, with no filter, and returns it from
 * GetResult after PerformOperation.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.SustituirIngredientes
{
    public class PlacaObtenerRegimenesAlimenticiosCmd : AbstractCmd
    {
        private List<Pca_CatRegimenAlimenticioDto> _listDtoReturn;

        public PlacaObtenerRegimenesAlimenticiosCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerRegimenesAlimenticiosCmd";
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
        /// The command takes no inputs, so the argument string is empty.
        /// </summary>
        protected override string GetArgumentString()
        {
            return "";
        }

        /// <summary>
        /// An empty catalogue yields false; the empty list still replaces the null field for
        /// GetResult.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_CatRegimenAlimenticioDao catRegimenAlimenticio = new Pca_CatRegimenAlimenticioDao(sqlConnection, sqlTransaction);
            _listDtoReturn = catRegimenAlimenticio.READ_REGIMENES_ALIMENTICIOS();

            return _listDtoReturn.Count>0;
        }

        /// <summary>
        /// Null if PerformOperation has not run.
        /// </summary>
        public List<Pca_CatRegimenAlimenticioDto> GetResult()
        {
            return _listDtoReturn;
        }
    }
}
