/*
 * Issues a DBCC SHRINKFILE on the BDSIAG_Log database file as plain command text on the
 * constructor's connection and transaction, then logs and rethrows any SqlException.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class ShrinkDao : AbstractDao
    {
        public ShrinkDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public bool SHRINKFILE()
        {
            String SQL = "";

            try
            {
                // The second argument of SHRINKFILE is the target size in megabytes.
                String CMD_TEXT = "DBCC SHRINKFILE (BDSIAG_Log, 1);";


                SqlCommand cmd = GetNewCommand(CMD_TEXT);
                cmd.CommandType = CommandType.Text;
                // Here SQL holds a fixed description instead of the command text, and that
                // description is what appears in the log line.
                SQL = " Error al Realizar el Shrink de la Base de Datos";
                bool result = false;
                cmd.ExecuteNonQuery();

                // Failures surface only as the rethrown exception, never as a false result.
                result = true;
                return result;
            }
            catch (SqlException se)
            {
                CommonLogger.EscribeLog("ShrinkDao - ShrinkFile : " + SQL + " | Error: " + se.Message);
                throw se;
            }
        }
    }
}
