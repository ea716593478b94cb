/*
 * Runs a stored procedure and turns each row it returns into a MotivoCancelacionDto, collected in
 * a list. The connection and transaction given to the constructor are passed to the AbstractDao
 * base, and GetNewCommand from that base creates the command. A SqlException is logged together
 * with the EXEC text, then thrown again to the caller.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Resources;
using BELDETOR.Dto;

namespace BELDETOR.Dao
{
    public class MotivoCancelacionDao : AbstractDao
    {
        private const String SP_SEARCH_MOTIVO_CANCELACION = "usp_ReadMotivoCancelacion";
        public MotivoCancelacionDao( SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        public List<MotivoCancelacionDto> SEARCH_MOTIVO_CANCELACION()
        {
            String sqlCommand = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_MOTIVO_CANCELACION);
                cmd.CommandType = CommandType.StoredProcedure;
                // This text is only used in the log message. If GetNewCommand throws first, the
                // log shows an empty command.
                sqlCommand = "EXEC " + SP_SEARCH_MOTIVO_CANCELACION;

                SqlDataReader reader = cmd.ExecuteReader();

                List<MotivoCancelacionDto> list = new List<MotivoCancelacionDto>();
                while (reader.Read())
                {
                    MotivoCancelacionDto item;
                    // Columns are read by position: 0 is a 16-bit id, 1 is the name and 2 is the
                    // active flag. The procedure must return them in that order.
                    Int32 col = 0;

                    item = new MotivoCancelacionDto();
                    item.iIdMotivoCancelacion = DBNullToNotNull.GetInt16(reader, col++);
                    item.cNombre  = DBNullToNotNull.GetString(reader, col++);
                    item.bActivo  = DBNullToNotNull.GetBool(reader, col++);

                    list.Add(item);
                }

                reader.Close();

                // If the procedure returns no rows, the caller gets an empty list, not null.
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("MotivoCancelacionDao - SEARCH_MOTIVO_CANCELACION : " + sqlCommand + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
