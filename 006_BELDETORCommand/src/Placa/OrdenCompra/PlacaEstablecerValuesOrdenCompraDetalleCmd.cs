using System;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    /// <summary>
    /// Writes a batch of purchase-order lines in a single DAO call. It is transactional because it
    /// modifies data.
    /// </summary>
    public class PlacaEstablecerValuesOrdenCompraDetalleCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private List<tbl_Pca_OrdenCompra_DetalleDto> listDtoParam;

        //valor que retorna el comando
        private Boolean flagReturn;
        #endregion

        #region Constructor
        public PlacaEstablecerValuesOrdenCompraDetalleCmd(List<tbl_Pca_OrdenCompra_DetalleDto> listDto)
        {
            listDtoParam = listDto;            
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

            // The whole list goes to the DAO in one call. The single boolean covers every line,
            // and there is no per-line outcome.
            flagReturn = daoOrdenCompra.SET_VALUES_ORDEN_COMPRA_DETALLE(listDtoParam);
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

        /// <summary>
        /// metodo que regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "PlacaEstablecerValuesOrdenCompraDetalleCmd";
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
            // List<T>.ToString returns the type name, not the contents, so no line values appear
            // here. The list must not be null.
            return listDtoParam.ToString();
        }
        #endregion
    }
}
