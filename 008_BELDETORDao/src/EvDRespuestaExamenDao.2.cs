using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Clase que concentra los métodos de la entidad 'tbl_EvDRespuestaExamen'.
    /// </summary>
    public class EvDRespuestaExamenDao : AbstractDao
    {
        #region Variables

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de actualizar las respuestas Examen y dejarlas como eliminadas (Inactivo).
        /// </summary>
        private const string SP_UPDATE_RESPUESTA_EXAMEN_ELIMINAR = "usp_UpdateRespuestaExamenEliminar";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de guardar la respuesta del examen.
        /// </summary>
        private const string SP_INSERT_RESPUESTA_EXAMEN = "usp_CreateRespuestaExamenCapturaEvaluacion";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de actualizar la calificación de 'Total' de los Exámenes.
        /// </summary>
        private const string SP_UPDATE_RESPUESTA_EXAMEN_EDITABLE = "usp_UpdateRespuestaExamenEditable";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de actualizar la/las respuesta/s del/los Examen/es de Evaluación Adelantada.
        /// </summary>
        private const string SP_UPDATE_RESPUESTA_EXAMEN_ADELANTADA_EDITABLE = "usp_UpdateRespExamenAdelantadaEditable";
              
        /// <summary>
        /// Nombre del Stored Procedure que se encarga de consultar las respuestas de exámenes que han cambiado en el Sync.
        /// </summary>
        private const string SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNC = "usp_ReadSyncEvDRespuestaExamen";
              
        /// <summary>
        /// Nombre del Stored Procedure que se encarga de actualizar las respuestas del Examen que se han cambiado en el Sync.
        /// </summary>
        private const string SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC = "usp_UpdateSyncEvDRespuestaExamen";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de consultar las respuestas de exámenes que han cambiado en el Servidor.
        /// </summary>
        private const string SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNCENV = "usp_ReadSyncEvDRespuestaExamenEnv";
        
        #endregion Variables

        #region Constructor

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="sqlConnection">Objeto de la Conexión</param>
        /// <param name="sqlTransaction">Objeto de la Transacción</param>
        public EvDRespuestaExamenDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
            //No es necesario colocar nada.
        }

        #endregion Constructor

        #region Métodos

        /// <summary>
        /// Método para actualizar el registro de las respuestas Examen y se dejan inactivos.
        /// </summary>
        /// <param name="dto">Objeto 'EvDProgramacionNinoExamenDto'.</param>
        /// <returns>'True' al actualizar exitosamente, 'False' si se llega a presentar alguna anomalia.</returns>
        public bool UPDATE_RESPUESTA_EXAMEN_ELIMINAR(EvDProgramacionNinoExamenDto dto)
        {
            // Empty until the command text is built, so a failure while creating the command logs
            // an empty text.
            string sSQLCommand = "";
            try
            {
                SqlCommand Command = GetNewCommand(SP_UPDATE_RESPUESTA_EXAMEN_ELIMINAR);
                Command.CommandType = CommandType.StoredProcedure;

                // iConsecutivo and iCveTipoEvaluacion are sent as TinyInt, so values outside 0 to
                // 255 fail when the command runs.
                Command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                Command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // This is only a readable copy of the call for the log; values are concatenated
                // without quotes.
                sSQLCommand = "usp_UpdateRespuestaExamenEliminar" +
                " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) +
                ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                ", @p_iCveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? "null" : dto.iCveTipoEvaluacion.ToString())
                ;

                bool bResult = false;

                // The row count is ignored, so the method returns true even when no answer
                // matched; failures surface only as exceptions.
                Command.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - UPDATE_RESPUESTA_EXAMEN_ELIMINAR : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }        

        /// <summary>
        /// Método para guardar la respuesta del examen.
        /// </summary>
        /// <param name="dto">Objeto 'EvDRespuestaExamenDto'.</param>
        /// <returns>'True' al guardar exitosamente, 'False' si se llega a presentar alguna anomalia.</returns>
        public bool INSERT_RESPUESTA_EXAMEN(EvDRespuestaExamenDto dto)
        {
            string sSQLCommand = "";
            try
            {
                SqlCommand Command = GetNewCommand(SP_INSERT_RESPUESTA_EXAMEN);
                Command.CommandType = CommandType.StoredProcedure;

                // Here the same keys go as SmallInt, while the edit and delete methods send them
                // as TinyInt.
                Command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.SmallInt, dto.iConsecutivo));
                Command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_cCvePregunta", SqlDbType.VarChar, dto.sCvePregunta));
                Command.Parameters.Add(NewInputParameter("@p_cCveRespuesta", SqlDbType.VarChar, dto.sCveRespuesta));
                Command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));
                Command.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservacion));
                // A null bActivo is passed to the procedure as is; what that means for the new row
                // is decided by the procedure.
                Command.Parameters.Add(NewInputParameter("@p_lActivo", SqlDbType.Bit, dto.bActivo));

                sSQLCommand = "usp_CreateRespuestaExamenCapturaEvaluacion" +
                " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) +
                ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                ", @p_cCvePregunta = " + (dto.sCvePregunta == null ? "null" : dto.sCvePregunta) +
                ", @p_cCveRespuesta = " + (dto.sCveRespuesta == null ? "null" : dto.sCveRespuesta) +
                ", @p_iCveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? "null" : dto.iCveTipoEvaluacion.ToString()) +
                ", @p_cObservacion = " + (dto.sObservacion == null ? "null" : dto.sObservacion) +
                ", @p_lActivo = " + (!dto.bActivo.HasValue ? "null" : dto.bActivo.ToString())
                ;

                bool bResult = false;

                // Returns true as soon as the call completes without an exception; false is never
                // returned.
                Command.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - INSERT_RESPUESTA_EXAMEN : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }

        /// <summary>
        /// Método para actualizar la respuesta a la/las pregunta/s del/los Examen/es de Evaluación.
        /// </summary>
        /// <param name="dto">Objeto 'EvdRespuestaExamenDto'.</param>
        /// <returns>'True' si la actualización fue exitosa, 'false' en caso contrario.</returns>
        public bool UPDATE_RESPUESTA_EXAMEN_EDITABLE(EvDRespuestaExamenDto dto)
        {
            // Unlike the other methods, no command text is built, so the log line has only the
            // error message.
            try
            {
                SqlCommand Command = GetNewCommand(SP_UPDATE_RESPUESTA_EXAMEN_EDITABLE);
                Command.CommandType = CommandType.StoredProcedure;

                
                // The parameters identify the answer by consecutive, exam, child CURP, question
                // and evaluation type, and supply the new answer and observation.
                Command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                Command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_cCvePregunta", SqlDbType.VarChar, dto.sCvePregunta));
                Command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                Command.Parameters.Add(NewInputParameter("@p_cCveRespuesta", SqlDbType.VarChar, dto.sCveRespuesta));
                Command.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservacion));


                bool bResult = false;

                // The affected row count is not checked, so an update that matches no row still
                // reports true.
                Command.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - UPDATE_RESPUESTA_EXAMEN_EDITABLE :  | Error: " + exs.Message);
                throw exs;
            }
        }

        /// <summary>
        /// Método que obtiene las respuestas de Exámenes que han cambiado desde el Sync.
        /// </summary>
        /// <returns>Colección de Objetos 'EvDRespuestaExamenDto'.</returns>
        public List<EvDRespuestaExamenDto> SEARCH_EVD_RESPUESTA_EXAMEN_SYNC()
        {
            string sSQLCommand = "";
            // The command is created outside the try, so failures here are neither logged nor
            // caught.
            SqlCommand Command = GetNewCommand(SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNC);
            Command.CommandType = CommandType.StoredProcedure;

            sSQLCommand = SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNC;
           
            // The counter is incremented but never read.
            int cont = 0;
            SqlDataReader Sqldr = null;
            try
            {

                // The procedure takes no parameters; which answers count as changed since the sync
                // is decided by the procedure.
                Sqldr = Command.ExecuteReader();

                List<EvDRespuestaExamenDto> oList = new List<EvDRespuestaExamenDto>();

                while (Sqldr.Read())
                {
                    EvDRespuestaExamenDto oDto;

                    int column = 0;

                    oDto = new EvDRespuestaExamenDto();
                    // The column order of usp_ReadSyncEvDRespuestaExamen must match these
                    // positional reads: consecutive, exam, CURP, question, answer, type,
                    // observation, active.
                    oDto.iConsecutivo = DBNullToNotNull.GetSmallInt(Sqldr, column++);
                    oDto.sCveExamen = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sCURPNino = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sCvePregunta = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sCveRespuesta = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(Sqldr, column++);
                    oDto.sObservacion = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.bActivo = DBNullToNotNull.GetBool(Sqldr, column++);
                    

                    oList.Add(oDto);

                    cont++;
                }
                return oList;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - SEARCH_EVD_RESPUESTA_EXAMEN_SYNC : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
            finally
            {
                // Closing in finally frees the connection even when reading a row throws, which
                // matters when it is shared with a transaction.
                if(Sqldr != null && !Sqldr.IsClosed)
                {
                    Sqldr.Close();
                }
            }
        }

        /// <summary>
        /// Método que obtiene las respuestas de Exámenes que han cambiado desde el Servidor.
        /// </summary>
        /// <returns>Colección de Objetos 'EvDRespuestaExamenDto'.</returns>
        public List<EvDRespuestaExamenDto> SEARCH_EVD_RESPUESTA_EXAMEN_SYNCENV()
        {
            string sSQLCommand = "";
            // This is the server-side counterpart of SEARCH_EVD_RESPUESTA_EXAMEN_SYNC, with the
            // same eight columns in the same order.
            SqlCommand Command = GetNewCommand(SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNCENV);
            Command.CommandType = CommandType.StoredProcedure;

            sSQLCommand = SP_SEARCH_EVD_RESPUESTA_EXAMEN_SYNCENV;

            int cont = 0;
            SqlDataReader Sqldr = null; 
            try
            {

                Sqldr = Command.ExecuteReader();

                List<EvDRespuestaExamenDto> oList = new List<EvDRespuestaExamenDto>();

                while (Sqldr.Read())
                {
                    EvDRespuestaExamenDto oDto;

                    int column = 0;

                    oDto = new EvDRespuestaExamenDto();
                    oDto.iConsecutivo = DBNullToNotNull.GetSmallInt(Sqldr, column++);
                    oDto.sCveExamen = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sCURPNino = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sCvePregunta = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sCveRespuesta = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(Sqldr, column++);
                    oDto.sObservacion = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.bActivo = DBNullToNotNull.GetBool(Sqldr, column++);                    


                    oList.Add(oDto);

                    cont++;
                }
                return oList;
            }
            catch (SqlException exs)
            {
                // The log label names the SYNC method rather than SYNCENV, so search the log for
                // both names.
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - SEARCH_EVD_RESPUESTA_EXAMEN_SYNC : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
            finally
            {
                if (Sqldr != null && !Sqldr.IsClosed)
                {
                    Sqldr.Close();
                }
            }
        }

        /// <summary>
        /// Método para actualizar las respuestas de los exámenes que cambiaron en la actualización.
        /// </summary>
        /// <param name="dto">Objeto 'EvDRespuestaExamenDto'.</param>
        /// <returns>'True' si la actualización es exitosa.</returns>
        public bool UPDATE_EVD_RESPUESTA_EXAMEN_SYNC(EvDRespuestaExamenDto dto)
        {
            string sSQLCommand = "";
            try
            {
                SqlCommand Command = GetNewCommand(SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC);
                Command.CommandType = CommandType.StoredProcedure;

                // Here the keys are sent as Int and the parameter names have no type prefix,
                // unlike the other update procedures.
                Command.Parameters.Add(NewInputParameter("@p_Consecutivo", SqlDbType.Int, dto.iConsecutivo));
                Command.Parameters.Add(NewInputParameter("@p_CveExamen", SqlDbType.VarChar, dto.sCveExamen));
                Command.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_CvePregunta", SqlDbType.VarChar, dto.sCvePregunta));
                Command.Parameters.Add(NewInputParameter("@p_CveTipoEvaluacion", SqlDbType.Int, dto.iCveTipoEvaluacion));


                // In this log text a missing key shows as 0 instead of null, and the parameters
                // are separated by spaces without commas.
                sSQLCommand = "usp_UpdateSyncEvDRespuestaExamen" +
                " @p_Consecutivo = " + (!dto.iConsecutivo.HasValue ? (short)0 : dto.iConsecutivo) +
                " @p_CveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                " @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                " @p_CvePregunta = " + (dto.sCvePregunta == null ? "null" : dto.sCvePregunta) +
                " @p_CveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? (short)0 : dto.iCveTipoEvaluacion)
                ;

                bool bResult = false;

                // iReturn holds the affected row count but is never checked; true is returned even
                // when zero rows changed.
                int iReturn = Command.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDRespuestaExamenDao - SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC : " + sSQLCommand + " | Error: " + exs.Message);
                // Wraps the error in a plain Exception, so callers catching SqlException will not
                // catch this one; the original exception is not kept as InnerException.
                throw new Exception("EvDRespuestaExamenDao - SP_UPDATE_EVD_RESPUESTA_EXAMEN_SYNC : " + sSQLCommand + " | Error: " + exs.Message);
            }
        }
        #endregion Métodos
    }
}
