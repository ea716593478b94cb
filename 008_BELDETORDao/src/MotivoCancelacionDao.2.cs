/*
 * Reads the cancellation-reason catalogue through a stored procedure and returns every row as a
 * MotivoCancelacionDto in a list. Each row is mapped by column position into a short id, a name
 * and an active flag. The reader is closed after the loop. A SqlException is logged with the query
 * text and rethrown to the caller.
 */
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class MotivoCancelacionDao : AbstractDao
    {
        private const string SP_SEARCH_MOTIVO_CANCELACION = "usp_ReadMotivoCancelacion";

        public MotivoCancelacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public List<MotivoCancelacionDto> SEARCH_MOTIVO_CANCELACION()
        {
            string query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_MOTIVO_CANCELACION);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // This EXEC text is used only in the log message. The command itself runs the
                // procedure by name as a stored procedure.
                query = "EXEC usp_ReadMotivoCancelacion";
                SqlDataReader reader = cmd.ExecuteReader();
                List<MotivoCancelacionDto> list = new List<MotivoCancelacionDto>();

                while (reader.Read())
                {
                    MotivoCancelacionDto MotivoCancelacionAux;
                    int indice = 0;
                    MotivoCancelacionAux = new MotivoCancelacionDto();
                    // Ordinal 0 is read as Int16, 1 as the name string and 2 as the active flag,
                    // so the procedure must return the columns in that order.
                    MotivoCancelacionAux.iIdMotivoCancelacion = DBNullToNotNull.GetInt16(reader, indice++);
                    MotivoCancelacionAux.cNombre = DBNullToNotNull.GetString(reader, indice++);
                    MotivoCancelacionAux.bActivo = DBNullToNotNull.GetBool(reader, indice++);
                    list.Add(MotivoCancelacionAux);

                }
                reader.Close();
                // If the procedure returns no rows, the result is an empty list.
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("MotivoCancelacionDao - SEARCH_MOTIVO_CANCELACION : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
