/*
 * Data access for EncBaja survey answers: it inserts one answer per call, reads the answers to be
 * synchronized with the central database, and marks answers as synced. Each answer links a
 * schedule id to a category-question id, with a yes/no value and optional free text. All calls go
 * through stored procedures on the connection and transaction supplied to the constructor. SQL
 * errors are logged with the command text before being rethrown.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Framework.Logger;
using System.Collections.Generic;
using BELDETOR.Dto.EncBajas;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.EncBajas {

    public class EncBajaRespuestaDao : AbstractDao {

        /*Stored Procedures utilizados*/
        private const string SP_CREATE_RESPUESTA = "usp_EncBaja_CreateRespuesta";
        private const string SP_INSERT_RESPUESTA = "usp_EncBaja_InsertRespuesta";
        private const string SP_SEARCH_ENC_BAJA_RESPUESTA_SYNC = "usp_ReadSyncEncBajaRespuesta";
        private const string SP_UPDATE_ENC_BAJA_RESPUESTA_SYNC = "usp_UpdateSyncEncBajaRespuesta";

        /// <summary>
        /// Constructor de la clase.
        /// </summary>
        /// <param name="sqlConnection">Conexión a la Base de datos.</param>
        /// <param name="sqlTransaction">Transacción a la Base de datos.</param>
        public EncBajaRespuestaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction): base(sqlConnection, sqlTransaction) {

        }

        /// <summary>
        /// Método para insertar una respuesta de la Evaluación de Bajas.
        /// </summary>
        /// <param name="encBajaRespuesta">Respuesta a insertar.</param>
        /// <returns>Confirmación de la inserción realizada.</returns>
        public bool INSERTAR_RESPUESTA(EncBajaRespuestaDto encBajaRespuesta) {
            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_CREATE_RESPUESTA);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // IdProgramacion and IdCategoriaPregunta tie the answer to a schedule and to a
            // category-question entry.
            sqlCommand.Parameters.Add(NewParameter("@p_iIdProgramacion", encBajaRespuesta.IdProgramacion));
            sqlCommand.Parameters.Add(NewParameter("@p_iIdCategoriaPregunta", encBajaRespuesta.IdCategoriaPregunta));
            // Both the boolean answer and the free-text answer are always sent; the method does
            // not choose between them by question type.
            sqlCommand.Parameters.Add(NewParameter("@p_bRespuesta", encBajaRespuesta.Respuesta));
            sqlCommand.Parameters.Add(NewParameter("@p_cRespuestaAbierta", encBajaRespuesta.RespuestaAbierta));

            try {
                // The command text is built before execution so that a failure logs the exact
                // call.
                sComandoSql = ObtenerQueryStoredProcedure(sqlCommand);
                sqlCommand.ExecuteNonQuery();
                // Returns true once the insert runs; failures surface only as exceptions.
                return true;
            } catch(SqlException ex) {
                CommonLogger.EscribeLog("EncBajaRespuestaDao - INSERTAR_RESPUESTA" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Método que regresa la información que se sincronizará de las repuestas de bajas.
        /// </summary>
        /// <returns>Lista de Encuesta bajas ya contestadas.</returns>
        public List<EncBajaRespuestaDto> SEARCH_ENC_BAJA_RESPUESTA_SYNC() {
            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ENC_BAJA_RESPUESTA_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sComandoSql = SP_SEARCH_ENC_BAJA_RESPUESTA_SYNC;
            int iRegistros = 0;
            SqlDataReader reader = null;

            try {
                // No parameters are sent, so the procedure chooses which answers are returned for
                // sync.
                reader = sqlCommand.ExecuteReader();
                List<EncBajaRespuestaDto> respuestas = new List<EncBajaRespuestaDto>();

                while(reader.Read()) {
                    int c = 0;
                    EncBajaRespuestaDto dto = new EncBajaRespuestaDto();
                    // Four columns are read by position: schedule id, category-question id, answer
                    // flag and free text. The procedure must keep this order.
                    dto.IdProgramacion = DBNullToNotNull.GetInt(reader, c++);
                    dto.IdCategoriaPregunta = DBNullToNotNull.GetInt(reader, c++);
                    dto.Respuesta = DBNullToNotNull.GetBool(reader, c++);
                    dto.RespuestaAbierta = DBNullToNotNull.GetString(reader, c++);

                    respuestas.Add(dto);
                    iRegistros++;
                }
                // The finally block runs after this return and closes the reader if it is still
                // open.
                return respuestas;
            } catch(SqlException ex) {
                CommonLogger.EscribeLog("EncBajaRespuestaDao - SEARCH_ENC_BAJA_RESPUESTA_SYNC" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw ex;
            } finally {
                if(!reader.IsClosed) {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Método para indicar que la información de bajas ya fué sincronizada con la central.
        /// </summary>
        public bool UPDATE_ENC_BAJA_RESPUESTA_SYNC(EncBajaRespuestaDto dto) {
            string sComandoSql = "";
            try {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ENC_BAJA_RESPUESTA_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // No parameters are attached, so the logged command text holds only the procedure
                // name, and dto plays no part in the call.
                sComandoSql = ObtenerQueryStoredProcedure(sqlCommand);
                bool isTodoBien = false;
                // The affected-row count is not checked, so true is returned whenever the
                // procedure completes.
                var res = sqlCommand.ExecuteNonQuery();
                isTodoBien = true;

                return isTodoBien;
            } catch(SqlException ex) {
                CommonLogger.EscribeLog("EncBajaRespuestaDao - UPDATE_ENC_BAJA_RESPUESTA_SYNC" + " : " + sComandoSql + " | Error: " + ex.Message);
                // The SqlException is replaced by an Exception carrying the same text that was
                // logged.
                throw new Exception("EncBajaRespuestaDao - UPDATE_ENC_BAJA_RESPUESTA_SYNC" + " : " + sComandoSql + " | Error: " + ex.Message);
            }
        }
    }
}
