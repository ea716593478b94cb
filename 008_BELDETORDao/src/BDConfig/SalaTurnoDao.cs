/*
 * Runs a single parameterless stored procedure on the caller's connection and transaction. A
 * SqlException is logged with the procedure name and then thrown again.
 */
using BELDETOR.Dto.BDConfig;
using BELDETOR.Dao;
using System.Data;
using System.Data.SqlClient;
using System;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.BDConfig
{
    public class SalaTurnoDao: AbstractDao
    {
        private const string SP_DELETE_SALA_TURNO = "usp_DeleteSalaTurno";

        #region Constructor
        public SalaTurnoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
        }  
        #endregion


        /// <summary>
        /// Returns true after the procedure has run, whatever row count it reports. Failures
        /// surface as exceptions, not as false.
        /// </summary>
        public Boolean DELETE_SALA_TURNO()
        {
            string debugInfo = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_DELETE_SALA_TURNO);
                command.CommandType = CommandType.StoredProcedure;
                // With no arguments to show, the log text is just the procedure name.
                debugInfo = SP_DELETE_SALA_TURNO;
                Boolean result = false;
                Int32 rowsAffected = command.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaTurnoDao - DELETE_SALA_TURNO : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
    }
}
