/*
 * Runs raw SQL text for data synchronisation, and stores and reads the server data version.
 * EXEC_SYNC reports errors as a list instead of throwing. The two version methods call stored
 * procedures and let any exception reach the caller.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.DataSync;
using BELDETOR.Dao;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.DataSync
{
    public class DataVersionServerDao: AbstractDao
    {
        #region Constructor
        public DataVersionServerDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
        }  
        #endregion
        /// <summary>
        /// Executes the given text as a plain SQL batch and returns an empty list on success. On
        /// failure, the list holds four entries in a fixed order: error number, message, procedure
        /// and source. Callers can test Count == 0 for success and read entry 0 for the number.
        /// </summary>
        public  ArrayList EXEC_SYNC(string Query)
        { 
            // The command is created outside the try block, so an error at that point is thrown
            // rather than listed.
            SqlCommand command = GetNewCommand(Query);            
            command.CommandType = CommandType.Text;
            ArrayList lstErrores = new ArrayList();
            try
            {                 
                 command.ExecuteNonQuery();
            }
            catch (SqlException SqlEx)
            {        
                 lstErrores.Add(SqlEx.Number);
                 lstErrores.Add(SqlEx.Message);
                 lstErrores.Add(SqlEx.Procedure);
                 lstErrores.Add(SqlEx.Source);
               
            }
            catch (SystemException SysEx)
            {
                 lstErrores.Add(0);
                 lstErrores.Add(SysEx.Message);
                 lstErrores.Add("");
                 lstErrores.Add(SysEx.Source);
            }
            return lstErrores;
        }

        private const string SP_INSERT_DATA_VERSION_SERVER = "usp_CreateVersion";
        /// <summary>
        /// Binds the version number as Int and returns true after the procedure has run.
        /// </summary>
        public Boolean INSERT_DATA_VERSION_SERVER(DataVersionServerDto dto)
        {
string debugInfo="";

			SqlCommand command = GetNewCommand(SP_INSERT_DATA_VERSION_SERVER);
            command.CommandType = CommandType.StoredProcedure;
command.Parameters.Add(NewInputParameter("@p_iVersion", SqlDbType.Int, dto.iVersion));
debugInfo = "usp_CreateVersion @p_iVersion = " + dto.iVersion.ToString();
            Boolean result = false;
            command.ExecuteNonQuery();
            result = true;
            return result;
        }

        private const string SP_GET_VERSION_SERVER = "usp_ReadVersion";

        /// <summary>
        /// Reads the version from the first column of each row. The value is returned only when
        /// exactly one row comes back; otherwise the result is null.
        /// </summary>
        public DataVersionServerDto GET_VERSION_SERVER()
        {
            DataVersionServerDto dto = null;
            SqlCommand command = GetNewCommand(SP_GET_VERSION_SERVER);
            command.CommandType = CommandType.StoredProcedure;
            int count=0;
            SqlDataReader reader = command.ExecuteReader();
            DataVersionServerDto mydto = new DataVersionServerDto();
            while (reader.Read())
            {
                int i = 0;
                mydto.iVersion = DBNullToNotNull.GetInt(reader, i++);
                count++;
            }
            reader.Close();
            if (count == 1)
                dto = mydto;
            else dto = null;
            return dto;
        }

    }
}
