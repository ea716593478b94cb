/*
 * Passes the caller's DTO as the filter to MinutaRdsDao.READ_MINUTAS_DESARROLLADAS and keeps the
 * returned list for GetResultOperation. Unlike the Count checks in the other read commands here,
 * success needs only a non-null list, so an empty result still returns true.
 */
using System.Collections.Generic;

using BELDETOR.Dao.Placa;

using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaObtenerMinutasDesarrolladasCmd : AbstractCmd
    {
        #region Methods

        #region Constructors
        /// <summary>
        /// The DTO is not checked, so a null one passes IsValidInput and makes GetArgumentString
        /// throw when it is called.
        /// </summary>
        public PlacaObtenerMinutasDesarrolladasCmd(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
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
            MinutaRdsDao daoMinutaDesarrollada = new MinutaRdsDao(sqlConnection, sqlTransaction);

            this.listDtoReturn = daoMinutaDesarrollada.READ_MINUTAS_DESARROLLADAS(this.dtoParam);
            // False only when the DAO returns null; zero rows still count as success.
            bReturn = this.listDtoReturn != null ? true : false;

            return bReturn;
        }
        #endregion Overwrite Methods

        #endregion Methods

        #region Attributes

        #region Private Attributes
        private tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoParam;
        private List<Pca_MinutaDesarrolladaExtendedDto> listDtoReturn;
        #endregion Private Attributes
        #endregion Attributes

        #region Getters & Setters

        #region Getters
        /// <summary>
        /// Null before PerformOperation runs; afterwards it is whatever the DAO returned, possibly
        /// an empty list.
        /// </summary>
        public List<Pca_MinutaDesarrolladaExtendedDto> GetResultOperation()
        {
            return this.listDtoReturn;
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
            // Relies on the DTO's ToString, which returns only the type name unless the DTO
            // overrides it.
            return this.dtoParam.ToString();
        }
        #endregion Getters

        #endregion Getters & Setters
    }
}
