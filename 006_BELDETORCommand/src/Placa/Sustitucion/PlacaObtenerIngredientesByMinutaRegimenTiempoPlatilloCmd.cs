/*
 * Sends the caller's DTO as the filter to
 * SustitucionIngredientesDao.SEARCH_INGREDIENTES_BY_MINUTA_REGIMEN_TIEMPO_PLATILLO and keeps the
 * matching rows for GetResultOperation. The rows have the same DTO type as the filter. A run
 * succeeds only when at least one row comes back.
 */
using System.Collections.Generic;

using BELDETOR.Dao.Placa;

using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.Sustitucion
{
    public class PlacaObtenerIngredientesByMinutaRegimenTiempoPlatilloCmd : AbstractCmd
    {
        #region Methods

        #region Constructors
        public PlacaObtenerIngredientesByMinutaRegimenTiempoPlatilloCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // The filter is not checked here, and IsValidInput accepts anything, including null.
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

            this.listDtoReturn = daoSustitucion.SEARCH_INGREDIENTES_BY_MINUTA_REGIMEN_TIEMPO_PLATILLO(this.dtoParam);

            // An empty list gives false while the list itself stays readable. A null list would
            // throw NullReferenceException on Count rather than give false.
            bReturn = this.listDtoReturn.Count > 0 ? true : false;

            return bReturn;
        }
        #endregion Overwrite Methods

        #endregion Methods

        #region Attributes

        #region Private Attributes
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;
        #endregion Private Attributes
        #endregion Attributes

        #region Getters & Setters

        #region Getters
        /// <summary>
        /// Null until PerformOperation runs, and an empty list after a run that returned false.
        /// </summary>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> GetResultOperation()
        {
            return this.listDtoReturn;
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

        protected override string GetArgumentString()
        {
            // Relies on the filter DTO's ToString, so a null DTO throws here.
            return this.dtoParam.ToString();
        }
        #endregion Getters

        #endregion Getters & Setters
    }
}
