/*
 * Retrieves a process identifier string through RCG_TablaEnviarDao.GET_IDPROCESO with no
 * transaction or key, and returns it from GetIdSolicitud after Execute.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaIdProcesoCmd : AbstractCmd
    {
        private string idSolicitud;
        private RCG_TablaEnviaDto dtoEnviar;

        public RecuperaGuarderiaIdProcesoCmd()
        {
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaIdProcesoCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoEnviar == null ? string.Empty : dtoEnviar.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool operationResult = false;

            RCG_TablaEnviarDao oDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            // The DAO needs no input; the command's only state is the value it returns.
            idSolicitud = oDao.GET_IDPROCESO();

            return operationResult;
        }

        /// <summary>
        /// Returns null if Execute has not run or the DAO call threw before the assignment.
        /// </summary>
        public string GetIdSolicitud()
        {
            return idSolicitud;
        }
    }
}
