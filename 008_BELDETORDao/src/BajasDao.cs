/*
 * Reads and writes a child's baja records (keyed by CURP) through SQL Server stored procedures.
 * Each public method gets a command from the inherited GetNewCommand and fills input parameters
 * from a BajaDto or BajaExtendedDto. It then builds a readable copy of the call for the log and
 * runs the command as a scalar, a non-query or a reader. Reader rows are mapped into DTOs by
 * column position. Most methods catch SqlException, write the call text and error message through
 * CommonLogger, and rethrow. The only state shared between calls is the connection and transaction
 * given to the constructor.
 */
using Microsoft.VisualBasic;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// The class declares no instance fields, only constant procedure names, so methods keep
    /// nothing between calls and may be called in any order on one instance. GetNewCommand and
    /// NewInputParameter come from AbstractDao.
    /// </summary>
    public class BajasDao : AbstractDao
    {
        #region Conexiones para stored procedures Webservices
        #region Strings
        /// <summary>
        /// Each constant is the CommandText of one method and also the first word of that method's
        /// logged call text. Renaming a procedure here changes both what runs and what the log
        /// shows.
        /// </summary>
        private const String SP_REVISA_ULTIMA_BAJA = "usp_ReadNinoBajaRevisa";
        private const String SP_GET_ULTIMA_BAJA = "usp_ReadBajaExistencia";
        private const String SP_SEARCH_CONSULTA_BAJAS = "usp_ReadConsultabaja";
        private const String SP_COUNT_REVISA_BAJA_DEFINITIVA = "usp_ReadBajaDefinitiva";
        private const String SP_COUNT_REVISA_INTERVALO_BAJA = "usp_ReadBajaIntervalo";
        private const String SP_VALIDA_BAJA_X_SALA_Y_TIPO_BAJA = "usp_ReadObtenSalaNinoMotivoBaja";
        private const String SP_GET_CONSECUTIVO_BAJA = "usp_ReadBajaCons";
        private const String SP_VALIDA_MOTIVO_BAJA = "usp_ReadValidaBajaXLimiteEdad";
        private const String SP_COUNT_ASISTENCIAS = "usp_ReadAsistenciaCount";
        private const String SP_COUNT_JUSTIFICACIONES = "usp_ReadJustificacionesCount";
        private const String SP_INSERT_BAJA = "usp_CreateBaja";
        private const String SP_EXISTE_BAJA_POSTERIOR = "usp_ReadNinoBaja";
        private const String SP_GET_MAX_FECHA_BAJA = "usp_ReadBajaMax";
        private const String SP_UPDATE_BAJA = "usp_UpdateBaja";
        private const String SP_SEARCH_REPORTE_BAJAS = "usp_ReadMuestraBaja";
        private const String SP_SEARCH_BAJAS_BY_MES_ESTATUS = "usp_ReadBajaMesEst";
        private const String SP_SEARCH_BAJAS_X_LIMITE_EDAD = "usp_ReadBajasXLimiteEdad";
        private const String SP_SEARCH_BAJAS_X_LIMITE_EDAD_MES_CIERRE = "usp_ReadBajasXLimiteEdadMesCierre";
        private const string SP_SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE = "usp_ReadBajasXLimiteEdadCierre";
        private const string SP_SEARCH_BAJAS_X_FALTAS_CIERRE = "usp_ReadprocBajasPorFaltasMesCierre";
        private const String SP_APLICA_BAJAS_TEMPORALES = "usp_UpdateAplicaBajaTemporal";
        private const String SP_VERIFICA_BAJAS_TEMPORALES = "usp_ReadBajaCount";
        private const String SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS = "usp_ReadprocGeneraBajasPorFaltas";
        /// <summary>
        /// This is the same string as SP_SEARCH_BAJAS_X_FALTAS_CIERRE. Editing only one of the two
        /// constants makes the two month-close faltas searches call different procedures.
        /// </summary>
        private const String SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS_MES_CIERRE = "usp_ReadprocBajasPorFaltasMesCierre";
        private const String SP_SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES = "usp_ReadMovivientoDiaNoLaborable";
        private const String SP_SEARCH_BAJAS_SYNC = "usp_ReadSyncBajas";
        private const String SP_UPDATE_BAJA_SYNC = "usp_UpdateSyncBajas";
        private const String SP_SEARCH_BAJAS_FIN_CICLO_ESCOLAR = "usp_ReadprocGeneraBajasPorFinCicloEscolar";
        #endregion

        /// <summary>
        /// Passes the connection and transaction to AbstractDao. Every command in this class is
        /// created through the inherited GetNewCommand. Nothing here commits, rolls back or closes
        /// them, so that work stays with whoever built the DAO.
        /// </summary>
        public BajasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// SP - Verifcia si existe una baja dentro de un periodo
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 COUNT_REVISA_ULTIMA_BAJA(BajaDto dto)
        {
            // Declared before the try so the catch can log it. If an SqlException is raised before
            // the call text is composed, the log line shows an empty call text.
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_REVISA_ULTIMA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));

                // This text is only for the log. The procedure receives the typed parameters
                // above, not this string. Dates are printed with ToShortDateString, so the logged
                // form follows the current culture, while the DateTime parameter itself does not
                // depend on culture.
                m_sSentencia = SP_REVISA_ULTIMA_BAJA + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 result = 0;
                // ExecuteScalar returns the first column of the first row. With no rows it yields
                // null, which Convert.ToInt64 turns into 0. A NULL value arrives as DBNull and
                // makes Convert.ToInt64 throw InvalidCastException. The SqlException handler below
                // does not catch or log that exception.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                // Logs the call text with the SQL error and rethrows, so the caller still sees the
                // failure and can decide what to do with its transaction.
                CommonLogger.EscribeLog("BajasDao - COUNT_REVISA_ULTIMA_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Obtener la última baja "definitiva" del infante
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public BajaDto GET_ULTIMA_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                BajaDto result = null;
                SqlCommand cmd = GetNewCommand(SP_GET_ULTIMA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                // The parameter names in this class vary by procedure, for example @p_CurpNino
                // here and @p_cCurpNino above. Each name must match the declaration of its own
                // procedure, so don't copy names from one method to another.
                cmd.Parameters.Add(NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));

                m_sSentencia = SP_GET_ULTIMA_BAJA + " @p_CurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int32 resultados = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                // One BajaDto is created before the loop and overwritten on every row. After the
                // loop it holds the values of the last row read, or its initial values if no row
                // came back.
                BajaDto item = new BajaDto();
                while (reader.Read())
                {
                    Int32 i = 0;

                    // Only column 0, the baja date, is read. The other properties keep whatever
                    // new BajaDto() gave them.
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);

                    resultados++;
                }
                // Closed before the return because, by default, an open SqlDataReader blocks any
                // other command on the same connection. The next DAO call on this transaction
                // would fail while it stays open.
                reader.Close();

                // Exactly one row is needed for a result. For example, one row returns item with
                // that row's date, while zero rows or three rows both return null. A caller
                // receiving null cannot tell whether there was no row or several.
                if (resultados == 1)
                    result = item;
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - GET_ULTIMA_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Buscar Consultas de Bajas
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_CONSULTA_BAJAS(BajaDto dto)
        {
            String m_sSentencia = "";

            try
            {
                // Sends only the CURP and collects every row the procedure returns for that child.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CONSULTA_BAJAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                m_sSentencia = SP_SEARCH_CONSULTA_BAJAS + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // Columns are read by position, not by name. The eleven assignments must follow
                // the procedure's column order, and inserting or swapping one line shifts every
                // later column into the wrong property.
                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    // A fresh DTO per row, so list entries don't share state, unlike the single
                    // reused item in GET_ULTIMA_BAJA.
                    BajaExtendedDto item = new BajaExtendedDto();

                    item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionSala = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaReingreso = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionTipoBaja = DBNullToNotNull.GetString(reader, i++);
                    item.sDescripcionMotivo = DBNullToNotNull.GetString(reader, i++);
                    item.sCveTipoBaja = DBNullToNotNull.GetString(reader, i++);
                    item.sCveMotivoBaja = DBNullToNotNull.GetString(reader, i++);
                    item.sObservaciones = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, i++);
                    item.iConsecutivo = DBNullToNotNull.GetInt(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                // With no matching rows this returns an empty list, not null, so callers can
                // iterate without a null check.
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_CONSULTA_BAJAS : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Verificar si el infante tiene baja definitiva
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 COUNT_REVISA_BAJA_DEFINITIVA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                // Takes only the CURP. No date is sent, so the procedure alone decides which bajas
                // it counts.
                SqlCommand cmd = GetNewCommand(SP_COUNT_REVISA_BAJA_DEFINITIVA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                m_sSentencia = SP_COUNT_REVISA_BAJA_DEFINITIVA + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 result = 0;
                // Follows the same scalar rules as COUNT_REVISA_ULTIMA_BAJA: no row gives 0, and a
                // NULL value throws an InvalidCastException that is not logged here.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - COUNT_REVISA_BAJA_DEFINITIVA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Verifica si existe un baja dentro de un intervalo
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 COUNT_REVISA_INTERVALO_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                // Sends the CURP and dFechaBaja. The interval checked around that date is defined
                // inside the procedure, not here.
                SqlCommand cmd = GetNewCommand(SP_COUNT_REVISA_INTERVALO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dfechabaja", SqlDbType.DateTime, dto.dFechaBaja));

                m_sSentencia = SP_COUNT_REVISA_INTERVALO_BAJA + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dfechabaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 result = 0;
                // Returns the raw count. No threshold is applied, so callers compare it with zero
                // or another limit themselves.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - COUNT_REVISA_INTERVALO_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Obtener el consecutivo de baja
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 GET_CONSECUTIVO_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                // Asks the procedure for a consecutive number for this CURP. This method only
                // reads the number and does not reserve it.
                SqlCommand cmd = GetNewCommand(SP_GET_CONSECUTIVO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                m_sSentencia = SP_GET_CONSECUTIVO_BAJA + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 result = 0;
                // The scalar is returned as Int64, while INSERT_BAJA and UPDATE_BAJA send
                // iConsecutivo as SqlDbType.Int. A caller that copies this value into the DTO must
                // narrow it to fit.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - GET_CONSECUTIVO_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// Metodo para revisar si el motivo de baja es Por Límite de Edad
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public String VALIDA_MOTIVO_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                // Sends the CURP and the candidate reason key in sCveMotivoBaja. The answer comes
                // back through an output parameter, not a result set.
                SqlCommand cmd = GetNewCommand(SP_VALIDA_MOTIVO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cMotivoBajaNino", SqlDbType.VarChar, dto.sCveMotivoBaja));

                // The output parameter is sized to 10 characters. A longer value set by the
                // procedure is cut to that length when it is read back into Value.
                SqlParameter parameter = new SqlParameter("@p_cMotivoBaja", SqlDbType.VarChar, 10);
                parameter.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(parameter);

                m_sSentencia = SP_VALIDA_MOTIVO_BAJA + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cMotivoBajaNino = " + (dto.sCveMotivoBaja == null ? "null" : dto.sCveMotivoBaja);

                // The affected-row count from ExecuteNonQuery is not used. The output parameter's
                // Value is filled only once execution completes, so it must be read after this
                // line.
                Int32 value = cmd.ExecuteNonQuery();
                Object result = parameter.Value;
                // Returns the procedure's output as text without checking it against any list. Its
                // meaning is set by the procedure and by whoever reads the string.
                return result.ToString();
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - VALIDA_MOTIVO_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Validar Baja por Sala y Tipo de Baja
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_VALIDA_BAJA_X_SALA_Y_TIPO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@Ps_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // Unlike the DateTime parameters elsewhere, this date is sent as VarChar text. It
                // is formatted with Strings.Format and Constants.sFormatoFechaIdiomaServidor, so
                // changing that constant changes what this procedure and SEARCH_REPORTE_BAJAS
                // receive.
                cmd.Parameters.Add(NewInputParameter("@Pd_FechaBaja", SqlDbType.VarChar, Strings.Format(dto.dFechaBaja, Constants.sFormatoFechaIdiomaServidor)));

                m_sSentencia = SP_VALIDA_BAJA_X_SALA_Y_TIPO_BAJA + " @Ps_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @Pd_FechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : Strings.Format(dto.dFechaBaja, Constants.sFormatoFechaIdiomaServidor));
                Boolean result = false;
                // Convert.ToBoolean turns a numeric scalar into false for 0 and true for any other
                // number. A null scalar, meaning no rows, becomes false.
                result = Convert.ToBoolean(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - VALIDA_BAJA_X_SALA_Y_TIPO_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Verifica si un infante tiene asistencias o no de acuerdo a una fecha determinada
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 COUNT_ASISTENCIAS(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                // Counts attendance for the CURP up to or around a reference date; the exact
                // comparison is inside the procedure.
                SqlCommand cmd = GetNewCommand(SP_COUNT_ASISTENCIAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));
                // The baja date is used as the attendance reference date and is passed under the
                // name @p_dFecha.
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFechaBaja));

                m_sSentencia = SP_COUNT_ASISTENCIAS + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dFecha = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 result = 0;
                // Raw count. Zero means the procedure found no attendance for that CURP and date.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - COUNT_ASISTENCIAS : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Verifica si una ausencia tiene justificación
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 COUNT_JUSTIFICACIONES(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_JUSTIFICACIONES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));
                // Sends the same CURP and dFechaBaja pair as COUNT_ASISTENCIAS, so both counts
                // refer to the same child and the same date.
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFechaBaja));

                m_sSentencia = SP_COUNT_JUSTIFICACIONES + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dFecha = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 result = 0;
                // Follows the same scalar conversion as the other counters: no row gives 0, and
                // any positive value is passed on unchanged.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - COUNT_JUSTIFICACIONES : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Registra la baja del infante
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean INSERT_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                // The consecutive number comes from the caller's dto. This method neither computes
                // nor checks it.
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cCveMotivoBaja", SqlDbType.VarChar, dto.sCveMotivoBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                // Observaciones is copied into the log text as typed, so whatever the user wrote
                // appears in full in any error log line for this call.
                m_sSentencia = SP_INSERT_BAJA + " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString()) + ", @p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja) + ", @p_cCveMotivoBaja = " + (dto.sCveMotivoBaja == null ? "null" : dto.sCveMotivoBaja) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones);
                Boolean result = false;
                // Returns true as soon as ExecuteNonQuery completes, whatever the affected-row
                // count. Failures surface only as the rethrown SqlException, so this method never
                // returns false.
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - INSERT_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Cuenta si existe baja posterior
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Int64 COUNT_EXISTE_BAJA_POSTERIOR(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_EXISTE_BAJA_POSTERIOR);
                cmd.CommandType = CommandType.StoredProcedure;
                // Only the CURP is sent. The reference point for "posterior" is decided inside the
                // procedure, not by any date from the dto.
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                m_sSentencia = SP_EXISTE_BAJA_POSTERIOR + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 result = 0;
                // The count is returned as is, and callers test it against zero to decide whether
                // a later baja exists.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - COUNT_EXISTE_BAJA_POSTERIOR : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Obtener la fecha máxima de baja del infante
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public BajaDto GET_MAX_FECHA_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                BajaDto result = null;
                SqlCommand cmd = GetNewCommand(SP_GET_MAX_FECHA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                m_sSentencia = SP_GET_MAX_FECHA_BAJA + " @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int32 resultados = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                // Same single-item pattern as GET_ULTIMA_BAJA: one DTO is overwritten row by row.
                BajaDto item = new BajaDto();
                while (reader.Read())
                {
                    Int32 i = 0;

                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);

                    resultados++;
                }
                reader.Close();

                // Returns the item only when exactly one row came back; zero or several rows give
                // null. A procedure that returns a single MAX value normally produces one row.
                if (resultados == 1)
                    result = item;
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - GET_MAX_FECHA_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        #endregion

        /// <summary>
        /// SP - Buscalr Bajas para Reporte
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_REPORTE_BAJAS(BajaExtendedDto dto)
        {
            String m_sSentencia = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_REPORTE_BAJAS);
                cmd.CommandType = CommandType.StoredProcedure;
                // The start and end of the range come from dFechaInicio and dFechaFin. Both are
                // sent as VarChar text in the server date format, not as DateTime, so the
                // procedure parses them.
                cmd.Parameters.Add(NewInputParameter("@p_cFechaBajaInicio", SqlDbType.VarChar, Strings.Format(dto.dFechaInicio, Constants.sFormatoFechaIdiomaServidor)));
                cmd.Parameters.Add(NewInputParameter("@p_cFechaBajaFinal", SqlDbType.VarChar, Strings.Format(dto.dFechaFin, Constants.sFormatoFechaIdiomaServidor)));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));

                // The logged dates use the same Strings.Format as the parameters, so the log shows
                // exactly the date text sent. A null date shows as null.
                m_sSentencia = SP_SEARCH_REPORTE_BAJAS + " @p_cFechaBajaInicio = " + (!dto.dFechaInicio.HasValue ? "null" : Strings.Format(dto.dFechaInicio, Constants.sFormatoFechaIdiomaServidor)) + ", @p_cFechaBajaFinal = " + (!dto.dFechaFin.HasValue ? "null" : Strings.Format(dto.dFechaFin, Constants.sFormatoFechaIdiomaServidor)) + ", @p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja);

                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    BajaExtendedDto item = new BajaExtendedDto();

                    // Eleven positional columns: consecutive, both surnames, name, CURP,
                    // inscription date, room, baja date, reingreso date and the two descriptions.
                    // Their order must match the procedure's output.
                    item.iConsecutivo = DBNullToNotNull.GetInt(reader, i++);
                    item.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    item.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    item.sNombre = DBNullToNotNull.GetString(reader, i++);
                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionSala = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaReingreso = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionTipoBaja = DBNullToNotNull.GetString(reader, i++);
                    item.sDescripcionMotivo = DBNullToNotNull.GetString(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_REPORTE_BAJAS : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Edita una baja
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_BAJA(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                // The parameters are added in a different order than in INSERT_BAJA. With
                // CommandType.StoredProcedure, SqlClient binds parameters by name, so only the
                // names must match the procedure.
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaReingreso", SqlDbType.DateTime, dto.dFechaReingreso));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cCveMotivoBaja", SqlDbType.VarChar, dto.sCveMotivoBaja));

                m_sSentencia = SP_UPDATE_BAJA + " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) + ", @p_dFechaReingreso = " + (!dto.dFechaReingreso.HasValue ? "null" : dto.dFechaReingreso.Value.ToShortDateString()) + ", @p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja) + ", @p_cCveMotivoBaja = " + (dto.sCveMotivoBaja == null ? "null" : dto.sCveMotivoBaja);
                Boolean result = false;
                // As in INSERT_BAJA, true only means no exception occurred. The affected-row count
                // is discarded, so an update that matched no row still returns true.
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - UPDATE_BAJA : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Buscalr Bajas para Reporte por Mes
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_BAJAS_BY_MES_ESTATUS(BajaExtendedDto dto)
        {
            String m_sSentencia = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_BY_MES_ESTATUS);
                cmd.CommandType = CommandType.StoredProcedure;
                // The month goes in as the string sMesBaja, not the numeric iMes used by the
                // month-close searches. The format expected inside that string is defined by the
                // procedure.
                cmd.Parameters.Add(NewInputParameter("@p_cMesBaja", SqlDbType.VarChar, dto.sMesBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.sCveEstatus));

                m_sSentencia = SP_SEARCH_BAJAS_BY_MES_ESTATUS + " @p_cMesBaja = " + (dto.sMesBaja == null ? "null" : dto.sMesBaja) + ", @p_cCveEstatus = " + (dto.sCveEstatus == null ? "null" : dto.sCveEstatus);
                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    BajaExtendedDto item = new BajaExtendedDto();

                    // Four positional columns: CURP, name, baja date and reason description. All
                    // other properties of each item stay unset.
                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.sNombre = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionMotivo = DBNullToNotNull.GetString(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_BY_MES_ESTATUS : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// SP - Buscalr Bajas Automáticas por Límite de Edad
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_BAJAS_X_LIMITE_EDAD(BajaExtendedDto dto)
        {
            String m_sSentencia = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_LIMITE_EDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                // Filters by delegation and unit keys plus a closing month and year.
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // iMes and iAnio are nullable numbers, but they are declared here as
                // SqlDbType.VarChar, so the procedure receives them as text parameters.
                cmd.Parameters.Add(NewInputParameter("@p_iMesCierre", SqlDbType.VarChar, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnioCierre", SqlDbType.VarChar, dto.iAnio));

                // Prints the nullable numbers with ToString. For example, iMes 3 is logged as
                // @p_iMesCierre = 3, and a missing value is logged as null.
                m_sSentencia = SP_SEARCH_BAJAS_X_LIMITE_EDAD + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_iMesCierre = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", @p_iAnioCierre = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());
                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    BajaExtendedDto item = new BajaExtendedDto();
                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.sFechaNacimiento = DBNullToNotNull.GetString(reader, i++);
                    item.sNSS = DBNullToNotNull.GetString(reader, i++);
                    // The smallint column is cast to Int32 before it is stored in
                    // iEsAseguradoDRARONO.
                    item.iEsAseguradoDRARONO = (Int32)DBNullToNotNull.GetSmallInt(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionMotivo = DBNullToNotNull.GetString(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_X_LIMITE_EDAD : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Buscalr Bajas Automáticas por Límite de Edad en un mes de cierre
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_BAJAS_X_LIMITE_EDAD_MES_CIERRE(BajaExtendedDto dto)
        {
            String m_sSentencia = "";

            try
            {
                // Uses the same four parameters, with the same VarChar types, and the same
                // seven-column mapping as SEARCH_BAJAS_X_LIMITE_EDAD. Only the procedure differs,
                // so keep both mappings in step if either result set changes.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_LIMITE_EDAD_MES_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_iMesCierre", SqlDbType.VarChar, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnioCierre", SqlDbType.VarChar, dto.iAnio));

                m_sSentencia = SP_SEARCH_BAJAS_X_LIMITE_EDAD_MES_CIERRE + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_iMesCierre = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", @p_iAnioCierre = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());
                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    BajaExtendedDto item = new BajaExtendedDto();

                    // Positional order: CURP, birth date as text, NSS, the smallint flag, baja
                    // date, inscription date and reason description.
                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.sFechaNacimiento = DBNullToNotNull.GetString(reader, i++);
                    item.sNSS = DBNullToNotNull.GetString(reader, i++);
                    item.iEsAseguradoDRARONO = (Int32)DBNullToNotNull.GetSmallInt(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sDescripcionMotivo = DBNullToNotNull.GetString(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_X_LIMITE_EDAD_MES_CIERRE : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        // CU 2.2.14.2.18
        public List<BajaExtendedDto> SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE(BajaExtendedDto dto)
        {
            // psQuery plays the same role that m_sSentencia plays in the other methods: it holds
            // the call text written to the log on SqlException.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;

                // NewInputParameter is called through the AbstractDao type name, which only
                // compiles because it is a static member of the base class.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMesCierre", SqlDbType.VarChar, dto.iMes));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iAnioCierre", SqlDbType.VarChar, dto.iAnio));

                // Para la bitácora
                psQuery = $"{SP_SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE} " +
                            "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " +
                            "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", " +
                            "@p_iMesCierre = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", " +
                            "@p_iAnioCierre = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());

                // This is the third age-limit month-close query. Its parameters and seven-column
                // layout match the two methods above, and each row maps by position into a new
                // DTO.
                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

                while (lector.Read())
                {
                    BajaExtendedDto baja;
                    int i = 0;
                    baja = new BajaExtendedDto();

                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    // Birth date is kept as the string the database returns, without conversion to
                    // a date.
                    baja.sFechaNacimiento = DBNullToNotNull.GetString(lector, i++);     // Aqui me llega el string directo de la base, por eso no convierto a fecha
                    baja.sNSS = DBNullToNotNull.GetString(lector, i++);
                    baja.iEsAseguradoDRARONO = DBNullToNotNull.GetSmallInt(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionMotivo = DBNullToNotNull.GetString(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        // CU 2.2.14.2.17
        public List<BajaExtendedDto> SEARCH_BAJAS_X_FALTAS_CIERRE(BajaExtendedDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_FALTAS_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;

                // Month and year are sent as Int here, while the age-limit searches send the same
                // DTO values as VarChar.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                // Para la bitácora
                psQuery = $"{SP_SEARCH_BAJAS_X_FALTAS_CIERRE} " +
                            "@p_iMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", " +
                            "@p_iAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

                while (lector.Read())
                {
                    BajaExtendedDto baja;
                    int i = 0;
                    baja = new BajaExtendedDto();

                    // Three positional columns: CURP, baja date and inscription date. The other
                    // DTO properties stay unset.
                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_X_FALTAS_CIERRE : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }

        /// <summary>
        /// SP - Buscar Bajas Automáticas por Faltas Consecutivas
        /// </summary>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS()
        {
            String m_sSentencia = "";
            try
            {
                // Takes no parameters, so the procedure alone decides the period and the children
                // it returns.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS);
                cmd.CommandType = CommandType.StoredProcedure;

                // With no parameters, the logged call text is just the procedure name.
                m_sSentencia = SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS;

                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    BajaExtendedDto item = new BajaExtendedDto();

                    // Same three-column layout as the other faltas searches: CURP, baja date,
                    // inscription date.
                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Buscar Bajas Automáticas por Faltas Consecutivas en un mes de cierre
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BajaExtendedDto> SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS_MES_CIERRE(BajaExtendedDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS_MES_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;
                // Sends the same Int month and year pair as SEARCH_BAJAS_X_FALTAS_CIERRE, to the
                // same procedure name.
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                m_sSentencia = SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS_MES_CIERRE + " @p_iMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", @p_iAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());

                // Mapping and result are identical to SEARCH_BAJAS_X_FALTAS_CIERRE; the two
                // methods differ only in their log prefix.
                SqlDataReader reader = cmd.ExecuteReader();
                List<BajaExtendedDto> list = new List<BajaExtendedDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    BajaExtendedDto item = new BajaExtendedDto();

                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);

                    list.Add(item);
                }
                reader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_X_FALTAS_COSECUTIVAS_MES_CIERRE : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }


        /// <summary>
        /// Runs the end-of-school-year procedure with origin 1 and maps CURP, baja date and
        /// inscription date by position. The command is created outside the try, so only failures
        /// from ExecuteReader onward are logged here.
        /// </summary>
        public List<BajaExtendedDto> SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR()
        {
            String m_sSentencia = "";
			SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_FIN_CICLO_ESCOLAR);
			cmd.CommandType = CommandType.StoredProcedure;
			// The TinyInt 1 is the only input and the only difference from
			// SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR_MES_CIERRE, which sends 2. What each value selects
			// is decided by the procedure.
			cmd.Parameters.Add(NewInputParameter("@p_cOrigenEjecusion", SqlDbType.TinyInt, 1));

            m_sSentencia = SP_SEARCH_BAJAS_FIN_CICLO_ESCOLAR + " @p_cOrigenEjecusion = " + 1.ToString();

			// Declared outside the try and initialised to null so the catch can tell whether a
			// reader was ever opened.
			SqlDataReader reader = null;

			try
            {				
				reader = cmd.ExecuteReader();
				List<BajaExtendedDto> list = new List<BajaExtendedDto>();
				while(reader.Read())
				{
					Int32 i = 0;
					BajaExtendedDto item = new BajaExtendedDto();
					item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
					item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
					item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
					list.Add(item);
				}
				reader.Close();
				return list;
			}catch(SqlException e)
            {
				// Closes a reader left open by a failure during reading before logging. This frees
				// the connection for the caller's next command on the same transaction.
				if (reader != null)
					reader.Close();
				CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR : " + m_sSentencia + " | Error: " + e.Message);
				throw e;
			}
        }


		/// <summary>
		/// Runs the same end-of-school-year procedure as SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR, but with
		/// origin 2. The reader handling, three-column mapping and logging are the same.
		/// </summary>
		public List<BajaExtendedDto> SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR_MES_CIERRE()
        {
			String m_sSentencia = "";
			SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_FIN_CICLO_ESCOLAR);
			cmd.CommandType = CommandType.StoredProcedure;
			// The value 2 is the only thing separating this method from the origin-1 call above.
			// Changing it changes which branch of the shared procedure runs.
			cmd.Parameters.Add(NewInputParameter("@p_cOrigenEjecusion", SqlDbType.TinyInt, 2));

			m_sSentencia = SP_SEARCH_BAJAS_FIN_CICLO_ESCOLAR + " @p_cOrigenEjecusion = " + 2.ToString();

			SqlDataReader reader = null;

			try
			{
				reader = cmd.ExecuteReader();
				List<BajaExtendedDto> list = new List<BajaExtendedDto>();
				while (reader.Read())
				{
					Int32 i = 0;
					BajaExtendedDto item = new BajaExtendedDto();
					item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
					item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
					item.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
					list.Add(item);
				}
				reader.Close();
				return list;
			}
			catch (SqlException e)
			{
				// The reader is null if ExecuteReader itself failed. In that case there is nothing
				// to close and only the log and rethrow happen.
				if (reader != null)
					reader.Close();
				CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR_MES_CIERRE : " + m_sSentencia + " | Error: " + e.Message);
				throw e;
			}
		}

        /// <summary>
        /// SP - Aplicar las bajas temporales
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean APLICA_BAJAS_TEMPORALES(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_APLICA_BAJAS_TEMPORALES);
                cmd.CommandType = CommandType.StoredProcedure;
                // Applies changes in bulk. Only the tipo key and the reingreso date are sent, with
                // no CURP, so the procedure selects every affected row itself.
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaReingreso", SqlDbType.DateTime, dto.dFechaReingreso));

                m_sSentencia = SP_APLICA_BAJAS_TEMPORALES + " @p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja) + ", @p_dFechaReingreso = " + (!dto.dFechaReingreso.HasValue ? "null" : dto.dFechaReingreso.Value.ToShortDateString());
                Boolean result = false;
                // Returns true once the procedure finishes without an SqlException. How many bajas
                // were applied is not reported.
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - APLICA_BAJAS_TEMPORALES : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        /// SP - Verficar si existen bajas temporales
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean VERIFICA_BAJAS_TEMPORALES(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                Boolean result = false;
                SqlCommand cmd = GetNewCommand(SP_VERIFICA_BAJAS_TEMPORALES);
                cmd.CommandType = CommandType.StoredProcedure;
                // Sends the same tipo and reingreso date as APLICA_BAJAS_TEMPORALES, listed in the
                // opposite order. Binding is by name, so the order does not matter.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaReingreso", SqlDbType.DateTime, dto.dFechaReingreso));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));

                m_sSentencia = SP_VERIFICA_BAJAS_TEMPORALES + " @p_dFechaReingreso = " + (!dto.dFechaReingreso.HasValue ? "null" : dto.dFechaReingreso.Value.ToShortDateString()) + ", @p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja);

                // The count is narrowed with Convert.ToInt16. A null scalar becomes 0, and a count
                // above 32767 throws OverflowException, which this handler does not catch.
                int temporales = Convert.ToInt16(cmd.ExecuteScalar());
                // Any positive count gives true. Zero or a negative value gives false. For
                // example, a scalar of 4 returns true and no rows returns false.
                if (temporales > 0)
                    result = true;
                else
                    result = false;

                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - VERIFICA_BAJAS_TEMPORALES : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Reads movements on non-working days for a month and year. Unlike its neighbours it has
        /// no try/catch and builds no log text, so an SqlException reaches the caller without a
        /// CommonLogger entry.
        /// </summary>
        public List<BajaExtendedDto> SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES(BajaExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES);
            cmd.CommandType = CommandType.StoredProcedure;
            // Uses @Pi_ parameter names. Month and year are again declared VarChar though the DTO
            // holds numbers.
            cmd.Parameters.Add(NewInputParameter("@Pi_Mes", SqlDbType.VarChar, dto.iMes));
            cmd.Parameters.Add(NewInputParameter("@Pi_Anio", SqlDbType.VarChar, dto.iAnio));

            SqlDataReader reader = cmd.ExecuteReader();
            List<BajaExtendedDto> list = new List<BajaExtendedDto>();
            while (reader.Read())
            {
                Int32 i = 0;
                BajaExtendedDto item = new BajaExtendedDto();
                // Five positional columns: CURP, name, room, date and movement description. They
                // go into sDescSala and sDescMoviemiento rather than the sDescripcion properties
                // used by the other readers.
                item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                item.sNombre = DBNullToNotNull.GetString(reader, i++);
                item.sDescSala = DBNullToNotNull.GetString(reader, i++);
                item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                item.sDescMoviemiento = DBNullToNotNull.GetString(reader, i++);
                list.Add(item);
            }
            reader.Close();
            return list;
        }

        #region Sincronizar Bajas
        /// <summary>
        /// SP - Buscar bajas para sincronizar
        /// </summary>
        /// <returns></returns>
        public List<BajaDto> SEARCH_BAJAS_SYNC()
        {
            String m_sSentencia = "";
            // The command is built before the try, so a failure while creating it is not logged by
            // this method.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            m_sSentencia = SP_SEARCH_BAJAS_SYNC;

            // Declared outside the try so the finally block can close the reader whether the
            // method returns a list or throws.
            SqlDataReader reader = null;
            try
            {
                reader = cmd.ExecuteReader();
                List<BajaDto> list = new List<BajaDto>();
                while (reader.Read())
                {
                    Int32 i = 0;
                    // Each row is created as a BajaExtendedDto but stored as BajaDto. Casting to
                    // the extended type works, but only BajaDto properties are filled.
                    BajaDto item = new BajaExtendedDto();

                    item.iConsecutivo = DBNullToNotNull.GetInt(reader, i++);
                    item.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    item.dFechaReingreso = DBNullToNotNull.GetDateTime(reader, i++);
                    item.dFechaBaja = DBNullToNotNull.GetDateTime(reader, i++);
                    item.sCveTipoBaja = DBNullToNotNull.GetString(reader, i++);
                    item.sCveMotivoBaja = DBNullToNotNull.GetString(reader, i++);
                    item.sObservaciones = DBNullToNotNull.GetString(reader, i++);
                    // The eighth column, read as a bool into bEnviar.
                    item.bEnviar = DBNullToNotNull.GetBool(reader, i++);

                    list.Add(item);
                }

                // The method returns without an explicit Close. The finally block below closes the
                // reader after the list is handed back.
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - SEARCH_BAJAS_SYNC : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
            finally
            {
                // The IsClosed check makes closing safe to run on every path, including when
                // ExecuteReader failed and reader is still null.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// SP - Actulizar baja sincronizada
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_BAJA_SYNC(BajaDto dto)
        {
            String m_sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_BAJA_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                // Marks one baja, identified by consecutive number and CURP, as synchronized.
                cmd.Parameters.Add(NewInputParameter("@pConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                m_sSentencia = SP_UPDATE_BAJA_SYNC + " @p_iConsecutivo = " +( !dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString() ) +  ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) ;
                Boolean result = false;
                // Returns true when ExecuteNonQuery completes. The affected-row count is ignored,
                // so a pair that matches nothing still returns true.
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("BajasDao - UPDATE_BAJA_SYNC : " + m_sSentencia + " | Error: " + e.Message);
                // Unlike the other methods, this replaces the SqlException with a plain Exception
                // carrying the same text. Callers catching only SqlException will not catch it.
                throw new Exception("BajasDao - UPDATE_BAJA_SYNC : " + m_sSentencia + " | Error: " + e.Message);
            }
        }
        #endregion

        /// <summary>
        /// A private procedure-name constant like the others in the Strings region, declared here
        /// next to the only method that uses it.
        /// </summary>
        private const string SP_READ_OBTIENE_BAJAS_PERDIDA_DERECHOS = "usp_InscripcionReadBajaPorPerdidaDeDerechos";
        /// <summary>
        /// SP que consulta si el niño tiene bajas definitivas por perdida de derechos
        /// </summary>
        /// <param name="curpNino">Curp del niño a consultar</param>
        /// <returns>
        /// 0:No tiene bajas por pérdida de derechos
        /// 1:Si tiene bajas por pérdida de derechos
        /// </returns>
        public int ConsultaBajasPorPedidaDerechos(string curpNino)
        {
            string m_sSentencia = string.Empty;
            try
            {
                // Takes the CURP directly as a string rather than a DTO, and sends it as the only
                // parameter.
                SqlCommand cmd = GetNewCommand(SP_READ_OBTIENE_BAJAS_PERDIDA_DERECHOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, curpNino));

                // A non-empty CURP is wrapped in quotes in the log text, so ABC is logged as
                // @p_cCURPNino = 'ABC'. A null or empty CURP is logged with the word null.
                m_sSentencia = SP_READ_OBTIENE_BAJAS_PERDIDA_DERECHOS + " @p_cCURPNino = '" + (string.IsNullOrEmpty(curpNino) ? "null" : curpNino + "'");

                int result = 0;
                // Convert.ToInt32 turns a missing row into 0. The summary lists 0 and 1, but any
                // integer the procedure returns is passed through unchanged.
                result = Convert.ToInt32(cmd.ExecuteScalar());
                return result;
            }
            catch (SqlException e)
            {
                // Logs the call text and rethrows the SqlException, as most methods in this class
                // do.
                CommonLogger.EscribeLog("BajasDao - ConsultaBajasPorPedidaDerechos : " + m_sSentencia + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
