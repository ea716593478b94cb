/*
 * Wraps the log of generated reports in four data-access calls, each of which runs one stored
 * procedure on the connection and transaction handed to the constructor. COUNT_REPORTE_GENERADO
 * returns a single count. GET_FECHA_GENERACION reads the last generation date for a report, month
 * and period. INSERT_BITACORA_GENERAR_REPORTE and UPDATE_BITACORA_GENERAR_REPORTE write an entry.
 * Every method builds a readable copy of its call for the log, and only a SqlException is caught:
 * it is logged with that text and thrown again. Any other exception passes through without being
 * logged.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.DataAccess;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Data.SqlClient;
using System.Data;

namespace BELDETOR.Dao.Vigencias
{
    /// <summary>
    /// Each method takes the inputs it sends from a BitacoraGeneraReporteDto. It gets its command
    /// from the inherited GetNewCommand and its parameters from NewInputParameter.
    /// </summary>
    public class BitacoraGeneraReporteDao : AbstractDao
    {
        #region Stored Procedures

        /// <summary>
        /// Stored procedure names, one per public method, used both to create the command and as
        /// the first word of the logged call text.
        /// </summary>
        private const string SP_COUNT_REPORTE_GENERADO = "usp_ReadBitacoraGeneraReporteCount";
        private const string SP_GET_FECHA_GENERACION = "usp_ReadBitacoraGeneraReportefecha";
        private const string SP_INSERT_BITACORA_GENERAR_REPORTE = "usp_CreateBitacoraGeneraReporte";
        private const string SP_UPDATE_BITACORA_GENERAR_REPORTE = "usp_UpdateBitacoraGeneraReporte";

        #endregion Stored Procedures

        /// <summary>
        /// The connection and transaction are only passed to the base class. This class never
        /// opens, commits, rolls back or disposes them, so the caller controls their lifetime.
        /// </summary>
        public BitacoraGeneraReporteDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public Int64 COUNT_REPORTE_GENERADO(BitacoraGeneraReporteDto dto)
        {
            // Starts empty and is filled only after all parameters are added, so an error raised
            // before that point is logged with an empty call text.
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_COUNT_REPORTE_GENERADO);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sMesReporte));
                comando = "usp_ReadBitacoraGeneraReporteCount @p_cCURPNino = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte);

                Int64 num = 0;
                // Convert.ToInt64 turns a null scalar, which is what an empty result set gives,
                // into 0. A DBNull scalar would raise an InvalidCastException instead, and that is
                // not caught here.
                num = Convert.ToInt64(command.ExecuteScalar());
                return num;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraGeneraReporteDao - COUNT_REPORTE_GENERADO : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }
		
        public BitacoraGeneraReporteDto GET_FECHA_GENERACION(BitacoraGeneraReporteDto dto)
        {
            String comando = string.Empty;
            try
            {
                BitacoraGeneraReporteDto ret = null;
                SqlCommand command = GetNewCommand(SP_GET_FECHA_GENERACION);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cReporte", SqlDbType.VarChar, dto.sIdReporte));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.sMesReporte));
                command.Parameters.Add(NewInputParameter("@p_PeriodoReporte", SqlDbType.Int, dto.iPeriodoReporte));
                comando = "usp_ReadBitacoraGeneraReportefecha @p_cReporte = " + (dto.sIdReporte == null ? "null" : dto.sIdReporte)
                    + ", @p_cMesReporte = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte)
                    + ", @p_PeriodoReporte = " + dto.iPeriodoReporte.ToString();

                // Counts the rows read so the result can be rejected unless exactly one row came
                // back.
                int i = 0;
                SqlDataReader dr = command.ExecuteReader();
                BitacoraGeneraReporteDto response = new BitacoraGeneraReporteDto();
                while (dr.Read())
                {
                    int j = 0;
                    // Each row overwrites the same field, so with several rows only the last date
                    // stays in response.
                    response.dFechaUltimaGeneracion = DBNullToNotNull.GetDateTime(dr, j++);
                    i = i + 1;
                }
                // The reader is closed before returning because an open reader blocks further
                // commands on the same connection.
                dr.Close();
                // Only one row yields a result. For example, zero rows leave i at 0 and two rows
                // leave it at 2, and both cases return null. Callers must therefore handle null as
                // "no single answer".
                if (i == 1)
                    ret = response;
                else
                {
                    ret = null;
                }
                return ret;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraGeneraReporteDao - GET_FECHA_GENERACION : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public Boolean INSERT_BITACORA_GENERAR_REPORTE(BitacoraGeneraReporteDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_INSERT_BITACORA_GENERAR_REPORTE);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cidReporte", SqlDbType.VarChar, dto.sIdReporte));
                command.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.sMesReporte));
                command.Parameters.Add(NewInputParameter("@p_PeriodoReporte", SqlDbType.Int, dto.iPeriodoReporte));
                command.Parameters.Add(NewInputParameter("@p_dFechaUltimaGeneracion", SqlDbType.DateTime, dto.dFechaUltimaGeneracion));
                // Used only for logging. ToShortDateString follows the current culture, so the
                // dates in the log can differ from the DateTime values actually sent.
                comando = "usp_CreateBitacoraGeneraReporte @p_cidReporte = " + (dto.sIdReporte == null ? "null" : dto.sIdReporte)
                    + ", @p_dFechaEmision = " + dto.dFechaEmision.ToShortDateString()
                    + ", @p_cMesReporte = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte)
                    + ", @p_PeriodoReporte = " + dto.iPeriodoReporte.ToString()
                    + ", @p_dFechaUltimaGeneracion = " + dto.dFechaUltimaGeneracion.ToShortDateString();

                Boolean retorna = false;
                // The method has no false path. It returns true once the procedure completes, and
                // any failure surfaces as an exception.
                command.ExecuteNonQuery();
                retorna = true;
                return retorna;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraGeneraReporteDao - INSERT_BITACORA_GENERAR_REPORTE : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public Boolean UPDATE_BITACORA_GENERAR_REPORTE(BitacoraGeneraReporteDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_BITACORA_GENERAR_REPORTE);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_periodoReporte", SqlDbType.Int, dto.iPeriodoReporte));
                command.Parameters.Add(NewInputParameter("@p_dfechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                // Unlike the emission date, the last-generation date is sent as VarChar text
                // formatted with Constants.sFormatoFechaIdiomaServidor. The procedure therefore
                // receives a string whose meaning depends on that format, and the same string is
                // written to the log.
                command.Parameters.Add(NewInputParameter("@p_dfechaUltimaGeneracion", SqlDbType.VarChar, Microsoft.VisualBasic.Strings.Format(dto.dFechaUltimaGeneracion, Constants.sFormatoFechaIdiomaServidor)));
                command.Parameters.Add(NewInputParameter("@p_cidReporte", SqlDbType.VarChar, dto.sIdReporte));
                command.Parameters.Add(NewInputParameter("@p_cmesReporte", SqlDbType.VarChar, dto.sMesReporte));

                comando = "usp_UpdateBitacoraGeneraReporte @p_periodoReporte = " + dto.iPeriodoReporte.ToString()
                    + ", @p_dfechaEmision = " + dto.dFechaEmision.ToShortDateString()
                    + ", @p_dfechaUltimaGeneracion = " + Microsoft.VisualBasic.Strings.Format(dto.dFechaUltimaGeneracion, Constants.sFormatoFechaIdiomaServidor)
                    + ", @p_cidReporte = " + (dto.sIdReporte == null ? "null" : dto.sIdReporte)
                    + ", @p_cmesReporte = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte);

                Boolean retorna = false;
                // The affected-row count is not checked, so the method returns true even when no
                // row matched the update.
                int rowseffected = command.ExecuteNonQuery();
                retorna = true;
                return retorna;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraGeneraReporteDao - UPDATE_BITACORA_GENERAR_REPORTE : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
