/*
 * Inserts one supplier record, received as a whole DTO in the constructor, through a single DAO
 * call in a command that declares itself transactional.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaCrearProveedorCmd : AbstractCmd
    {
        private readonly Pca_CatProveedorDto _proveedor;

        public PlacaCrearProveedorCmd(Pca_CatProveedorDto proveedor)
        {
            bIsEncrypted = true;
            _proveedor = proveedor;
        }

        protected override string GetName()
        {
            return "PlacaCrearProveedorCmd";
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

        protected override bool PerformOperation()
        {
            Pca_CatProveedorDao proveedorDao = new Pca_CatProveedorDao(sqlConnection, sqlTransaction);
            // The DTO is passed on as given, and IsValidInput always accepts it, so this command
            // makes no checks on its fields.
            proveedorDao.INSERT_PROVEEDOR(_proveedor);
            return true;
        }
    }
}
