/*
 * Lists the suppliers as base DTOs keyed by int, and takes no input. PerformOperation queries
 * OrdenCompraDao on the inherited connection, and GetResultOperation returns the stored list.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaObtenerProveedoresBaseDtoCmd : AbstractCmd
    {
        #region Fields
        /// <summary>
        /// Stays null until PerformOperation has run.
        /// </summary>
        private List<Pca_BaseDto<int>> _proveedores;
        #endregion

        #region Constructor

        public PlacaObtenerProveedoresBaseDtoCmd()
        {
            bIsEncrypted = true;
        }

        #endregion

        #region Methods

        protected override bool PerformOperation()
        {
            var ordenCompraDao = new OrdenCompraDao(sqlConnection, sqlTransaction);
            _proveedores = ordenCompraDao.SEARCH_PROVEEDORES_BASE_DTO();

            // Only a null list means failure, so an empty supplier list still succeeds.
            return _proveedores != null;
        }

        public List<Pca_BaseDto<int>> GetResultOperation()
        {
            return _proveedores;
        }

        #region AbstractCmd Methods

        protected override string GetName()
        {
            return "PlacaObtenerProveedoresBaseDtoCmd";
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
            // The command has no arguments, so null is returned instead of a string.
            return null;
        }

        #endregion

        #endregion
    }
}
