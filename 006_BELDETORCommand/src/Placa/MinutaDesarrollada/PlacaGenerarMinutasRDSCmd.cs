using System;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    /// <summary>
    /// Generates the developed menus for one ration summary and one census DTO.
    /// PlacaInsEjecucionConcentradoCensoCmd makes the same DAO call as its second step. This
    /// command runs it on its own and without a transaction.
    /// </summary>
    public class PlacaGenerarMinutasRDSCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ConcentradoRacionesDto dtoConceParam;
        private Pca_CensoExtendedDto dtoCensoParam;

        //valor que retorna el comando
        private Boolean flagReturn;
        #endregion

        #region Constructor
        public PlacaGenerarMinutasRDSCmd(tbl_Pca_ConcentradoRacionesDto dtoConceParam, Pca_CensoExtendedDto dtoCensoParam)
        {
            this.dtoConceParam = dtoConceParam; 
            this.dtoCensoParam = dtoCensoParam;  
            this.bIsEncrypted = true;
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
            // The DAO's boolean is both the command's outcome and the value returned by
            // GetResultOperation.
            flagReturn = daoMinutaRds.SET_GENERACION_MINUTAS_RDS(dtoConceParam, dtoCensoParam);
            flag = flagReturn;

            return flag;
        }

        /// <summary>
        /// metodo que regresa un objeto obtenido durante la operacion del comando
        /// </summary>
        /// <returns></returns>
        public Boolean GetResultOperation()
        {
            return flagReturn;
        }

        /// <summary>
        /// metodo que regresa el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            return "PlacaGenerarMinutasRDSCmd";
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
            // Both DTOs must be non-null. Their texts are joined with a pipe; for example "A" and
            // "B" give "A|B".
            return dtoConceParam.ToString()+"|"+dtoCensoParam.ToString();
        }
        #endregion
    }
}
