/*
 * Data access for authorized-person attendance records, all through stored procedures on the
 * connection and transaction given at construction. One method looks up the authorized-person key
 * for an attendance key (date, CURP, consecutive number, month of entry), and another inserts a
 * record with that key. A third lists records for synchronization, and a fourth updates one record
 * by its key. Each method builds a text trace of the call before running it, so a SqlException can
 * be logged with its parameters; insert and lookup rethrow it, while the update wraps it.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Data.SqlClient;
using System.Data;
using System.Collections.Generic;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Every method builds its command with the base class's GetNewCommand and adds parameters with
    /// NewInputParameter.
    /// </summary>
    public class AsistenciaPersonaAutDao : AbstractDao
    {
        /// <summary>
        /// Names of the stored procedures called by the methods below, one per method.
        /// </summary>
        private const String SP_GET_CVE_PERSONA_AUT_BY_LLAVE = "usp_ReadAsistenciasPersonasAutCvePersona";
        private const String SP_INSERT_ASISTENCIA_AUTORIZADOS = "usp_CreateAsistenciasPersonasAut";
        private const String SP_SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC = "usp_ReadSyncAsistenciaPersonaAut";
        private const String SP_UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC = "usp_UpdateSyncAsistenciaPersonaAut";

        /// <summary>
        /// Hands the connection and transaction to AbstractDao; the commands built later come from
        /// the base class.
        /// </summary>
        public AsistenciaPersonaAutDao(System.Data.SqlClient.SqlConnection sqlConnection, System.Data.SqlClient.SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Returns a DTO holding only sCvePersonaAutorizada, or null when the key does not match
        /// exactly one row.
        /// </summary>
        public AsistenciaPersonaAutDto GET_CVE_PERSONA_AUT_BY_LLAVE(AsistenciaPersonaAutDto dto)
        {
            String traza = "";
            try
            {
                AsistenciaPersonaAutDto results = null;
                SqlCommand command = this.GetNewCommand(SP_GET_CVE_PERSONA_AUT_BY_LLAVE);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                command.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                // The trace is built before execution so that the catch block can log the exact
                // parameter values; dates use ToShortDateString, so their format follows the
                // current culture.
                traza = SP_GET_CVE_PERSONA_AUT_BY_LLAVE + " @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) +
$", @p_cCURP = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
$", @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) +
$", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                int contador = 0;
                SqlDataReader reader = command.ExecuteReader();
                // A single item is reused for every row, so each row overwrites the key read from
                // the row before it.
                AsistenciaPersonaAutDto item = new AsistenciaPersonaAutDto();
                while (reader.Read())
                {
                    int row = 0;
                    item.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, row++);
                    contador++;
                }
                reader.Close();
                // Only one row counts as a match: zero rows or, for example, two rows leave
                // contador at 0 or 2 and give null.
                if (contador == 1)
                    results = item;
                else
                {
                    results = null;
                }                    
                return results;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("AsistenciaPersonaAutDao - GET_CVE_PERSONA_AUT_BY_LLAVE : " + traza + " | Error: " + sqle.Message);
                throw sqle;
            }
        }
        /// <summary>
        /// Inserts the record including sCvePersonaAutorizada; the key fields are the same four
        /// used by the lookup.
        /// </summary>
        public Boolean INSERT_ASISTENCIA_AUTORIZADOS(AsistenciaPersonaAutDto dto)
        {
        String traza = "";
        try
            {

            SqlCommand command = this.GetNewCommand(SP_INSERT_ASISTENCIA_AUTORIZADOS);                
            command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                command.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                traza = SP_INSERT_ASISTENCIA_AUTORIZADOS + " @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
                ", @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) +
                ", @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) +
                ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                ", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);
                Boolean results = false;
                // The returned value is true whenever ExecuteNonQuery completes; a database
                // failure comes back as a rethrown SqlException rather than false.
                command.ExecuteNonQuery();
                
                results = true;
            return results;
             }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("AsistenciaPersonaAutDao - INSERT_ASISTENCIA_AUTORIZADOS : " + traza + " | Error: " + sqle.Message);
                throw sqle;
             }

        }

        /// <summary>
        /// Takes no parameters and returns every row the procedure yields; an empty result gives an
        /// empty list, not null.
        /// </summary>
        public List<AsistenciaPersonaAutDto> SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC()
        {
            String traza = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC);
                command.CommandType = CommandType.StoredProcedure;
                // With no parameters, the trace is just the procedure name.
                traza = SP_SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC;
                int contador = 0;
                SqlDataReader reader = command.ExecuteReader();
                List<AsistenciaPersonaAutDto> results = new List<AsistenciaPersonaAutDto>();
                while (reader.Read())
                {
                    AsistenciaPersonaAutDto item;
                    int row = 0;
                    item = new AsistenciaPersonaAutDto();
                    // Columns are read by position, so the procedure's result set must list month
                    // of entry, date, CURP, consecutive number and authorized-person key in this
                    // order.
                    item.sMesIngreso = DBNullToNotNull.GetString(reader, row++);
                    item.dFecha = DBNullToNotNull.GetDateTime(reader, row++);
                    item.sCURPNino = DBNullToNotNull.GetString(reader, row++);
                    item.iConsecutivo = DBNullToNotNull.GetInt(reader, row++);
                    item.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, row++);
                    results.Add(item);
                    contador++;
                }
                reader.Close();
                return results;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("AsistenciaPersonaAutDao - SEARCH_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + traza + " | Error: " + sqle.Message);
                throw sqle;
            }
        }

        /// <summary>
        /// Identifies the record by month of entry, date, CURP and consecutive number;
        /// sCvePersonaAutorizada is not sent.
        /// </summary>
        public Boolean UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC(AsistenciaPersonaAutDto dto)
        {
            String traza = "";
            try
            {

                SqlCommand command = this.GetNewCommand(SP_UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC);
                command.CommandType = CommandType.StoredProcedure;
                // These parameter names use the @p_s prefix, unlike the @p_c names of the insert
                // and lookup, and must match this procedure's own declarations.
                command.Parameters.Add(NewInputParameter("@p_sMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                command.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                command.Parameters.Add(NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                // This trace prints the full date and time, not the short date used by the other
                // methods.
                traza = SP_UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC + "  @p_sMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) +
                " @p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.ToString()) +
                " @p_sCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString());
                Boolean results = false;
                // The affected-row count is not checked, so a key that matches no row still
                // returns true.
                int rowsAffected = command.ExecuteNonQuery();

                results = true;
                return results;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("AsistenciaPersonaAutDao - UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + traza + " | Error: " + sqle.Message);
                // Unlike the other methods, the SqlException is wrapped in a general Exception
                // carrying the same text, so callers catching SqlException will not catch this
                // one.
                throw new Exception("AsistenciaPersonaAutDao - UPDATE_ASISTENCIA_PERSONA_AUTORIZADA_SYNC : " + traza + " | Error: " + sqle.Message);
            }
        }


    }
}
