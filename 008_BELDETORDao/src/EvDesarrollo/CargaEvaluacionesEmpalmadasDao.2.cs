/*
 * Reads the rows that usp_ReadEvaluacionesEmpalmadas returns for one child's CURP. Each row is
 * mapped into a CargaEvaluacionesEmpalmadasDto with a consecutive number, an evaluation type, a
 * scheduled date range, a type description, an exam key and a concatenated text. A single stored
 * procedure runs on the connection and transaction supplied to the constructor, and SQL errors are
 * logged and rethrown.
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

        public List<CargaEvaluacionesEmpalmadasDto> SEARCH_DATOS_EVALUACIONES_EMPALMADAS(CargaEvaluacionesEmpalmadasDto dto)
        {
            string sComandoSql = "";
            try
            {
                SqlCommand sqlCommand = this.GetNewCommand(SP_SEARCH_DATOS_EVALUACIONES_EMPALMADAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The CURP is the only filter. A null CURP is still added as a parameter and is
                // written as 'null' in the log text.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sComandoSql = "usp_ReadEvaluacionesEmpalmadas" + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader reader = sqlCommand.ExecuteReader();
                List<CargaEvaluacionesEmpalmadasDto> datosEvaluacionesEmpalmadasDtos = new List<CargaEvaluacionesEmpalmadasDto>();
                while (reader.Read())
                {
                    int j = 0;
                    CargaEvaluacionesEmpalmadasDto datosEvaluacionesEmpalmadasDto = new CargaEvaluacionesEmpalmadasDto();
                    // Columns are read by position in this order, with the consecutive number and
                    // evaluation type read as 16-bit integers, so the procedure's column order and
                    // types must match.
                    datosEvaluacionesEmpalmadasDto.iConsecutivo = DBNullToNotNull.GetInt16(reader, j++);
                    datosEvaluacionesEmpalmadasDto.sCURPNino = DBNullToNotNull.GetString(reader, j++);
                    datosEvaluacionesEmpalmadasDto.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, j++);
                    datosEvaluacionesEmpalmadasDto.dProgramadoDel = DBNullToNotNull.GetDateTime(reader, j++);
                    datosEvaluacionesEmpalmadasDto.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, j++);
                    datosEvaluacionesEmpalmadasDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, j++);
                    datosEvaluacionesEmpalmadasDto.sCveExamen = DBNullToNotNull.GetString(reader, j++);
                    datosEvaluacionesEmpalmadasDto.sConcatenado = DBNullToNotNull.GetString(reader, j++);
                    datosEvaluacionesEmpalmadasDtos.Add(datosEvaluacionesEmpalmadasDto);

                }

                // The reader is closed only after every row has been mapped.
                reader.Close();
                // An empty result set yields an empty list.
                return datosEvaluacionesEmpalmadasDtos;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_EVALUACIONES_EMPALMADAS" + " : " + sComandoSql + " | Error: " + ex.Message);
                // SQL errors are logged with the command text, which includes the CURP, and are
                // rethrown to the caller.
                throw ex;
            }
        }
    }
}
