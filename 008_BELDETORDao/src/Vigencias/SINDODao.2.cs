/*
 * Runs the stored procedures that check a validity status (vigencia) for a room, for enrolled
 * people and for a single NSS, and turns their rows into AseguradoExtendedDto objects. Each method
 * follows the same path: build a command with GetNewCommand on the connection and transaction
 * given to the constructor, add input parameters taken from a VigenciaDto, run it, and copy each
 * row's columns by position. Four of the methods share usp_ReadVigencias, and the caller's
 * dto.iOpcion sets the result shape the procedure returns. A SqlException is written to
 * CommonLogger together with a readable text form of the call and then thrown again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System.Globalization;

namespace BELDETOR.Dao.Vigencias
{
    /// <summary>
    /// The class keeps no state between calls, and each method creates its own command. Methods
    /// that read rows close their reader before returning, so they can be called one after another
    /// on the same connection.
    /// </summary>
    public class SINDODao : AbstractDao
    {
        /// <summary>
        /// Atributo que almacena Store verificar la vigencia de sala de Guarderia Vecinal
        /// </summary>
        private const string SP_SEARCH_VERIFICA_VIGENCIA_SALA = "usp_ReadVerificacionSala";

        /// <summary>
        /// Atributo que almacena Store verificar la vigencia de los inscritos
        /// </summary>
        private const string SP_GET_VERIFICA_VIGENCIA_INSCRITOS = "usp_ReadVigencias";

        /// <summary>
        /// Atributo que almacena Store para obtener el resultado de la verificación de vigencia de sala
        /// </summary>
        private const string SP_SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA = "usp_ReadVerificacionSalaRes";

        /// <summary>
        /// Atributo que almacena Store verificar la vigencia de tramites de las beneficiarias
        /// </summary>
        private const string SP_GET_VERIFICA_VIGENCIA_TRAMITE = "usp_ReadVigenciaSolicitudesTramite";

        /// <summary>
        /// The connection and transaction are only passed on to AbstractDao. Commit and rollback
        /// are left to whoever owns the transaction.
        /// </summary>
        public SINDODao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Método con el que verificamos la vigencia de sala de Guarderia Vecinal
        /// </summary>
        /// <returns>Una lista de vigencias</returns>
        public List<AseguradoExtendedDto> SEARCH_VERIFICA_VIGENCIA_SALA(VigenciaDto dto)
        {
            // The query text is declared outside the try so the catch block can log it. If the
            // failure happens before it is assigned, the log shows an empty query.
            string query = String.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_VERIFICA_VIGENCIA_SALA);
                command.CommandType = CommandType.StoredProcedure;
                // The month is converted with ToString and sent as VarChar, not as a number.
                command.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.sEstatusSolicitud));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iMes.ToString()));
                // This text exists only for the error log. With sEstatusSolicitud null, sSala "12"
                // and iMes 3, it reads "usp_ReadVerificacionSala @p_cCveEstatus = null,
                // @p_cCveNumeroSala = 12, @p_cMesIngreso = 3".
                query = "usp_ReadVerificacionSala " + "@p_cCveEstatus = " + (dto.sEstatusSolicitud == null ? "null" : dto.sEstatusSolicitud) + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) + ", @p_cMesIngreso = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) + "";
                SqlDataReader reader = command.ExecuteReader();
                List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto extendedDto;
                while (reader.Read())
                {
                    // Columns are read by position with a counter that starts again at zero for
                    // each row. The order of these assignments must therefore match the
                    // procedure's column order, and inserting or moving a column shifts every
                    // field after it.
                    int i = 0;
                    extendedDto = new AseguradoExtendedDto();
                    extendedDto.sDescEstatus = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sDescEstatusSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNSS = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombre = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.dFechaBajaSINDO = Convert.ToDateTime(DBNullToNotNull.GetDateTime(reader, i++));
                    extendedDto.sDelegacionSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreNino = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreAseguradoSINDO = DBNullToNotNull.GetString(reader, i++);
                    // This is the tenth column (ordinal 9). This layout has sNombreAseguradoSINDO
                    // at ordinal 8, before it.
                    extendedDto.sTipoTutor = DBNullToNotNull.GetString(reader, i++);
                    list.Add(extendedDto);
                }
                // The reader is closed before the list is returned. An empty result set gives an
                // empty list, not null.
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught here. A failed conversion of a column value passes
                // through without being logged.
                CommonLogger.EscribeLog("SINDODao - SEARCH_VERIFICA_VIGENCIA_SALA : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método con el que verificamos la vigencia de los inscritos (7)
        /// </summary>
        /// <returns>Una lista de vigencias</returns>
        public List<AseguradoExtendedDto> SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7(VigenciaDto dto)
        {
            string query = String.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                // The option number comes from dto.iOpcion and this method does not set it. The
                // caller must set the option whose result has the nine-column layout read below,
                // or the values will land in the wrong fields.
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // Text used only for logging. Missing strings appear as the word null.
                query = "usp_ReadVigencias " + "@p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString()) +
                    ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad) +
                    ",@p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) +
                    ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) +
                    ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString()) +
                    ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                SqlDataReader reader = command.ExecuteReader();
                List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto extendedDto;
                CultureInfo provider = new CultureInfo("es-MX");
                // The CultureInfo created above is not used in this loop.
                while (reader.Read())
                {
                    int i = 0;
                    extendedDto = new AseguradoExtendedDto();
                    extendedDto.sDescEstatus = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sDescEstatusSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNSS = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombre = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, i++);
                    extendedDto.sDelegacionSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreNino = DBNullToNotNull.GetString(reader, i++);
                    // Unlike SEARCH_VERIFICA_VIGENCIA_SALA, there is no sNombreAseguradoSINDO
                    // column here. sTipoTutor is therefore the ninth column (ordinal 8), not the
                    // tenth.
                    extendedDto.sTipoTutor = DBNullToNotNull.GetString(reader, i++);
                    list.Add(extendedDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7 : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método con el que verificamos la vigencia de los inscritos (5)
        /// </summary>
        /// <returns>Una lista de vigencias</returns>
        public List<AseguradoExtendedDto> SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5(VigenciaDto dto)
        {
            string query = String.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                // Same procedure and the same seven parameters as
                // SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7. Only the expected result layout differs,
                // and that depends on the option value the caller puts in dto.iOpcion.
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                query = "usp_ReadVigencias " + "@p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString()) +
                    ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad) +
                    ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) +
                    ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) +
                    ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString()) +
                    ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                SqlDataReader reader = command.ExecuteReader();
                List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto extendedDto;
                CultureInfo provider = new CultureInfo("es-MX");
                while (reader.Read())
                {
                    int i = 0;
                    extendedDto = new AseguradoExtendedDto();
                    // Reads a fourteen-column layout that starts with the child's CURP and name.
                    // It is the same layout as in SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA, so a
                    // change to one column order affects both readers.
                    extendedDto.sCurpNino = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreNino = DBNullToNotNull.GetString(reader, i++);
                    // The status key is read as a small integer at ordinal 2. A column of another
                    // type would fail here.
                    extendedDto.siCveEstatus = DBNullToNotNull.GetSmallInt(reader, i++);
                    extendedDto.sDescEstatus = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNSS = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombre = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreAseguradoSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sDelegacionSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(reader, i++);
                    // The two dates sit at ordinals 9 and 10. The registro patronal at ordinal 12
                    // is separate from the SINDO one at ordinal 8.
                    extendedDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, i++);
                    extendedDto.dUltimoDiaServicio = DBNullToNotNull.GetDateTime(reader, i++);
                    extendedDto.sDescEstatusSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sRegistroPatronal = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sTipoTutor = DBNullToNotNull.GetString(reader, i++);
                    list.Add(extendedDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                // The method name in this log message is written the same way as the method's own
                // name.
                CommonLogger.EscribeLog("SINDODao - SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5 : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método con el que verificamos la vigencia de los inscritos (9)
        /// </summary>
        /// <returns>Una lista de vigencias</returns>
        public List<AseguradoExtendedDto> SAERCH_VERIFICA_VIGENCIA_INSCRITOS_9(VigenciaDto dto)
        {
            string query = String.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                // The parameter set is identical to the other usp_ReadVigencias readers. The
                // result is read as one column per row.
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                query = "usp_ReadVigencias " + "@p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString()) +
                    ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad) +
                    ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) +
                    ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) +
                    ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString()) +
                    ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                SqlDataReader reader = command.ExecuteReader();
                List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto extendedDto;
                CultureInfo provider = new CultureInfo("es-MX");
                while (reader.Read())
                {
                    int i = 0;
                    extendedDto = new AseguradoExtendedDto();
                    // Only the first column, the child's CURP, is copied. Any other columns the
                    // procedure returns are ignored, and every other field keeps the value
                    // AseguradoExtendedDto gives it at construction.
                    extendedDto.sCurpNino = DBNullToNotNull.GetString(reader, i++);

                    list.Add(extendedDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SAERCH_VERIFICA_VIGENCIA_INSCRITOS_9 : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método con el que verificamos el resultado de la vigencia de sala de Guarderia Vecinal
        /// </summary>
        /// <returns>Una lista de vigencias</returns>
        public List<AseguradoExtendedDto> SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA(VigenciaDto dto)
        {
            string query = String.Empty;
            try
            {
                // This is a different procedure from SEARCH_VERIFICA_VIGENCIA_SALA but takes the
                // same three inputs. Its rows use the fourteen-column layout, not the ten-column
                // one.
                SqlCommand command = GetNewCommand(SP_SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.sEstatusSolicitud));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iMes.ToString()));
                query = "usp_ReadVerificacionSalaRes " + "@p_cCveEstatus = " + (dto.sEstatusSolicitud == null ? "null" : dto.sEstatusSolicitud) + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) + ", @p_cMesIngreso = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) + "";
                SqlDataReader reader = command.ExecuteReader();
                List<AseguradoExtendedDto> list = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto extendedDto;
                while (reader.Read())
                {
                    int i = 0;
                    extendedDto = new AseguradoExtendedDto();
                    // The column order must stay the same as in
                    // SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5, which reads the same fourteen fields
                    // in the same positions.
                    extendedDto.sCurpNino = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreNino = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.siCveEstatus = DBNullToNotNull.GetSmallInt(reader, i++);
                    extendedDto.sDescEstatus = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNSS = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombre = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sNombreAseguradoSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sDelegacionSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, i++);
                    extendedDto.dUltimoDiaServicio = DBNullToNotNull.GetDateTime(reader, i++);
                    extendedDto.sDescEstatusSINDO = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sRegistroPatronal = DBNullToNotNull.GetString(reader, i++);
                    extendedDto.sTipoTutor = DBNullToNotNull.GetString(reader, i++);
                    list.Add(extendedDto);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método con el que verificamos la vigencia de los inscritos (4)
        /// </summary>
        /// <returns>Un bool que confirma el proceso</returns>
        public Boolean GET_VERIFICA_VIGENCIA_INSCRITOS_4(VigenciaDto dto)
        {
            string query = String.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                // This call sends six parameters; @p_cNSS is not added, unlike the other
                // usp_ReadVigencias calls.
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                // The logged text also leaves out the NSS, so it matches the parameters actually
                // sent.
                query = "usp_ReadVigencias " + "@p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString()) +
                    ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad) +
                    ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) +
                    ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) +
                    ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString());
                bool result = false;
                // The procedure runs with ExecuteNonQuery, so any rows it returns are discarded.
                // The method returns true whenever the call completes, whatever rowsAffected
                // holds.
                int rowsAffected = command.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - GET_VERIFICA_VIGENCIA_INSCRITOS_4 : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método con el que obtenemos la vigencia por cuenta de trámite de las guarderias vecinales 
        /// </summary>
        /// <param name="dto">Datos de la vigencia a consultar</param>
        /// <returns>La vigencia del beneficiario</returns>
        public AseguradoExtendedDto GET_VERIFICA_VIGENCIA_TRAMITE(VigenciaDto dto)
        {
            string query = String.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_TRAMITE);
                command.CommandType = CommandType.StoredProcedure;
                // The NSS is the only input to this procedure.
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // The NSS is appended directly, so a null NSS shows as nothing after the equals
                // sign instead of the word null.
                query = "usp_ReadVigenciaSolicitudesTramite "
                    + "@p_cNSS = " + dto.sNSS;

                SqlDataReader reader = command.ExecuteReader();
                // One dto is reused for every row. If several rows come back, the last one's
                // values overwrite the earlier ones, and an empty result returns a dto with only
                // its default values, never null.
                AseguradoExtendedDto listVigenciaBeneficiario = new AseguradoExtendedDto();
                while (reader.Read())
                {
                    int i = 0;
                    listVigenciaBeneficiario.sNSS = DBNullToNotNull.GetString(reader, i++);
                    listVigenciaBeneficiario.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, i++);
                    // The tutor type id at ordinal 2 is read with GetInt16, unlike the small-int
                    // status read with GetSmallInt in the list methods.
                    listVigenciaBeneficiario.iIdCatTipoTutor = DBNullToNotNull.GetInt16(reader, i++);
                    listVigenciaBeneficiario.sMatricula = DBNullToNotNull.GetString(reader, i++);
                }

                reader.Close();
                return listVigenciaBeneficiario;
            }
            catch (SqlException ex)
            {
                // Logs the rendered call, including the NSS, before the exception is thrown again
                // to the caller.
                CommonLogger.EscribeLog("SINDODao - GET_VERIFICA_VIGENCIA_TRAMITE : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
