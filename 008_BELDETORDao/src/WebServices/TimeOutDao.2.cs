/*
 * Reads one timeout setting by its key through the usp_ReadEnvTimeOut stored procedure and maps it
 * into a TimeOutDto with key, description and timeout value. The call text is built only for the
 * error log; a SqlException is logged and rethrown.
 */
using System.Text;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.WebServices
{
    public class TimeOutDao : AbstractDao
    {
        private const string SP_GET_TIMEOUT = "usp_ReadEnvTimeOut";

        public TimeOutDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public TimeOutDto GET_TIMEOUT(TimeOutDto dto)
        {
            string sConsulta = "";
            try
            {
                TimeOutDto dtoTimeOut = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_TIMEOUT);              
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The key is bound as SqlDbType.TinyInt, whose range is 0 to 255.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveTimeOut", SqlDbType.TinyInt, dto.siCveTimeOut));

                sConsulta = "usp_ReadEnvTimeOut @p_iCveTimeOut = " + dto.siCveTimeOut;

                int iRow = 0;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                TimeOutDto tmpDto = new TimeOutDto();

                // Columns are read by position: 0 is the key, 1 the description and 2 the timeout.
                // Exactly one row yields the filled DTO, while zero rows or several rows yield
                // null.
                while (sqlDataReader.Read())
                {
                    int iCol = 0;
                    tmpDto.siCveTimeOut = DBNullToNotNull.GetInt16(sqlDataReader, iCol++);
                    tmpDto.sDescripcionTimeOut = DBNullToNotNull.GetString(sqlDataReader, iCol++);
                    tmpDto.iTimeOut = DBNullToNotNull.GetInt(sqlDataReader, iCol++);
                    iRow++;
                }
                sqlDataReader.Close();
                if (iRow == 1)
                    dtoTimeOut = tmpDto;
                else
                    dtoTimeOut = null;
                return dtoTimeOut;

            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is logged; the rethrow hands the same exception object to the
                // caller.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("TimeOutDao - GET_TIMEOUT : " + sConsulta + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
    }
}
