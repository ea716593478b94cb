/*
 * Fetches every row returned by CatFrutasDao.SEARCH_ALL_FRUTAS on the command's connection and
 * keeps the list for GetResultOperation. The run counts as successful only when that list has at
 * least one item.
 */
using System.Collections.Generic;

using BELDETOR.Dao.Placa;

using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerFrutasCmd : AbstractCmd
    {
        #region Methods

        #region Constructors
        public PlacaObtenerFrutasCmd() 
        {
            this.bIsEncrypted = true;
        }
        #endregion Constructors

        #region Public Methods

        #endregion

        #region Overwrite Methods
        protected override bool PerformOperation()
        {
            bool bReturn = false;
            CatFrutasDao daoIngrediente = new CatFrutasDao(sqlConnection, sqlTransaction);

            this.listDtoReturn = daoIngrediente.SEARCH_ALL_FRUTAS();
            // An empty list gives false, though GetResultOperation still returns that empty list.
            // A null list would throw NullReferenceException on Count.
            bReturn = this.listDtoReturn.Count > 0 ? true : false;

            return bReturn;
        }
        #endregion Overwrite Methods

        #endregion Methods

        #region Attributes

        #region Private Attributes
        private List<tbl_Pca_CatFrutasDto> listDtoReturn;
        #endregion Private Attributes
        #endregion Attributes

        #region Getters & Setters

        #region Getters
        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<tbl_Pca_CatFrutasDto> GetResultOperation()
        {
            return this.listDtoReturn;
        }

        protected override string GetName()
        {
            return "PlacaObtenerFrutasCmd";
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
        /// Empty because the command takes no input.
        /// </summary>
        protected override string GetArgumentString()
        {
            return "";
        }
        #endregion Getters

        #endregion Getters & Setters
    }
}
