/*
 * Loads a DataSet through RCG_TablaEnviarDao.GET_ALL_TABLE for the given table descriptor and
 * field string, with no transaction or key, and exposes it through GetTablas.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using System.Data;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaCargaTablasCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoTablas;
        private string scampos;
        /// <summary>
        /// Starts as an empty DataSet. If the DAO throws, GetTablas returns this empty set rather
        /// than null.
        /// </summary>
        private DataSet tablas = new DataSet();

        public RecuperaGuarderiaCargaTablasCmd(RCG_TablaEnviaDto tbl , string campos)
        {
            dtoTablas = tbl;
            scampos = campos;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaCargaTablas";
        }

        protected override string GetArgumentString()
        {
            return dtoTablas.ToString();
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
            // Returns true in every case. Execute ignores the value because the command is not
            // transactional.
            bool operationResult = true;

            RCG_TablaEnviarDao oDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            tablas = oDao.GET_ALL_TABLE(dtoTablas, scampos);

            return operationResult;
        }

        public DataSet GetTablas()
        {
            return tablas;
        }
    }
}
