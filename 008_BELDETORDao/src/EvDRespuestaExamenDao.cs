/*
 * Writes and reads per-question exam answers through stored procedures, on a connection and
 * transaction that the caller owns. One group of methods changes answer rows: it marks a child's
 * exam answers for removal, inserts an answer, or edits an answer. A second pair serves
 * synchronisation: one returns the rows its procedure selects, and the other updates one row
 * identified by consecutive number, exam, CURP, question and evaluation type. Every writer returns
 * true once ExecuteNonQuery completes, so a failure reaches the caller only as an exception. Most
 * methods log and rethrow the SqlException, but the sync update throws a new plain Exception
 * instead.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Dao
{
    public class EvDRespuestaExamenDao : AbstractDao
    {
        private const string SP_UPDATE_RESPUESTA_EXAMEN_ELIMINAR = "usp_UpdateRespuestaExamenEliminar";
        private const string SP_INSERT_RESPUESTA_EXAMEN = "usp_CreateRespuestaExamenCapturaEvaluacion";
        private const string SP_UPDATE_RESPUESTA_EXAMEN_EDITABLE = "usp_UpdateRespuestaExamenEditable";
        private const string SP_UPDATE_RESPUESTA_EXAMEN_ADELANTADA_EDITABLE = "usp_UpdateRespExamenAdelantadaEditable";
        private const string SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNC = "usp_ReadSyncEvDRespuestaExamen";
        private const string SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC = "usp_UpdateSyncEvDRespuestaExamen";

        #region Constructor

        public EvDRespuestaExamenDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        #endregion

        #region Métodos Específicos

        /// <summary>
        /// The row is identified by consecutive number, exam key, CURP and evaluation type, with no
        /// question key, so the procedure acts on the answers of that whole exam occurrence and not
        /// on a single question.
        /// </summary>
        public bool UPDATE_RESPUESTA_EXAMEN_ELIMINAR(EvDProgramacionNinoExamenDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_RESPUESTA_EXAMEN_ELIMINAR);
                cmd.CommandType = CommandType.StoredProcedure;
                // Both numeric keys are declared TinyInt here, which holds only 0 to 255, while
                // the insert declares them SmallInt and the sync update declares them Int.
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // Each null argument is written as the word null, so a logged failure can be
                // replayed by hand with the same values.
                sqlCad = "usp_UpdateRespuestaExamenEliminar @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
                        ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                        ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                        ", @p_iCveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? "null" : dto.iCveTipoEvaluacion.ToString());

                // The response can only come back true: if ExecuteNonQuery throws, the catch block
                // rethrows, and if it returns, response is set to true whatever number of rows was
                // affected.
                bool response = false;
                cmd.ExecuteNonQuery();
                response = true;
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - UPDATE_RESPUESTA_EXAMEN_ELIMINAR : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Eight values go to the insert procedure, bActivo among them, and the whole DTO is echoed
        /// into sqlCad before execution so a failed insert is logged with every argument.
        /// </summary>
        public bool INSERT_RESPUESTA_EXAMEN(EvDRespuestaExamenDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_RESPUESTA_EXAMEN);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.SmallInt, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePregunta", SqlDbType.VarChar, dto.sCvePregunta));
                cmd.Parameters.Add(NewInputParameter("@p_cCveRespuesta", SqlDbType.VarChar, dto.sCveRespuesta));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));
                cmd.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservacion));
                // The active flag is sent as Bit, so a true or false bool becomes 1 or 0, and a
                // null value goes through NewInputParameter like the other fields.
                cmd.Parameters.Add(NewInputParameter("@p_lActivo", SqlDbType.Bit, dto.bActivo));

                sqlCad = "usp_CreateRespuestaExamenCapturaEvaluacion @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
                        ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                        ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                        ", @p_cCvePregunta = " + (dto.sCvePregunta == null ? "null" : dto.sCvePregunta) +
                        ", @p_cCveRespuesta = " + (dto.sCveRespuesta == null ? "null" : dto.sCveRespuesta) +
                        ", @p_iCveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? "null" : dto.iCveTipoEvaluacion.ToString()) +
                        ", @p_cObservacion = " + (dto.sObservacion == null ? "null" : dto.sObservacion) +
                        ", @p_lActivo = " + (dto.bActivo == null ? "null" : dto.bActivo.ToString());

                bool response = false;
                cmd.ExecuteNonQuery();
                response = true;
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - INSERT_RESPUESTA_EXAMEN : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// The parameters match the insert except that bActivo is left out, so an edit changes the
        /// answer and observation without touching the active flag. No call string is built here,
        /// so an error log from this method holds only its name and the server message.
        /// </summary>
        public bool UPDATE_RESPUESTA_EXAMEN_EDITABLE(EvDRespuestaExamenDto dto)
        {
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_RESPUESTA_EXAMEN_EDITABLE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePregunta", SqlDbType.VarChar, dto.sCvePregunta));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveRespuesta", SqlDbType.VarChar, dto.sCveRespuesta));
                cmd.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservacion));

                bool response = false;
                cmd.ExecuteNonQuery();
                response = true;
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - UPDATE_RESPUESTA_EXAMEN_EDITABLE : "
                                        + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Takes no input and returns the rows its procedure selects for synchronisation, in the
        /// same eight-field shape that INSERT_RESPUESTA_EXAMEN writes; an empty result gives an
        /// empty list.
        /// </summary>
        public List<EvDRespuestaExamenDto> SEARCH_EVD_RESPUESTA_EXAMEN_SYNC()
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                sqlCad = SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNC;
                int count = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                List<EvDRespuestaExamenDto> response = new List<EvDRespuestaExamenDto>();

                while (reader.Read())
                {
                    EvDRespuestaExamenDto o;
                    int i = 0;

                    o = new EvDRespuestaExamenDto();
                    // The column order must be consecutive number, exam, CURP, question, answer,
                    // evaluation type, observation, active; the two numeric columns are read with
                    // GetSmallInt and the flag with GetBool.
                    o.iConsecutivo = DBNullToNotNull.GetSmallInt(reader, i++);
                    o.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    o.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    o.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    o.sCveRespuesta = DBNullToNotNull.GetString(reader, i++);
                    o.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(reader, i++);
                    o.sObservacion = DBNullToNotNull.GetString(reader, i++);
                    o.bActivo = DBNullToNotNull.GetBool(reader, i++);

                    response.Add(o);
                    count++;
                }
                // The reader is closed before returning so the shared connection is free for the
                // next command.
                reader.Close();
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - SEARCH_EVD_RESPUESTA_EXAMEN_SYNC : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Updates one synchronised row by its five key fields. This method sends both numeric keys
        /// as Int, whereas the other methods use TinyInt or SmallInt.
        /// </summary>
        public bool UPDATE_EVD_RESPUESTA_EXAMEN_SYNC(EvDRespuestaExamenDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_Consecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_CveExamen", SqlDbType.VarChar, dto.sCveExamen));
                cmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_CvePregunta", SqlDbType.VarChar, dto.sCvePregunta));
                cmd.Parameters.Add(NewInputParameter("@p_CveTipoEvaluacion", SqlDbType.Int, dto.iCveTipoEvaluacion));

                // In this log text a null numeric key is written as 0, not as null, and the parts
                // are separated by spaces with no commas. For example, a null consecutive number
                // with evaluation type 2 logs "@p_Consecutivo = 0 ... @p_CveTipoEvaluacion = 2".
                sqlCad = "usp_UpdateSyncEvDRespuestaExamen @p_Consecutivo = " + (dto.iConsecutivo == null ? (short?)0 : dto.iConsecutivo) +
                        " @p_CveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                        " @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                        " @p_CvePregunta = " + (dto.sCvePregunta == null ? "null" : dto.sCvePregunta) +
                        " @p_CveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? (short?)0 : dto.iCveTipoEvaluacion);

                bool response = false;
                // The affected-row count is stored but never checked, so an update that matches no
                // row still returns true.
                int respuesta = cmd.ExecuteNonQuery();
                response = true;
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC : "
                                        + sqlCad + " | Error: " + e.Message);
                // A new Exception is thrown with the same text that was logged, so a caller
                // catching only SqlException will not catch this failure, and the original
                // exception is not attached as the inner exception.
                throw new Exception("EvDRespuestaExamenDao - SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC : "
                                        + sqlCad + " | Error: " + e.Message);
            }
        }

        #endregion

    }
}
