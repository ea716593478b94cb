/*
 * Changes a supplier's status by passing the supplier key and the requested flag to
 * Pca_CatProveedorDao.CHANGE_ESTATUS_PROVEEDOR, on the base command's connection and transaction.
 */
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    public class PlacaDeshabilitarProveedorCmd:AbstractCmd
    {
        private readonly int _iCveCatProveedorParametro;
        /// <summary>
        /// The flag is forwarded unchanged, so this command can set either status value, not only
        /// the one its class name suggests.
        /// </summary>
        private readonly bool _estatusParametro;

        public PlacaDeshabilitarProveedorCmd(int iCveCatProveedor, bool estatus)
        {
            this.bIsEncrypted = true;
            _iCveCatProveedorParametro=iCveCatProveedor;
            _estatusParametro = estatus;
        }

        protected override string GetName()
        {
            return "PlacaActivarProveedorCmd";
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
        /// Returns true once the DAO call returns; errors reach the caller only as exceptions.
        /// </summary>
        protected override bool PerformOperation()
        {
            Pca_CatProveedorDao proveedorDao=new Pca_CatProveedorDao(sqlConnection, sqlTransaction);
            proveedorDao.CHANGE_ESTATUS_PROVEEDOR(_iCveCatProveedorParametro, _estatusParametro);
            return true;
        }
    }
}
