using System;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    /// <summary>
    /// Writes the supplier values of a purchase order. It is transactional because it modifies
    /// data.
    /// </summary>
    public class PlacaEstablecerValuesProveedorOrdenCompraCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ProveedorOrdenCompraDto dtoParam;

        //valor que retorna el comando
        private Boolean flagReturn;
        #endregion

        #region Constructor
        public PlacaEstablecerValuesProveedorOrdenCompraCmd(tbl_Pca_ProveedorOrdenCompraDto dto)
        {
            dtoParam = dto;            
        }
        #endregion

        #region Implementacion clase Abstracta

        /// <summary>
        /// metodo que regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "PlacaEstablecerValuesProveedorOrdenCompraCmd";
        }

        /// <summary>
        /// metodo que indica si el comando utiliza transacciones de BD
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return true;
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
            // The DTO passed to the constructor must not be null.
            return dtoParam.ToString();
        }

        /// <summary>
        /// metodo que lleva a cabo la operacion del comando
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool flag = false;

            OrdenCompraDao daoOrdenCompra = new OrdenCompraDao(sqlConnection, sqlTransaction);

            // The DAO's boolean is both the command's outcome and the value returned by
            // GetResultOperation. A false from the DAO therefore reports failure.
            flagReturn = daoOrdenCompra.SET_VALUES_PROVEEDOR_ORDEN_COMPRA(dtoParam);
            flag = flagReturn;

            return flag;
        }

        /// <summary>
        /// metodo que regresa un objeto obtenido durante la operacion del comando
        /// </summary>
        /// <returns></returns>
        public Boolean GetResultOperation()
        {
            // False until PerformOperation has run.
            return flagReturn;
        }
        #endregion
    }
}
