/*
 * Reads every row returned by the usp_Readtbl_Mensaje stored procedure into a list of MensajeDto
 * objects, using the connection and transaction handed to the constructor through AbstractDao.
 * SEARCH_MENSAJE builds the command with GetNewCommand and reads the columns by position. On a
 * SqlException it writes the procedure name and the error message to CommonLogger, then rethrows.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao
{
    public class MensajeDao : AbstractDao
    {
        //
        // Parametros SP
        //
        private const String SP_SEARCH_MENSAJE = "usp_Readtbl_Mensaje";




        public MensajeDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /**
         * Realiza la consulta de registro de datos de Mensaje
         * 
         * @return List<MensajeDto> - Lista de objetos encontrados
        */
        public List<MensajeDto> SEARCH_MENSAJE()
        {
            String SQL = "";
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_MENSAJE);
                cmd.CommandType = CommandType.StoredProcedure;
                // SQL holds only the procedure name, because this call has no parameters; the log
                // line uses it to identify which call failed.
                SQL = SP_SEARCH_MENSAJE;
                SqlDataReader reader = cmd.ExecuteReader();

                List<MensajeDto> dtoList = new List<MensajeDto>();

                while (reader.Read())
                {
                    MensajeDto dto;
                    // Columns are read by position: column 0 is the id and column 1 the
                    // description, so the procedure must keep this column order.
                    int c = 0;
                    dto = new MensajeDto();
                    dto.iMensajeId = DBNullToNotNull.GetInt(reader, c++);
                    dto.cDescripcion = DBNullToNotNull.GetString(reader, c++);
                    dtoList.Add(dto);
                }
                reader.Close();

                // With no rows the list comes back empty, not null.
                return dtoList;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("MensajeDao - SEARCH_MENSAJE : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }

    }
}
