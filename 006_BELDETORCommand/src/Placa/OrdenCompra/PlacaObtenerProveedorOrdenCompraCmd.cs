using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    /// <summary>
    /// Looks up the supplier of a purchase order using the keys carried in the given DTO. It only
    /// reads, so it runs without a transaction.
    /// </summary>
    public class PlacaObtenerProveedorOrdenCompraCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ProveedorOrdenCompraDto dtoParam;

        //valor que retorna el comando
        private tbl_Pca_ProveedorOrdenCompraDto dtoReturn;
        #endregion

        #region Constructor
        public PlacaObtenerProveedorOrdenCompraCmd(tbl_Pca_ProveedorOrdenCompraDto dto)
        {
            dtoParam = dto;
        }
        #endregion

        #region Implementacion clase Abstracta

        /// <summary>
        /// metodo que lleva a cabo la operacion del comando
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool flag = false;

            OrdenCompraDao daoOrdenCompra = new OrdenCompraDao(sqlConnection, sqlTransaction);

            dtoReturn = daoOrdenCompra.GET_PROVEEDOR_ORDEN_COMPRA(dtoParam);
            // Only a null DTO from the DAO counts as failure. Any non-null DTO is reported as
            // success.
            flag = dtoReturn != null;

            return flag;
        }

        /// <summary>
        /// metodo que regresa un objeto obtenido durante la operacion del comando
        /// </summary>
        /// <returns></returns>
        public tbl_Pca_ProveedorOrdenCompraDto GetResultOperation()
        {
            // Null until PerformOperation has run, and still null when the DAO returned null.
            return dtoReturn;
        }

        /// <summary>
        /// metodo que regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "PlacaObtenerProveedorOrdenCompraCmd";
        }

        /// <summary>
        /// metodo que indica si el comando utiliza transacciones de BD
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// metodo para realizar la validacion de los campos de entrada del comando
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// metodo para visualizar los argumentos del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            // The DTO passed to the constructor must not be null, because its ToString is called
            // here.
            return dtoParam.ToString();
        }
        #endregion
    }
}
