/*
 * Reads the full supplier catalogue through one DAO search and keeps it for GetResult;
 * PlacaCrearProveedorCmd inserts suppliers through the same DAO class.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaObtenerProveedoresCmd : AbstractCmd
    {
        private List<Pca_CatProveedorDto> _listaProveedores;

        public PlacaObtenerProveedoresCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaObtenerProveedoresCmd";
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
            return null;
        }

        protected override bool PerformOperation()
        {
            Pca_CatProveedorDao proveedorDao = new Pca_CatProveedorDao(sqlConnection, sqlTransaction);
            _listaProveedores = proveedorDao.SEARCH_PROVEEDORES();

            // An empty catalogue makes PerformOperation return false, though GetResult still gives
            // the empty list.
            return _listaProveedores.Count > 0;
        }

        public List<Pca_CatProveedorDto> GetResult()
        {
            return _listaProveedores;
        }
    }
}
