/*
 * Runs usp_IpeReadEstadoContrato without parameters and turns each row into an EstadoContratoDto
 * with an Int16 code and a description, keeping the order the procedure returns. A SqlException is
 * logged with the traced procedure name and rethrown, while other exceptions pass through
 * unlogged.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


namespace BELDETOR.Dao.Personal
{
    public class EstadoContratoDao: AbstractDao
    {

        private const string SP_SEARCH_ESTADO_CONTRATO = "usp_IpeReadEstadoContrato";


        public EstadoContratoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        public List<EstadoContratoDto> SEARCH_ESTADO_CONTRATO()
        {
            string sqlTrace = "";

            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_ESTADO_CONTRATO);
                command.CommandType = CommandType.StoredProcedure;

                // sqlTrace is set only after the command is built, so a SqlException raised before
                // this point is logged with an empty trace.
                sqlTrace = SP_SEARCH_ESTADO_CONTRATO;

                SqlDataReader reader = command.ExecuteReader();
                List<EstadoContratoDto> list = new List<EstadoContratoDto>();

                while (reader.Read())
                {
                    EstadoContratoDto dto;
                    // The ordinal counter restarts for each row: column 0 must be the Int16 code
                    // and column 1 the description.
                    int i = 0;
                    dto = new EstadoContratoDto();
                    dto.siCveEstadoContrato = DBNullToNotNull.GetInt16(reader, i++);
                    dto.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                    
                    list.Add(dto);
                }



                reader.Close();

                return list;

            } catch (SqlException e) {
                CommonLogger.EscribeLog("EstadoContratoDao - SEARCH_ESTADO_CONTRATO : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
        }




    }
}
