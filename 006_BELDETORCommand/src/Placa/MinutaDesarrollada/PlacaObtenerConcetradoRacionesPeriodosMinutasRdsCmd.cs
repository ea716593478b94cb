using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;
using System.Collections.Generic;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    /// <summary>
    /// Reads the ration summaries and the periods linked to developed menus. It takes no input and
    /// runs without a transaction.
    /// </summary>
    public class PlacaObtenerConcetradoRacionesPeriodosMinutasRdsCmd : AbstractCmd
    {
        #region Miembros privados

        //valor que retorna el comando
        private List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDtoReturn;
        #endregion

        #region Constructor
        public PlacaObtenerConcetradoRacionesPeriodosMinutasRdsCmd()
        {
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

            MinutaRdsDao daoMinutaRds = new MinutaRdsDao(sqlConnection, sqlTransaction);

            listDtoReturn = daoMinutaRds.READ_CONCENTRADOS_RACIONES_PERIODOS_MINUTAS();
            // An empty list counts as failure here, whereas the other read commands only test for
            // null. A null list would throw at .Count.
            flag = listDtoReturn.Count > 0;

            return flag;
        }

        /// <summary>
        /// metodo que regresa un objeto obtenido durante la operacion del comando
        /// </summary>
        /// <returns></returns>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> GetResultOperation()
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
            return "PlacaObtenerConcetradoRacionesPeriodosMinutasRdsCmd";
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
            // Empty because the command takes no parameters.
            return "";
        }
        #endregion
    }
}
