/*
 * Two independent reads. SEARCH_PERSONAL_RPT_INDPERCONT runs usp_IpeReadPersRptIndContratad
 * filtered by a shift code and maps each row into a ReporteIndicadoresPersonalContratadoDto.
 * COUNT_INDICADOR_PERSONAL_CONTRATADO runs usp_IpeReadPersAsistenciaCount with both filters null
 * and returns its scalar as a long. The methods share only the connection and transaction passed
 * to the base constructor, so they can be called in either order. A SqlException is logged with a
 * trace of the call and rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    public class IndicadorPersonalContratadoDao : AbstractDao
    {

        private const string SP_SEARCH_PERSONAL_RPT_INDPERCONT = "usp_IpeReadPersRptIndContratad";
        private const string SP_COUNT_INDICADOR_PERSONAL_CONTRATADO = "usp_IpeReadPersAsistenciaCount";

        public IndicadorPersonalContratadoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Only dto.sCveTurno is taken from the argument, and the returned list holds new DTOs, not
        /// the one passed in.
        /// </summary>
        public List<ReporteIndicadoresPersonalContratadoDto> SEARCH_PERSONAL_RPT_INDPERCONT(ReporteIndicadoresPersonalContratadoDto dto)
        {
            string sqlTrace = "";

            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_PERSONAL_RPT_INDPERCONT);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                
                // The trace writes the literal text null when the shift code is null, so the log
                // shows the call as it was issued.
                sqlTrace = "usp_IpeReadPersRptIndContratad @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno);
                
                List<ReporteIndicadoresPersonalContratadoDto> list = new List<ReporteIndicadoresPersonalContratadoDto>();
                SqlDataReader reader = command.ExecuteReader();


                while (reader.Read()) {
                    ReporteIndicadoresPersonalContratadoDto reporteDto = new ReporteIndicadoresPersonalContratadoDto();
                    // Fourteen columns are read by position in this order, so the procedure must
                    // keep them aligned or values land in the wrong fields.
                    int i = 0;


                    reporteDto.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    reporteDto.sDescSala = DBNullToNotNull.GetString(reader, i++);
                    reporteDto.siCveCategoria = DBNullToNotNull.GetInt16(reader, i++);
                    reporteDto.sDescCategoria = DBNullToNotNull.GetString(reader, i++);
                    reporteDto.iCapacidad = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iNinosInscritos = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iPlantillaTeorica = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iPlantillaContratada = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iPlazasNoCubiertas = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iTotalAsistencias = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iTotalFaltas = DBNullToNotNull.GetInt(reader, i++);
                    // The indicator arrives as a decimal fraction and is stored as text with the
                    // "p" format, which multiplies by 100 and follows the current culture. For
                    // example, 0.875 becomes about "87.50 %" under en-US.
                    reporteDto.sIndicador = DBNullToNotNull.GetDecimal(reader, i++).ToString("p");
                    reporteDto.iTotalAltas = DBNullToNotNull.GetInt(reader, i++);
                    reporteDto.iTotalBajas = DBNullToNotNull.GetInt(reader, i++);


                    list.Add(reporteDto);
                }
                    
                    
                reader.Close();
                return list;

            } catch (SqlException e) {
                CommonLogger.EscribeLog("IndicadorPersonalContratadoDao - SEARCH_PERSONAL_RPT_INDPERCONT : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
        }



        public long COUNT_INDICADOR_PERSONAL_CONTRATADO()
        {
            string sqlTrace = "";

            try {
                SqlCommand command = GetNewCommand(SP_COUNT_INDICADOR_PERSONAL_CONTRATADO);
                command.CommandType = CommandType.StoredProcedure;
                // Both filter parameters are given a null value, matching the trace text built
                // below.
                command.Parameters.Add(NewInputParameter("@p_cAnioMes", SqlDbType.Char, null));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.Char, null));

                sqlTrace = "usp_IpeReadPersAsistenciaCount @p_cAnioMes = null, @p_cCveNumeroSala = null";

                long lRes = 0;
                // Convert.ToInt64 returns 0 when ExecuteScalar yields null because there are no
                // rows, but it throws if the scalar is DBNull.
                lRes = Convert.ToInt64(command.ExecuteScalar());
                return lRes;

            } catch (SqlException e) {
                CommonLogger.EscribeLog("IndicadorPersonalDao - COUNT_INDICADOR_PERSONAL : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
        }



    }
}
