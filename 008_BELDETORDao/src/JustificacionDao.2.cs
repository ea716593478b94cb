/*
 * Data access for absence justifications, each keyed by child key, date and entry month. It reads
 * and marks rows for synchronisation, lists the justifications of a room for a shift and date, and
 * inserts, updates and deletes single entries. It can also return a scalar for a child key and
 * date. Every method runs a stored procedure on the caller's connection and transaction. It builds
 * a text copy of the call for the error log. Error handling differs between methods: most log and
 * rethrow the SqlException, but the sync update wraps it in a plain Exception. The sync search
 * closes its reader in a finally block.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class JustificacionDao : AbstractDao
    {
        #region SP:

        private const string SP_SEARCH_JUSTIFICACION_SYNC = "usp_ReadSyncJustificaciones";
        private const string SP_UPDATE_JUSTIFICACION_SYNC = "usp_UpdateSyncJustificaciones";
        private const string SP_SEARCH_JUSTIFICACION_BY_SALA = "usp_ReadJustificacionSala";
        private const string SP_DELETE_JUSTIFICACION = "usp_DeleteJustificacion";
        private const string SP_UPDATE_JUSTIFICACION = "usp_UpdateJustificacion";
        private const string SP_INSERT_JUSTIFICACION = "usp_CreateJustificacion";
        private const string SP_GET_JUSTIFICACION_BY_CURP_FECHA = "usp_ReadJustificacionCURPFecha";

        #endregion SP:

        #region Constructores:

        /// <summary>
        /// Stores the caller's connection and transaction in the base class. The lifetime of both
        /// stays with the caller.
        /// </summary>
        public JustificacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion Constructores:

        #region Metodos:

        /// <summary>
        /// Returns every row the sync procedure reports, one DTO per row, with entry month, child
        /// key, date and observations. The list is empty when there are none.
        /// </summary>
        public List<JustificacionDto> SEARCH_JUSTIFICACION_SYNC()
        {
            string sSql = "";

            SqlCommand comando = GetNewCommand(SP_SEARCH_JUSTIFICACION_SYNC);
            comando.CommandType = CommandType.StoredProcedure;


            sSql = SP_SEARCH_JUSTIFICACION_SYNC;

            int iContador = 0;
            // Starts as null so the finally block can tell whether ExecuteReader ever ran.
            SqlDataReader oReader = null;

            try
            {
                oReader = comando.ExecuteReader();
                List<JustificacionDto> lstRetorno = new List<JustificacionDto>();

                while (oReader.Read())
                {
                    JustificacionDto dto;
                    int iCampo = 0;
                    dto = new JustificacionDto();

                    // Read by position in the order month, child key, date, observations. The last
                    // read uses iCampo without incrementing it, because no column follows.
                    dto.sMesIngreso = DBNullToNotNull.GetString(oReader, iCampo++);
                    dto.sCURPNino = DBNullToNotNull.GetString(oReader, iCampo++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(oReader, iCampo++);
                    dto.sObservaciones = DBNullToNotNull.GetString(oReader, iCampo);

                    lstRetorno.Add(dto);
                    iContador++;
                }

                return lstRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SYNC JUSTIFICACION - SEARCH_JUSTIFICACION_SYNC : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }

            finally
            {
                // Closes the reader both after a normal return and after a logged SqlException, so
                // the connection is free for the next command on it.
                if (oReader != null && !oReader.IsClosed)
                {
                    oReader.Close();
                }
            }
        }

        /// <summary>
        /// Marks one justification as synchronised, identified by entry month, child key and date.
        /// The result is true when the call completes.
        /// </summary>
        public bool UPDATE_JUSTIFICACION_SYNC(JustificacionDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_JUSTIFICACION_SYNC);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                comando.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));

                // Unlike the other methods, this log text calls Trim and .Value with no null
                // checks. A null sMesIngreso or sCURPNino, or an empty dFecha, therefore throws
                // before the procedure runs. That exception is not a SqlException and leaves the
                // method unlogged.
                sSql = "usp_UpdateSyncJustificaciones  @p_cMesIngreso = " + dto.sMesIngreso.Trim() + ", @p_cCURPNino = " + dto.sCURPNino.Trim() + ", @p_dFecha = " + dto.dFecha.Value.ToShortDateString().Trim();

                comando.ExecuteNonQuery();

                return true;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SYNC JUSTIFICACION - UPDATE_JUSTIFICACION_SYNC : " + sSql + " | Error: " + sqlException.Message);
                // The SqlException is logged and then replaced by a plain Exception carrying the
                // same text. Callers that catch only SqlException will not catch it.
                throw new Exception("SYNC JUSTIFICACION - UPDATE_JUSTIFICACION_SYNC : " + sSql + " | Error: " + sqlException.Message);
            }
        }


        /// <summary>
        /// Lists justifications for a shift, room number and date, joined with the child's surnames
        /// and name. The list is empty when nothing matches.
        /// </summary>
        public List<JustificacionExtendedDto> SEARCH_JUSTIFICACION_BY_SALA(JustificacionExtendedDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_JUSTIFICACION_BY_SALA);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_CveTurno", SqlDbType.VarChar, dto.sCveTurno));
                comando.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                comando.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));

                // Log-only text; a missing dFecha is shown as null rather than formatted.
                sSql = "usp_ReadJustificacionSala @p_CveTurno = " + (dto.sCveTurno != null ? dto.sCveTurno : "null") + ", @p_CveNumeroSala = " + (dto.sCveNumeroSala != null ? dto.sCveNumeroSala : "null") + ", @p_dFecha = " + (dto.dFecha.HasValue ? dto.dFecha.Value.ToShortDateString() : "null");

                List<JustificacionExtendedDto> lstRetorno = new List<JustificacionExtendedDto>();

                SqlDataReader oReader = comando.ExecuteReader();
                JustificacionExtendedDto oDto;

                while (oReader.Read())
                {
                    int iCampo = 0;

                    oDto = new JustificacionExtendedDto();

                    // The column order here starts with the child key and then the month, which
                    // differs from the sync query. Each list needs its own ordinal sequence.
                    oDto.sCURPNino = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sMesIngreso = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.dFecha = DBNullToNotNull.GetDateTime(oReader, iCampo++);
                    oDto.sObservaciones = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sApellidoPaterno = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sApellidoMaterno = DBNullToNotNull.GetString(oReader, iCampo++);
                    oDto.sNombre = DBNullToNotNull.GetString(oReader, iCampo++);

                    lstRetorno.Add(oDto);
                }

                oReader.Close();

                return lstRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("JustificacionDao - SEARCH_JUSTIFICACION_BY_SALA : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Deletes the justification identified by child key, date and entry month. The result is
        /// true even when no row matched, because the affected-row count is not read.
        /// </summary>
        public bool DELETE_JUSTIFICACION(JustificacionDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_DELETE_JUSTIFICACION);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                comando.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));

                sSql = "usp_DeleteJustificacion @p_cCurpNino = " + (dto.sCURPNino != null ? dto.sCURPNino : "null") + ", @p_dFecha = " + (dto.dFecha.HasValue ? dto.dFecha.Value.ToShortDateString() : "null") + ", @p_cMesIngreso = " + (dto.sMesIngreso != null ? dto.sMesIngreso : "null");

                bool bRetorno = false;

                comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("JustificacionDao - DELETE_JUSTIFICACION : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Rewrites the observations of the justification identified by child key, date and entry
        /// month.
        /// </summary>
        public bool UPDATE_JUSTIFICACION(JustificacionDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_JUSTIFICACION);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                comando.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                comando.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                sSql = "usp_UpdateJustificacion @p_cCurpNino = " + (dto.sCURPNino != null ? dto.sCURPNino : "null") + ", @p_dFecha = " + (dto.dFecha.HasValue ? dto.dFecha.Value.ToShortDateString() : "null") + ", @p_cMesIngreso = " + (dto.sMesIngreso != null ? dto.sMesIngreso : "null") + ", @p_cObservaciones = " + (dto.sObservaciones != null ? dto.sObservaciones : "null");

                bool bRetorno = false;

                // The affected-row count is stored but never compared, so a key that matches
                // nothing still returns true.
                int iFilasAfectadas = comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("JustificacionDao - UPDATE_JUSTIFICACION : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Inserts a justification with all four DTO fields. A failure such as a key conflict
        /// reaches the caller as the logged and rethrown SqlException.
        /// </summary>
        public bool INSERT_JUSTIFICACION(JustificacionDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_INSERT_JUSTIFICACION);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                comando.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                comando.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                sSql = "usp_CreateJustificacion @p_cCurpNino = " + (dto.sCURPNino != null ? dto.sCURPNino : "null") + ", @p_dFecha = " + (dto.dFecha.HasValue ? dto.dFecha.Value.ToShortDateString() : "null") + ", @p_cMesIngreso = " + (dto.sMesIngreso != null ? dto.sMesIngreso : "null") + ", @p_cObservaciones = " + (dto.sObservaciones != null ? dto.sObservaciones : "null");

                bool bRetorno = false;

                comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("JustificacionDao - INSERT_JUSTIFICACION : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Returns the scalar the procedure gives for a child key and date, as a long.
        /// </summary>
        public long GET_JUSTIFICACION_BY_CURP_FECHA(JustificacionDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_GET_JUSTIFICACION_BY_CURP_FECHA);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));

                sSql = "usp_ReadJustificacionCURPFecha @p_cCurpNino = " + (dto.sCURPNino != null ? dto.sCURPNino : "null") + ", @p_dFecha = " + (dto.dFecha.HasValue ? dto.dFecha.Value.ToShortDateString() : "null");

                long lRetorno = 0;
                // Convert.ToInt64 turns a null scalar (no rows) into 0. For example, a scalar of 3
                // returns 3L. A DBNull scalar throws InvalidCastException, which this handler does
                // not catch.
                lRetorno = Convert.ToInt64(comando.ExecuteScalar());
                return lRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("JustificacionDao - GET_JUSTIFICACION_BY_CURP_FECHA : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion Metodos:
    }
}
