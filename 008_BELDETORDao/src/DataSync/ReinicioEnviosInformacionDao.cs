/*
 * Runs a single parameterless stored procedure that updates the sync status of the stored
 * information, on the caller's connection and transaction.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.DataSync;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace BELDETOR.Dao.DataSync
{
    public class ReinicioEnviosInformacionDao : AbstractDao
    {
        /*Stored Procedures utilizados*/
        private const string SP_UPDATE_ALL_SYNC = "usp_UpdateAllSync";
        public ReinicioEnviosInformacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Método para la actualización del estatus de sincronizacion de lademas información
        /// </summary>
        public bool UPDATE_REINICIO_ENVIOS()
        {
            string sComandoSql = "";
            try
            {                
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ALL_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The timeout is 240 seconds instead of the default 30, which gives a wide update
                // room to finish inside the transaction.
                sqlCommand.CommandTimeout = 240;
                bool isTodoBien = false;                
                sComandoSql = SP_UPDATE_ALL_SYNC;
                var res = sqlCommand.ExecuteNonQuery();
                isTodoBien = true;
                return isTodoBien;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("ReinicioEnviosInformacionDao - usp_UpdateAllSync" + " : " + sComandoSql + " | Error: " + ex.Message);
                // The SqlException is replaced by a plain Exception whose message repeats the
                // logged text, so callers see the procedure name and the SQL error together.
                throw new Exception("ReinicioEnviosInformacionDao - usp_UpdateAllSync" + " : " + sComandoSql + " | Error: " + ex.Message);
            }
        }
    }
}
