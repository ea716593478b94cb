/*
 * Sends the caller's DTO as the filter to
 * SustitucionIngredientesDao.SEARCH_PLATILLOS_BY_MINUTA_REGIMEN_TIEMPO and keeps the returned
 * tbl_Pca_CatPlatilloDto rows for GetResultOperation. The run reports success only when at least
 * one row comes back.
 */
using System.Collections.Generic;

using BELDETOR.Dao.Placa;

using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.Sustitucion
{
    public class PlacaObtenerPlatillosByMinutaRegimenTiempoCmd : AbstractCmd
    {
        #region Methods

        #region Constructors
        public PlacaObtenerPlatillosByMinutaRegimenTiempoCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // The DTO is stored unchecked, and IsValidInput accepts any value, including null.
            this.dtoParam = dto;
            this.bIsEncrypted = true;
        }
        #endregion Constructors

        #region Public Methods

        #endregion

        #region Overwrite Methods
        protected override bool PerformOperation()
        {
            bool bReturn = false;
            SustitucionIngredientesDao daoSustitucion = new SustitucionIngredientesDao(sqlConnection, sqlTransaction);

            this.listDtoReturn = daoSustitucion.SEARCH_PLATILLOS_BY_MINUTA_REGIMEN_TIEMPO(this.dtoParam);

            // Zero rows give false, although the empty list can still be read. A null list would
            // throw NullReferenceException on Count.
            bReturn = this.listDtoReturn.Count > 0 ? true : false;

            return bReturn;
        }
        #endregion Overwrite Methods

        #endregion Methods

        #region Attributes

        #region Private Attributes
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_CatPlatilloDto> listDtoReturn;
        #endregion Private Attributes
        #endregion Attributes

        #region Getters & Setters

        #region Getters
        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<tbl_Pca_CatPlatilloDto> GetResultOperation()
        {
            return this.listDtoReturn;
        }

        protected override string GetName()
        {
            return "PlacaObtenerPlatillosByMinutaRegimenTiempoCmd";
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
            // Uses the DTO's ToString, which returns only the type name unless overridden; a null
            // DTO throws.
            return this.dtoParam.ToString();
        }
        #endregion Getters

        #endregion Getters & Setters
    }
}
