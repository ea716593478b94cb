/*
 * Fetches the evaluation records the stored procedure returns for one CURP value and maps each row
 * to a new DTO. A SqlException is logged with the call text and thrown again; other exceptions
 * pass through unlogged.
 */
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.EvDesarrollo
{
    public class CargaEvaluacionesEmpalmadasDao : AbstractDao
    {
        private const string SP_SEARCH_DATOS_EVALUACIONES_EMPALMADAS = "usp_ReadEvaluacionesEmpalmadas";
        public CargaEvaluacionesEmpalmadasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Reads only sCURPNino from the input DTO. Each row becomes its own DTO, so rows do not
        /// overwrite each other. No rows gives an empty list, not null.
        /// </summary>
        public List<CargaEvaluacionesEmpalmadasDto> SEARCH_DATOS_EVALUACIONES_EMPALMADAS(CargaEvaluacionesEmpalmadasDto dto)
        {
            var debugInfo = "";
            try
            {
                var command = GetNewCommand(SP_SEARCH_DATOS_EVALUACIONES_EMPALMADAS);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // A null CURP is logged as the word null, which keeps it distinct from an empty
                // string.
                debugInfo = string.Format("usp_ReadEvaluacionesEmpalmadas @p_cCURPNino = {0}", dto.sCURPNino == null ? "null" : dto.sCURPNino);
                var reader = command.ExecuteReader();
                var resultado = new List<CargaEvaluacionesEmpalmadasDto>();
                while (reader.Read())
                {
                    var tmp = new CargaEvaluacionesEmpalmadasDto();
                    var i = 0;
                    // Columns are read by ordinal in a fixed order: small integers at positions 0
                    // and 2, dates at 3 and 4, and strings everywhere else. The procedure's column
                    // order must match this exactly.
                    tmp.iConsecutivo = DBNullToNotNull.GetInt16(reader, i++);
                    tmp.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    tmp.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, i++);
                    tmp.dProgramadoDel = DBNullToNotNull.GetDateTime(reader, i++);
                    tmp.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, i++);
                    tmp.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    tmp.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    tmp.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    resultado.Add(tmp);
                }
                // Closes the reader on the normal path, before the list is returned.
                reader.Close();

                return resultado;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_EVALUACIONES_EMPALMADAS : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
    }
}
