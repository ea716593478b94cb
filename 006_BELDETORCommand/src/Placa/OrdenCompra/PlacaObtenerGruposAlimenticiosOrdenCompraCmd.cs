using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Dao.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    /// <summary>
    /// Lists the food groups found on the lines of the purchase order identified by the given DTO.
    /// It only reads.
    /// </summary>
    public class PlacaObtenerGruposAlimenticiosOrdenCompraCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_OrdenCompraDto dtoParam;

        //valor que retorna el comando
        private List<tbl_Pca_OrdenCompra_DetalleExtendedDto> listDtoReturn;
        #endregion

        #region Constructor
        public PlacaObtenerGruposAlimenticiosOrdenCompraCmd(tbl_Pca_OrdenCompraDto dto)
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

            listDtoReturn = daoOrdenCompra.SEARCH_GRUPOS_ALIMENTICIOS_ORDEN_COMPRA(dtoParam);
            // Only null counts as failure. An empty list is reported as success, so an order
            // without lines is not an error here.
            flag = listDtoReturn != null;

            return flag;
        }

        /// <summary>
        /// metodo que regresa un objeto obtenido durante la operacion del comando
        /// </summary>
        /// <returns></returns>
        public List<tbl_Pca_OrdenCompra_DetalleExtendedDto> GetResultOperation()
        {
            // Null until PerformOperation has run.
            return listDtoReturn;
        }

        /// <summary>
        /// metodo que regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "PlacaObtenerGruposAlimenticiosOrdenCompraCmd";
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
            // Returns null, so this command produces no argument text from its DTO.
            return null;
        }
        #endregion
    }
}
