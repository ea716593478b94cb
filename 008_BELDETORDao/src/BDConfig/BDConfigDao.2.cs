/*
 * Restores a database from a backup by putting the backup, data-file and log-file paths from the
 * DTO into a fixed RESTORE DATABASE statement and running it as text. There is no try/catch, so
 * any failure reaches the caller without being logged.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.DataSync;
using BELDETOR.Dto.BDConfig;

namespace BELDETOR.Dao.BDConfig
{
    public  class BDConfigDao : AbstractDao
    {
        private string SP_CREATE_GENERA_BD = "RESTORE DATABASE BDSIAG FROM DISK = 'ArchivoBackUpNew' With Move 'BDSIAG_Data' TO 'ArchivoData', Move 'BDSIAG_Log' TO 'ArchivoLog'";

        public BDConfigDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        public bool CREATE_GENERA_BD(BDConfigDto dto)
        {
            // The placeholders are replaced one after another. A backup path that itself contains
            // the text ArchivoData or ArchivoLog would therefore be changed again by the later
            // Replace calls.
            string sql = SP_CREATE_GENERA_BD.Replace("ArchivoBackUpNew", EscapeLiteral(dto.sArchivoBackUpNew));
            sql = sql.Replace("ArchivoData", EscapeLiteral(dto.sArchivoData));
            sql = sql.Replace("ArchivoLog", EscapeLiteral(dto.sArchivoLog));

            SqlCommand newCommand = base.GetNewCommand(sql);
            newCommand.CommandType = CommandType.Text;
            bool result = false;
            newCommand.ExecuteNonQuery();

            result = true;
            return result;
        }

        /// <summary>
        /// Doubles single quotes so a path stays inside its quoted literal; for example,
        /// C:\a'b\x.bak becomes C:\a''b\x.bak. A null value stays null, and String.Replace with a
        /// null replacement removes the placeholder, which leaves an empty literal ''.
        /// </summary>
        private static string EscapeLiteral(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
    }
}
