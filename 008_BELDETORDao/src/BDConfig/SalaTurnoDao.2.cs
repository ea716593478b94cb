/*
 * Runs the parameterless usp_DeleteSalaTurno stored procedure through a command from the base
 * class. On success it returns true. On a SqlException it logs the procedure name and the error
 * message through CommonLogger and rethrows, so callers never see false.
 */
using BELDETOR.Dto;
using System.Data;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using BELDETOR.Dto.DataSync;
using Microsoft.VisualBasic.ApplicationServices;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
namespace BELDETOR.Dao.BDConfig
{
    public class SalaTurnoDao : AbstractDao
    {

        private const string SP_DELETE_SALA_TURNO = "usp_DeleteSalaTurno";
        public SalaTurnoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public bool DELETE_SALA_TURNO()
        {
            string debugInfo = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand(SP_DELETE_SALA_TURNO);
                newCommand.CommandType = CommandType.StoredProcedure;
                // The procedure name is recorded after the command is created, so the log can name
                // it if execution fails.
                debugInfo = SP_DELETE_SALA_TURNO;

                bool result = false;
                newCommand.ExecuteNonQuery();

                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaTurnoDao - DELETE_SALA_TURNO : " + debugInfo +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
