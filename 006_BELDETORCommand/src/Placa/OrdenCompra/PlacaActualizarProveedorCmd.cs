/*
 * Updates a supplier record by handing the supplied Pca_CatProveedorDto to
 * Pca_CatProveedorDao.UPDATE_PROVEEDOR inside PerformOperation, using the connection and
 * transaction held by the base command.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaActualizarProveedorCmd:AbstractCmd
    {
        private readonly Pca_CatProveedorDto _parametro;

        public PlacaActualizarProveedorCmd(Pca_CatProveedorDto proveedor)
        {
            this.bIsEncrypted = true;
            _parametro = proveedor;
        }

        protected override string GetName()
        {
            return "PlacaActualizarProveedorCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return null;
        }

        /// <summary>
        /// The DAO's outcome is not inspected, so this reports success whenever UPDATE_PROVEEDOR
        /// returns without throwing; a failure reaches the caller only as an exception.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_CatProveedorDao proveedorDao=new Pca_CatProveedorDao(sqlConnection, sqlTransaction);
            proveedorDao.UPDATE_PROVEEDOR(_parametro);
            return true;
        }
    }
}
