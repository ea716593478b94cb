/*
 * Reads and writes a log of report generation through four stored procedures: a count, a lookup of
 * the last generation date for a report id, month and period, an insert, and an update. Each
 * public method gets a SqlCommand from the base class's GetNewCommand, binds DTO fields as input
 * parameters and executes it. On a SqlException it writes the text of the call to the common
 * logger and rethrows. The methods share no state beyond what AbstractDao holds, so they can be
 * called in any order.
 */
using System;
using BELDETOR.Framework.Util;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;

namespace BELDETOR.Dao.Vigencias
{
    public class BitacoraGeneraReporteDao : AbstractDao
    {
        /// <summary>
        /// Each method passes one of these names to GetNewCommand and sets
        /// CommandType.StoredProcedure, so the name runs as a procedure rather than as SQL text.
        /// </summary>
        private const string SP_COUNT_REPORTE_GENERADO = "usp_ReadBitacoraGeneraReporteCount";
        private const string SP_GET_FECHA_GENERACION = "usp_ReadBitacoraGeneraReportefecha";
        private const string SP_INSERT_BITACORA_GENERAR_REPORTE = "usp_CreateBitacoraGeneraReporte";
        private const string SP_UPDATE_BITACORA_GENERAR_REPORTE = "usp_UpdateBitacoraGeneraReporte";

        public BitacoraGeneraReporteDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns the scalar that the count procedure yields, converted to long; the DTO's
        /// sMesReporte is bound as its only parameter.
        /// </summary>
        public long COUNT_REPORTE_GENERADO(BitacoraGeneraReporteDto dto)
        {

            // Declared outside the try so the catch can log it; it is still empty if the failure
            // happens before it is assigned.
            string sConsulta = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_REPORTE_GENERADO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sMesReporte));

                // Kept only for the log message; the command runs with the bound parameters, not
                // with this string.
                sConsulta = "usp_ReadBitacoraGeneraReporteCount" + " @p_cCURPNino = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte);
                

                long totalRegistros = 0;
                // Convert.ToInt64 turns a null result (no row) into 0, while a DBNull result
                // throws InvalidCastException, which the SqlException handler does not catch.
                totalRegistros = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return totalRegistros;

            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is logged here; the same exception object is then passed on to
                // the caller.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("BitacoraGeneraReporteDao - COUNT_REPORTE_GENERADO : " + sConsulta + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Returns a DTO carrying only dFechaUltimaGeneracion, or null unless the procedure returns
        /// exactly one row for the given report id, month and period.
        /// </summary>
        public BitacoraGeneraReporteDto GET_FECHA_GENERACION(BitacoraGeneraReporteDto dto)
        {
            string sConsulta = "";
            try
            {
                BitacoraGeneraReporteDto dtoBitacoraGeneraReporte = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_FECHA_GENERACION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cReporte", SqlDbType.VarChar, dto.sIdReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.sMesReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_PeriodoReporte", SqlDbType.Int, dto.iPeriodoReporte));

                sConsulta = "usp_ReadBitacoraGeneraReportefecha @p_cReporte = " + (dto.sIdReporte == null ? "null" : dto.sIdReporte) + ", @p_cMesReporte = " +
                    (dto.sMesReporte == null ? "null" : dto.sMesReporte) + ", @p_PeriodoReporte = " + dto.iPeriodoReporte;
                int iRow = 0;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                BitacoraGeneraReporteDto tmpDto = new BitacoraGeneraReporteDto();

                // Each row overwrites the same temporary DTO from column 0 and increments iRow.
                // With two rows, iRow ends at 2 and the result is null; with no rows it ends at 0
                // and the result is also null.
                while (sqlDataReader.Read())
                {
                    int iCol = 0;
                    tmpDto.dFechaUltimaGeneracion = DBNullToNotNull.GetDateTime(sqlDataReader, iCol++);
                    iRow++;
                }

                // Closing the reader before returning releases the connection for the next command
                // run on it.
                sqlDataReader.Close();

                if (iRow == 1)
                    dtoBitacoraGeneraReporte = tmpDto;
                else
                    dtoBitacoraGeneraReporte = null;

                return dtoBitacoraGeneraReporte;
            }
            catch (SqlException sqlEx)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("BitacoraGeneraReporteDao - GET_FECHA_GENERACION : " + sConsulta + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }

        }

        /// <summary>
        /// Runs the insert with report id, emission date, month, period and last generation date.
        /// It returns true whenever ExecuteNonQuery completes; failures arrive as exceptions, never
        /// as false.
        /// </summary>
        public bool INSERT_BITACORA_GENERAR_REPORTE(BitacoraGeneraReporteDto dto)
        {

            string sConsulta = "";

            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_BITACORA_GENERAR_REPORTE);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cidReporte", SqlDbType.VarChar, dto.sIdReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.sMesReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_PeriodoReporte", SqlDbType.Int, dto.iPeriodoReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaUltimaGeneracion", SqlDbType.DateTime, dto.dFechaUltimaGeneracion));

                // ToShortDateString depends on the current culture and drops the time, so the
                // logged dates can differ from the DateTime values actually sent.
                sConsulta = "usp_CreateBitacoraGeneraReporte @p_cidReporte = " + (dto.sIdReporte == null ? "null" : dto.sIdReporte) 
                    + ", @p_dFechaEmision = " + dto.dFechaEmision.ToShortDateString() 
                    + ", @p_cMesReporte = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte) 
                    + ", @p_PeriodoReporte = " + dto.iPeriodoReporte 
                    + ", @p_dFechaUltimaGeneracion = " + dto.dFechaUltimaGeneracion.ToShortDateString();

                bool bResultado = false;
                sqlCommand.ExecuteNonQuery();

                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("BitacoraGeneraReporteDao - INSERT_BITACORA_GENERAR_REPORTE : " + sConsulta + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Sends the same five values as the insert, but passes the last generation date as text.
        /// Like the insert, it returns true whenever the call does not throw, whatever the affected
        /// row count.
        /// </summary>
        public bool UPDATE_BITACORA_GENERAR_REPORTE(BitacoraGeneraReporteDto dto)
        {

            string sConsulta = "";

            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_BITACORA_GENERAR_REPORTE);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_periodoReporte", SqlDbType.Int, dto.iPeriodoReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dfechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                // VB Strings.Format renders the date with the pattern in
                // Constants.sFormatoFechaIdiomaServidor and binds it as VarChar, so how the server
                // reads it depends on that pattern.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dfechaUltimaGeneracion",SqlDbType.VarChar,
                    Microsoft.VisualBasic.Strings.Format(dto.dFechaUltimaGeneracion, BELDETOR.Framework.Util.Constants.sFormatoFechaIdiomaServidor)));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cidReporte", SqlDbType.VarChar, dto.sIdReporte));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cmesReporte", SqlDbType.VarChar, dto.sMesReporte));

                sConsulta = "usp_UpdateBitacoraGeneraReporte @p_periodoReporte = " + dto.iPeriodoReporte 
                    + ", @p_dfechaEmision = " + dto.dFechaEmision.ToShortDateString()
                    + ", @p_dfechaUltimaGeneracion = " +  Microsoft.VisualBasic.Strings.Format(dto.dFechaUltimaGeneracion, BELDETOR.Framework.Util.Constants.sFormatoFechaIdiomaServidor)
                    + ", @p_cidReporte = " + (dto.sIdReporte == null ? "null" : dto.sIdReporte) 
                    + ", @p_cmesReporte = " + (dto.sMesReporte == null ? "null" : dto.sMesReporte);
                bool bResultado = false;
                int iRegistrosAfectados = sqlCommand.ExecuteNonQuery();

                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("BitacoraGeneraReporteDao - UPDATE_BITACORA_GENERAR_REPORTE : " + sConsulta + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
    }
}
