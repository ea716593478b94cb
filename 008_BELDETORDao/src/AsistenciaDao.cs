/*
 * Wraps a set of attendance stored procedures, one method each, and runs them on the SqlConnection
 * and SqlTransaction that the caller passes to the constructor. Each method gets a command for one
 * procedure from the base class and binds DTO fields as input parameters. It then reads rows into
 * new DTOs by column position, reads a single scalar, or executes with no result set. Before
 * running, each method builds a text copy of the call, so that a SqlException can be logged with
 * its arguments and then rethrown, either as is or wrapped in a plain Exception. Apart from its
 * procedure-name constants, the class declares no state of its own.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Attendance data access. Each public method calls one procedure named in the constants below,
    /// through the connection and transaction given at construction.
    /// </summary>
    public class AsistenciaDao:AbstractDao
    {
        /// <summary>
        /// Procedure names for the methods below. Changing one here changes which procedure the
        /// matching method runs, and most methods also copy the name into their log text.
        /// </summary>
        private const string SP_SEARCH_ASISTENCIA_BY_LLAVES = "usp_ReadAsistenciaGetByLlaves";
        private const string SP_GET_HORA_BY_CURP = "usp_ReadAsistenciasHora";
        private const string SP_GET_TOTAL_ENTRADAS_SALIDAS = "usp_ReadAsistenciasTotalEntradasSalidas";
        private const string SP_CREATE_OIDCLAVE_ASISTENCIA = "usp_ReadAsistenciasOIDClave";
        private const string SP_INSERT_ASISTENCIA = "usp_CreateAsistencias";
        private const string SP_SEARCH_ENTRADAS = "usp_ReadEntradas";
        private const string SP_SEARCH_SALIDAS = "usp_ReadSalidas";
        private const string SP_GET_ASISTENCIA_BY_CURP_FECHA = "usp_ReadAsistenciasCurpFecha";
        private const string SP_SEARCH_ALARMA_SIN_SALIDAS_CIERRE = "usp_ReadAsitenciasSinSalidasCierre";
        private const string SP_SEARCH_ALARMA_SIN_SALIDAS = "usp_ReadAsitenciasSinSalidas";
        private const string SP_SEARCH_ALARMA_FALTAS = "usp_ReadNinosConFaltasConsecutivas";
        private const string SP_GET_ASIST_INCOMPLETAS_CURP = "usp_ReadAsitenciasSinSalidasBaja";
        private const string SP_VERIFY_IS_GUARDERIA_NUEVA = "usp_Pca_VerifyIsGuarderiaNueva";
        private const string SP_SEARCH_ASISTENCIAS = "usp_Pca_ReadAsistencia";
        
        /// <summary>
        /// Procedures used by the sync pair, SEARCH_ASISTENCIAS_SYNC and UPDATE_ASISTENCIA_SYNC.
        /// </summary>
        private const string SP_SEARCH_ASISTENCIAS_SYNC = "usp_ReadSyncAsistencias";
        private const string SP_UPDATE_ASISTENCIAS_SYNC = "usp_UpdateSyncAsistencias";
        private const string SP_GET_ULTIMA_ASISTENCIA_MES = "usp_ReadUltimaAsistenciaMes";
        private const string SP_SEARCH_ASISTENCIA_POR_FECHA = "usp_ReadAsistenciaPorFecha";
        private const string SP_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION = "usp_ReadAsistenciaFechaJustificacion";

        /// <summary>
        /// The caller owns the connection and transaction. Both go straight to AbstractDao, and
        /// nothing in this class opens, commits or disposes them.
        /// </summary>
        public AsistenciaDao(
            SqlConnection sqlConnection,
            SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { 
        
        }

        /// <summary>
        /// Busca asistencia por llaves
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<AsistenciaExtendedDto> SEARCH_ASISTENCIA_BY_LLAVES(AsistenciaExtendedDto dto)
        {
            // Declared outside the try so the catch block can log it. It is still empty if the
            // failure happens before the call text is built.
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ASISTENCIA_BY_LLAVES);
                cmd.CommandType = CommandType.StoredProcedure;
                // Parameter names must match the names the procedure declares, since they are
                // bound by name and not by position.
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.VarChar, dto.sCveSala));
                cmd.Parameters.Add(NewInputParameter("@p_CveTurno", SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                // Used only in the error log; the values actually sent are the parameters above.
                // Null fields print as the word null, and the date prints in the current culture's
                // short format with no time part.
                str = SP_SEARCH_ASISTENCIA_BY_LLAVES
                                + " @p_CveNumeroSala = " + (dto.sCveSala == null ? "null" : dto.sCveSala)
                                + ", @p_CveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno)
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString())
                                + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                // The reader stays open through the loop and is closed only after every row has
                // been mapped.
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();
                while (dr.Read())
                {
                    // Columns are read by position, so the procedure must return child name, CURP,
                    // entry time, entry sequence, exit time and exit sequence in exactly this
                    // order. Reordering its SELECT would silently move values into the wrong
                    // fields.
                    int i = 0;
                    // A fresh DTO is built for each row. Only the local parameter variable is
                    // reassigned, so the object the caller passed in is not changed by the loop.
                    dto = new AsistenciaExtendedDto();
                    dto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sHoraEntrada = DBNullToNotNull.GetString(dr, i++);
                    dto.iSecEntrada = DBNullToNotNull.GetInt(dr, i++);
                    dto.sHoraSalida = DBNullToNotNull.GetString(dr, i++);
                    dto.iSecSalida = DBNullToNotNull.GetInt(dr, i++);
                    result.Add(dto);
                }
                // If no rows come back, the method returns an empty list, not null.
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - INSERT : " + str.ToString() + " | Error: " + re.Message);
                // Rethrown after logging, so the caller still receives the database failure.
                throw re;
            }
        }

        /// <summary>
        /// Devuelve la hora por CURP y fecha
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public string GET_HORA_BY_CURP(AsistenciaDto dto)
        {
            string str = "";
            try
            {
                // Only the child's CURP and the date are sent to this procedure.
                SqlCommand cmd = GetNewCommand(SP_GET_HORA_BY_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                str = SP_GET_HORA_BY_CURP
                                + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString()); 
                
                string result = "";
                // ExecuteScalar returns the first column of the first row, or null when there are
                // no rows. Convert.ToString turns null and DBNull into an empty string, so callers
                // get an empty string rather than null.
                result = Convert.ToString(cmd.ExecuteScalar());

                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - GET_HORA_BY_CURP : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Returns a single count for one date; dFecha is the only field sent.
        /// </summary>
        public long GET_TOTAL_ENTRADAS_SALIDAS(AsistenciaDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_TOTAL_ENTRADAS_SALIDAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_vFecha", SqlDbType.DateTime, dto.dFecha));
                str = SP_GET_TOTAL_ENTRADAS_SALIDAS
                                + " @p_vFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString());
                long result = 0;
                // With no rows, ExecuteScalar gives null and Convert.ToInt64 turns it into 0. A
                // DBNull cell would raise InvalidCastException instead, which is not a
                // SqlException and so skips the logging below.
                result = Convert.ToInt64(cmd.ExecuteScalar());

                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - GET_TOTAL_ENTRADAS_SALIDAS : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Sends date, month of entry and CURP, and returns the first column of the first row as a
        /// long, or 0 if the procedure returns no row.
        /// </summary>
        public long CREATE_OIDCLAVE_ASISTENCIA(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_CREATE_OIDCLAVE_ASISTENCIA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                str = SP_CREATE_OIDCLAVE_ASISTENCIA
                                + " @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString())
                                + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso)
                                + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                long result = 0;
                result = Convert.ToInt64(cmd.ExecuteScalar());

                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - CREATE_OIDCLAVE_ASISTENCIA : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Writes one attendance record from seven DTO fields. The log text lists them in the same
        /// order as the parameters.
        /// </summary>
        public bool INSERT_ASISTENCIA(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_ASISTENCIA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // iEsManual is bound as SmallInt and iCveTipoPersona as Int, so their values must
                // fit those SQL types.
                cmd.Parameters.Add(NewInputParameter("@p_iEsManual", SqlDbType.SmallInt, dto.iEsManual));
                cmd.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                str = SP_INSERT_ASISTENCIA
                                + " @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString())
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString())
                                + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso)
                                + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                                + ", @p_iEsManual = " + (dto.iEsManual == null ? "null" : dto.iEsManual.ToString())
                                + ", @p_cHora = " + (dto.sHora == null ? "null" : dto.sHora)
                                + ", @p_iCveTipoPersona = " + (dto.iCveTipoPersona == null ? "null" : dto.iCveTipoPersona.ToString());
                bool result = false;
                // The affected-row count is not looked at. The method returns true once the
                // procedure completes and throws otherwise, so callers never receive false.
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException m)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - INSERT_ASISTENCIA : " + str.ToString() + " | Error: " + m.Message);
                // The SqlException is rethrown unchanged after its call text has been logged.
                throw m;
            }
        }

        /// <summary>
        /// Runs the same procedure with the same seven parameters as INSERT_ASISTENCIA and logs
        /// under that method's label. Any change to the insert's parameter list has to be made in
        /// both methods.
        /// </summary>
        public bool INSERT_ASISTENCIA_BLOQUE(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_ASISTENCIA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iEsManual", SqlDbType.SmallInt, dto.iEsManual));
                cmd.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                str = SP_INSERT_ASISTENCIA
                                + " @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString())
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString())
                                + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso)
                                + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                                + ", @p_iEsManual = " + (dto.iEsManual == null ? "null" : dto.iEsManual.ToString())
                                + ", @p_cHora = " + (dto.sHora == null ? "null" : dto.sHora)
                                + ", @p_iCveTipoPersona = " + (dto.iCveTipoPersona == null ? "null" : dto.iCveTipoPersona.ToString());
                bool result = false;
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException m)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - INSERT_ASISTENCIA : " + str.ToString() + " | Error: " + m.Message);
                throw m;
            }
        }

        /// <summary>
        /// Filters entries by delegation, unit, room, shift and date. All five come from the DTO
        /// and may be null.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ENTRADAS(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ENTRADAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveSala));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                str = SP_SEARCH_ENTRADAS
                                + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                                + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                                + ", @p_cCveNumeroSala = " + (dto.sCveSala == null ? "null" : dto.sCveSala)
                                + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno)
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString());
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();
                while (dr.Read())
                {
                    // Expected column order: CURP, child name, time, name of the authorized
                    // person, attendance text.
                    int i = 0;
                    dto = new AsistenciaExtendedDto();
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sHora = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombrePersonaAut = DBNullToNotNull.GetString(dr, i++);
                    dto.sAsistencia = DBNullToNotNull.GetString(dr, i++);
                    result.Add(dto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - SEARCH_ENTRADAS : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Uses the same five filters and the same row mapping as SEARCH_ENTRADAS. The loop below
        /// assumes the exit procedure returns the same five-column shape.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_SALIDAS(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SALIDAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveSala));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                str = SP_SEARCH_SALIDAS
                                + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                                + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                                + ", @p_cCveNumeroSala = " + (dto.sCveSala == null ? "null" : dto.sCveSala)
                                + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno)
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString());
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();
                while (dr.Read())
                {
                    // Same column order as the entries query: CURP, name, time, authorized person,
                    // attendance text.
                    int i = 0;
                    dto = new AsistenciaExtendedDto();
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sHora = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombrePersonaAut = DBNullToNotNull.GetString(dr, i++);
                    dto.sAsistencia = DBNullToNotNull.GetString(dr, i++);
                    result.Add(dto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - SEARCH_SALIDAS : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Returns a count-like scalar for one CURP on one date. If no row comes back the result is
        /// 0.
        /// </summary>
        public long GET_ASISTENCIA_BY_CURP_FECHA(AsistenciaDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_ASISTENCIA_BY_CURP_FECHA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                str = SP_GET_ASISTENCIA_BY_CURP_FECHA
                                + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                                + ", @p_dFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString());

                long result = 0;
                result = Convert.ToInt64(cmd.ExecuteScalar());

                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - GET_ASISTENCIA_BY_CURP_FECHA : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Only the month of entry is sent. Each row gives CURP, child name, room key, room
        /// description and a date, in that order.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ALARMA_SIN_SALIDAS_CIERRE(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ALARMA_SIN_SALIDAS_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                str = SP_SEARCH_ALARMA_SIN_SALIDAS_CIERRE
                                + " @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();
                while (dr.Read())
                {
                    int i = 0;
                    dto = new AsistenciaExtendedDto();
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sCveSala = DBNullToNotNull.GetString(dr, i++);
                    dto.sDescSala = DBNullToNotNull.GetString(dr, i++);
                    // The date column is read through GetDateTime, unlike the time columns
                    // elsewhere, which are read as strings.
                    dto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    result.Add(dto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - SEARCH_ALARMA_SIN_SALIDAS_CIERRE : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Uses the same parameter and column handling as SEARCH_ALARMA_SIN_SALIDAS_CIERRE, against
        /// the procedure without the closing suffix.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ALARMA_SIN_SALIDAS(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ALARMA_SIN_SALIDAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                str = SP_SEARCH_ALARMA_SIN_SALIDAS
                                + " @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();

                while (dr.Read())
                {
                    int i = 0;
                    dto = new AsistenciaExtendedDto();
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sCveSala = DBNullToNotNull.GetString(dr, i++);
                    dto.sDescSala = DBNullToNotNull.GetString(dr, i++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    result.Add(dto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - SEARCH_ALARMA_SIN_SALIDAS : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Passes a lower and an upper bound, taken from iNumFaltasInicial and iNumFaltasFinal, to
        /// the consecutive-absences procedure.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ALARMA_FALTAS(AsistenciaExtendedDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ALARMA_FALTAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_inoFaltasInicial", SqlDbType.VarChar, dto.iNumFaltasInicial));
                cmd.Parameters.Add(NewInputParameter("@p_inoFaltasFinal", SqlDbType.VarChar, dto.iNumFaltasFinal));
                str = SP_SEARCH_ALARMA_FALTAS
                                + " @p_inoFaltasInicial = " + (dto.iNumFaltasInicial == null ? "null" : dto.iNumFaltasInicial.ToString())
                                + ", @p_inoFaltasFinal = " + (dto.iNumFaltasFinal == null ? "null" : dto.iNumFaltasFinal.ToString());
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();
                while (dr.Read())
                {
                    // Here the absence count is the third column, between name and room key. This
                    // differs from the other alarm queries, whose third column is the room key.
                    int i = 0;
                    dto = new AsistenciaExtendedDto();
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    dto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    dto.iNumFaltas = DBNullToNotNull.GetInt(dr, i++);
                    dto.sCveSala = DBNullToNotNull.GetString(dr, i++);
                    dto.sDescSala = DBNullToNotNull.GetString(dr, i++);
                    result.Add(dto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - SEARCH_ALARMA_FALTAS : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Returns the first column of the first row as an int, converted with Convert.ToInt32. No
        /// row gives the initial 0.
        /// </summary>
        public int GET_ASIST_INCOMPLETA_CURP_BAJA(AsistenciaExtendedDto dto)
        {
            int total = 0;
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_ASIST_INCOMPLETAS_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                cmd.Parameters.Add(NewInputParameter("@p_sCurp", SqlDbType.VarChar, dto.sCURPNino));
                // The log text starts with the literal procedure name rather than the constant, so
                // renaming the constant does not change it.
                str = "usp_ReadAsitenciasSinSalidasBaja" + "@p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso.ToString())
                                                                       + ", @p_sCurp = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino.ToString());
                total = Convert.ToInt32(cmd.ExecuteScalar());

                return total;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  ": " + str + "| Error: " + re.Message);
                throw re;
            }
        }

        /// <summary>
        /// Lists attendance for one unit between two dates. The end date travels in
        /// dFechaNacimiento, and in the returned rows that same field is filled from the third
        /// column.
        /// </summary>
        public List<AsistenciaExtendedDto> SEARCH_ASISTENCIA_POR_FECHA(AsistenciaExtendedDto asistenciaExtendedDto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ASISTENCIA_POR_FECHA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_CveUnidad", SqlDbType.VarChar, asistenciaExtendedDto.sCveNumeroUnidad));
                // dFecha must have a value, because .Value throws InvalidOperationException on
                // null before any command is sent. .Date drops the time, so both bounds reach the
                // procedure as midnight of their day.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, asistenciaExtendedDto.dFecha.Value.Date));//desde FechaAsistencia
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, asistenciaExtendedDto.dFechaNacimiento.Date));//ATRIBUTO : dFechaNacimiento = dHasta ( Se trata como fecha nacimiento ya que no se puede cambiar el dto )
                // The start date is logged with dFecha.ToString(), which includes the time, while
                // the end date is logged as a short date only.
                str = string.Format("SP = {0}  Numero Unidad = {1} Fecha Inicio = {2} Fecha Termino = {3}", SP_SEARCH_ASISTENCIA_POR_FECHA, asistenciaExtendedDto.sCveNumeroUnidad, asistenciaExtendedDto.dFecha.ToString(), asistenciaExtendedDto.dFechaNacimiento.ToShortDateString());
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaExtendedDto> result = new List<AsistenciaExtendedDto>();
                while (dr.Read())
                {
                    // Column order: name, CURP, a date stored in dFechaNacimiento, attendance
                    // date, a date-time whose time becomes sHora, then the consecutive number.
                    int i = 0;//Readed Fields
                    asistenciaExtendedDto = new AsistenciaExtendedDto();
                    asistenciaExtendedDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);

                    asistenciaExtendedDto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    asistenciaExtendedDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, i++);
                    asistenciaExtendedDto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    // Only the time of day from the fifth column is kept, as text in TimeSpan
                    // format. For example, 08:05:30 stays 08:05:30, and half a second more gives
                    // 08:05:30.5000000.
                    asistenciaExtendedDto.sHora = DBNullToNotNull.GetDateTime(dr, i++).TimeOfDay.ToString();
                    asistenciaExtendedDto.iConsecutivo = DBNullToNotNull.GetInt(dr, i++);
                    result.Add(asistenciaExtendedDto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "SEARCH_ASISTENCIA_POR_FECHA - READ : " + str.ToString() + " | Error: " + re.Message);
                throw re;
            }

        }

        /// <summary>
        /// This overload sends no parameters and returns the procedure's own true-or-false answer.
        /// </summary>
        public bool EXIST_ANY_ASISTENCIA()
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_VERIFY_IS_GUARDERIA_NUEVA);
                cmd.CommandType = CommandType.StoredProcedure;
                str = SP_VERIFY_IS_GUARDERIA_NUEVA;
                SqlDataReader dr = cmd.ExecuteReader();
                bool result = false;
                // If several rows come back, the first column of the last row decides the result;
                // with no rows the result stays false. Convert.ToBoolean treats a non-zero number
                // as true and also accepts the text True or False.
                while (dr.Read())
                {
                    result = Convert.ToBoolean(dr[0]);

                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - VERIFY_IS_GUARDERIA_NUEVA : " + str.ToString() + " | Error: " + re.Message);
                // Only the message is kept: the SqlException is replaced by a plain Exception, so
                // callers that catch SqlException will not catch this.
                throw new Exception(re.Message);
            }
        }

        /// <summary>
        /// Returns true as soon as the procedure returns at least one row for the cycle dates; the
        /// row contents are never read.
        /// </summary>
        public bool EXIST_ANY_ASISTENCIA(DateTime fechaInicio, DateTime fechaFin)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ASISTENCIAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicioCiclo", SqlDbType.DateTime, fechaInicio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, fechaFin));
                str = SP_SEARCH_ASISTENCIAS + " @p_dFechaInicioCiclo = " + fechaInicio.ToShortDateString() +
                    ", @p_dFechaFinCiclo=" + fechaFin.ToShortDateString();
                SqlDataReader dr = cmd.ExecuteReader();
                bool result = false;
                // The loop still walks every row to the end before the reader is closed.
                while (dr.Read())
                {

                    result = true;

                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - INSERT_EJECUCION_CONCENTRADO : " + str.ToString() + " | Error: " + re.Message);
                // Wraps the error in a plain Exception, as the parameterless overload does.
                throw new Exception(re.Message);
            }
        }

        /// <summary>
        /// Obtiene la fecha de última asistencia por mes de ingreso
        /// </summary>
        /// <returns></returns>
        public AsistenciaDto GET_ULTIMA_ASISTENCIA_MES(AsistenciaDto asistenciaDto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_ULTIMA_ASISTENCIA_MES);
                cmd.CommandType = CommandType.StoredProcedure;
                // Bound as Char rather than VarChar, so the month is sent as fixed-length text.
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.Char, asistenciaDto.sMesIngreso));
                str = "usp_Pca_ReadAsistencia" + " @p_cMesIngreso = " + asistenciaDto.sMesIngreso;
                SqlDataReader dr = cmd.ExecuteReader();
                // A new DTO is always returned. If no row comes back, its dFecha keeps whatever
                // default AsistenciaDto gives it; if several come back, the last row's date wins.
                AsistenciaDto asistenciaUltimaDto = new AsistenciaDto();
                while (dr.Read())
                {
                    int i = 0;
                    asistenciaUltimaDto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                }
                dr.Close();
                return asistenciaUltimaDto;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("AsistenciaDao - GET_ULTIMA_ASISTENCIA_MES : " + str.ToString() + " | Error: " + re.Message);
                // The original SqlException is replaced by a plain Exception that keeps only its
                // message.
                throw new Exception(re.Message);
            }
        }

        /// <summary>
        /// Returns true only when the procedure's scalar for this CURP and date is positive.
        /// </summary>
        public bool GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION( AsistenciaDto dto )
        {
            string str = "";
            bool result = false;
            try
            {
                SqlCommand cmd = GetNewCommand( SP_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION );
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add( NewInputParameter( "@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino ) );
                cmd.Parameters.Add( NewInputParameter( "@p_dFecha", SqlDbType.DateTime, dto.dFecha ) );
                str = SP_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION
                                + " @p_cCurpNino = " + ( dto.sCURPNino == null ? "null" : dto.sCURPNino )
                                + ", @p_dFecha = " + ( dto.dFecha == null ? "null" : dto.dFecha.Value.ToShortDateString() );

                Int16 iResult = 0;
                // The scalar must fit in Int16, up to 32767, or Convert.ToInt16 throws
                // OverflowException. A missing row converts to 0 and so gives false.
                iResult = Convert.ToInt16( cmd.ExecuteScalar() );

                //Si el resultado es mayor a 0 es porque encontró asistencia
                if( iResult > 0 ) {
                    result = true;
                }

                return result;
            }
            catch( SqlException re ) {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - GET_EXISTE_ASISTENCIA_SUPERIOR_A_JUSTIFICACION : " + str.ToString() + " | Error: " + re.Message );
                throw re;
            }
        }
        /// <summary>
        /// Sends no parameters and maps every row the sync procedure returns. The dto variable is
        /// reassigned for each row.
        /// </summary>
        public List<AsistenciaDto> SEARCH_ASISTENCIAS_SYNC(AsistenciaDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand( SP_SEARCH_ASISTENCIAS_SYNC );
                cmd.CommandType = CommandType.StoredProcedure;
                str = SP_SEARCH_ASISTENCIAS_SYNC;
                SqlDataReader dr = cmd.ExecuteReader();
                List<AsistenciaDto> result = new List<AsistenciaDto>();
                while (dr.Read())
                {
                    // Eight columns, read by position: consecutive, date, month of entry, CURP,
                    // manual flag, time, person type, send flag.
                    int i = 0;
                    dto = new AsistenciaDto();
                    dto.iConsecutivo = DBNullToNotNull.GetInt(dr, i++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    dto.sMesIngreso = DBNullToNotNull.GetString(dr, i++);
                    dto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    // The manual flag and the person type are read as 16-bit values, matching the
                    // SmallInt used when an attendance record is inserted.
                    dto.iEsManual = DBNullToNotNull.GetInt16(dr, i++);
                    dto.sHora = DBNullToNotNull.GetString(dr, i++);
                    dto.iCveTipoPersona = DBNullToNotNull.GetInt16(dr, i++);
                    dto.bEnviar = DBNullToNotNull.GetBool(dr, i++);
                    result.Add(dto);
                }
                dr.Close();
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - SEARCH_ASISTENCIAS_SYNC : " + str.ToString() + " | Error: " + re.Message);
                // The wrapping Exception carries the same text as the log line, so the call
                // details reach the caller too.
                throw new Exception("AsistenciaDao - SEARCH_ASISTENCIAS_SYNC : " + str.ToString() + " | Error: " + re.Message);
            }
        }
        /// <summary>
        /// Sends consecutive, date, month of entry and CURP to the sync update procedure. The last
        /// two are bound as Char.
        /// </summary>
        public bool UPDATE_ASISTENCIA_SYNC(AsistenciaDto dto)
        {
            string str = "";
            try
            {
                SqlCommand cmd = GetNewCommand( SP_UPDATE_ASISTENCIAS_SYNC );
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@pConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@pFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@pMesIngreso", SqlDbType.Char, dto.sMesIngreso));
                cmd.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.Char, dto.sCURPNino));
                // Unlike most other methods, the date is logged with its full ToString, time
                // included.
                str = SP_UPDATE_ASISTENCIAS_SYNC + " @pConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString())
                    + ", @pFecha = " + (dto.dFecha == null ? "null" : dto.dFecha.ToString())
                    + ", @pMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso)
                    + ", @pCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool result = false;
                // The method returns true whenever the procedure completes without error, whatever
                // number of rows it reports as changed.
                int id = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException re)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog(
                  "AsistenciaDao - UPDATE_ASISTENCIA_SYNC : " + str.ToString() + " | Error: " + re.Message);
                // The SqlException is replaced by a plain Exception whose message repeats the
                // logged call text.
                throw new Exception("AsistenciaDao - UPDATE_ASISTENCIA_SYNC : " + str.ToString() + " | Error: " + re.Message);
            }
        }

    }
}
