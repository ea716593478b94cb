/*
 * Restores the BDSIAG database from a backup file, moving its data and log files to paths the
 * caller supplies. The command is sent as plain SQL text, with the three paths bound as NVarChar
 * parameters. There is no catch or logging, so any failure reaches the caller as an exception.
 */
using BELDETOR.Dto.BDConfig;
using BELDETOR.Dao;
using System.Data;
using System.Data.SqlClient;
using System;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.BDConfig
{
    public class BDConfigDao: AbstractDao
    {
        #region Constructor
        public BDConfigDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
        }  
        #endregion

        /// <summary>
        /// The logical file names BDSIAG_Data and BDSIAG_Log are fixed in the text; only the backup
        /// file and the two target paths vary.
        /// </summary>
        private string SP_CREATE_GENERA_BD = "RESTORE DATABASE BDSIAG " +
                            "FROM DISK = @ArchivoBackUpNew With Move 'BDSIAG_Data' " +
                            "TO @ArchivoData, " +
                            "Move 'BDSIAG_Log' TO @ArchivoLog";
        public Boolean CREATE_GENERA_BD(BDConfigDto dto)
        {            

            SqlCommand command = GetNewCommand(SP_CREATE_GENERA_BD);
            command.CommandType = CommandType.Text;
            command.Parameters.Add(NewInputParameter("@ArchivoBackUpNew", SqlDbType.NVarChar, dto.sArchivoBackUpNew));
            command.Parameters.Add(NewInputParameter("@ArchivoData", SqlDbType.NVarChar, dto.sArchivoData));
            command.Parameters.Add(NewInputParameter("@ArchivoLog", SqlDbType.NVarChar, dto.sArchivoLog));
            
            Boolean result = false;
            command.ExecuteNonQuery();
            result = true;
            return result;
        }
    }
}
