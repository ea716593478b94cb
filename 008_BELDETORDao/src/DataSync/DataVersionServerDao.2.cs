/*
 * Handles the server's data version number and runs synchronization statements given as SQL text.
 * EXEC_SYNC runs caller-supplied SQL text and reports a failure as data rather than as an
 * exception. The version methods insert a version through one procedure and read the current
 * version through another.
 */
using System;
using System.Collections;
using BELDETOR.Framework.Util;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
namespace BELDETOR.Dao.DataSync
{
    public class DataVersionServerDao : AbstractDao
    {
        private const string SP_INSERT_DATA_VERSION_SERVER = "usp_CreateVersion";
        private const string SP_GET_VERSION_SERVER = "usp_ReadVersion";
        public DataVersionServerDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns an empty ArrayList on success, so callers can test Count == 0. On failure the
        /// list holds four items in this order: error number, message, procedure name and source.
        /// For a SystemException that is not a SqlException, the number is 0 and the procedure name
        /// is an empty string.
        /// </summary>
        public ArrayList EXEC_SYNC(string Query)
        {
            SqlCommand newCommand = base.GetNewCommand(Query);
            newCommand.CommandType = CommandType.Text;
            ArrayList arrays = new ArrayList();
            try
            {
                newCommand.ExecuteNonQuery();
            }
            catch (SqlException sqlException)
            {
                SqlException sqlException1 = sqlException;
                arrays.Add((object)sqlException1.Number);
                arrays.Add((object)sqlException1.Message);
                arrays.Add((object)sqlException1.Procedure);
                arrays.Add((object)sqlException1.Source);
            }
            catch (SystemException systemException)
            {
                SystemException systemException1 = systemException;
                arrays.Add((object)0);
                arrays.Add((object)systemException1.Message);
                arrays.Add((object)"");
                arrays.Add((object)systemException1.Source);
            }
            return arrays;
        }

        public bool INSERT_DATA_VERSION_SERVER(DataVersionServerDto dto)
        {
            string str = "";
            SqlCommand newCommand = base.GetNewCommand("usp_CreateVersion");
            newCommand.CommandType = CommandType.StoredProcedure;
            newCommand.Parameters.Add(base.NewInputParameter("@p_iVersion", SqlDbType.Int, dto.iVersion));
            str = "usp_CreateVersion @p_iVersion = " + dto.iVersion;
            bool flag = false;
            newCommand.ExecuteNonQuery();
            flag = true;
            return flag;
        }

        /// <summary>
        /// Reads the version from the first column and returns it only when exactly one row comes
        /// back; otherwise it returns null.
        /// </summary>
        public DataVersionServerDto GET_VERSION_SERVER()
        {
            SqlCommand newCommand = base.GetNewCommand("usp_ReadVersion");
            newCommand.CommandType = CommandType.StoredProcedure;
            int num1 = 0;SqlDataReader sqlDataReader = newCommand.ExecuteReader();
            DataVersionServerDto dto = new DataVersionServerDto();
            while (sqlDataReader.Read())
            {
                int num2 = 0;
                dto.iVersion = DBNullToNotNull.GetInt(sqlDataReader, num2++);
                num1++;
            }
            sqlDataReader.Close();
            if (num1 != 1)
            {
                dto = null;
            }
            return dto;
        }
    }
}
