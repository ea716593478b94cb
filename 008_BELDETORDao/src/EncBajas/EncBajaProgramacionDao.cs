/*
 * Data access for EncBaja survey schedules. It creates and updates a schedule, finds the schedules
 * that should raise an availability alarm, reads the recipient data for the notification email,
 * and reads and marks schedules for sync with the central database. Each method builds a
 * stored-procedure command through AbstractDao on the shared connection and transaction, runs it,
 * and maps any rows to EncBajaProgramacionDto. On SqlException it logs the command text before
 * throwing. ACTUALIZAR_PROGRAMACION finds its row by Id, and the sync read yields the Id, Anio and
 * Folio that UPDATE_ENC_BAJA_PROGRAMACION_SYNC takes.
 */
using BELDETOR.Dto.EncBajas;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.EncBajas {
    public class EncBajaProgramacionDao : AbstractDao {

        /*Stored Procedures utilizados*/
        private const string SP_SEARCH_ALARMA_PROGRAMACION = "usp_EncBaja_ReadAlarmaEncuestaBajas";
        private const string SP_SEARCH_ENC_BAJA_PROGRAMACION_SYNC = "usp_ReadSyncEncBajaProgramacion";
        private const string SP_UPDATE_ENC_BAJA_PROGRAMACION_SYNC = "usp_UpdateSyncEncBajaProgramacion";
        private const string SP_CREATE_PROGRAMACION = "usp_EncBaja_CreateProgramacion";
        private const string SP_UPDATE_PROGRAMACION = "usp_EncBaja_UpdateProgramacion";
        private const string SP_READ_PROGRAMACION_CORREO = "usp_EncBaja_ReadProgramacionCorreo";

        /// <summary>
        /// Constructor de la clase.
        /// </summary>
        /// <param name="sqlConnection">Conexión a la Base de datos.</param>
        /// <param name="sqlTransaction">Transacción a la Base de datos.</param>
        public EncBajaProgramacionDao (SqlConnection sqlConnection, SqlTransaction sqlTransaction): base(sqlConnection, sqlTransaction) {
        }

        /// <summary>
        /// Método que crea la programación que ejecutará el cuestionario de evaluación de la calidad.
        /// </summary>
        /// <returns>Id de la programación creada.</returns>
        public int CREATE_PROGRAMACION(EncBajaProgramacionDto encBajaProgramacion) {

            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_CREATE_PROGRAMACION);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // Uses NewParameter with no explicit SqlDbType, unlike the typed NewInputParameter
            // calls elsewhere. All six fields are sent unconditionally, in contrast to
            // ACTUALIZAR_PROGRAMACION.
            sqlCommand.Parameters.Add(NewParameter("@p_iAnio", encBajaProgramacion.Anio));
            sqlCommand.Parameters.Add(NewParameter("@p_iFolio", encBajaProgramacion.Folio));
            sqlCommand.Parameters.Add(NewParameter("@p_dBaja", encBajaProgramacion.Baja));
            sqlCommand.Parameters.Add(NewParameter("@p_cCveMotivoBaja", encBajaProgramacion.CveMotivoBaja));
            sqlCommand.Parameters.Add(NewParameter("@p_bCapturadaDirectora", encBajaProgramacion.CapturadaDirectora));
            sqlCommand.Parameters.Add(NewParameter("@p_dCapturaDirectora", encBajaProgramacion.CapturaDirectora));

            try {
                // The command text is captured before execution so the log line shows the call
                // that failed.
                sComandoSql = ObtenerQueryStoredProcedure(sqlCommand);
                // ExecuteScalar returns the first column of the first row, and the cast requires
                // it to be an Int32; this value is returned as the id of the new schedule.
                return (int)sqlCommand.ExecuteScalar();

            } catch (SqlException ex) {
                CommonLogger.EscribeLog("EncBajaProgramacionDao - CREATE_PROGRAMACION" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }                
        }

        /// <summary>
        /// Método para actualizar una programación existente con la información proveniente del proceso Offline.
        /// </summary>
        /// <param name="encBajaProgramacion">Datos de la programación creada.</param>
        /// <returns>Confirmación de la actualización realizada.</returns>
        public bool ACTUALIZAR_PROGRAMACION(EncBajaProgramacionDto encBajaProgramacion) {

            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PROGRAMACION);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // Id selects the schedule to update and is always sent.
            sqlCommand.Parameters.Add(NewParameter("@p_iId", encBajaProgramacion.Id));
            // Optional fields are sent only when set: a positive Anio or Folio, a Baja later than
            // DateTime.MinValue, and a non-empty CveMotivoBaja. For example, Anio 0, Folio 15 and
            // a default Baja send only @p_iId, @p_iFolio and the two director fields.
            if(encBajaProgramacion.Anio > 0) sqlCommand.Parameters.Add(NewParameter("@p_iAnio", encBajaProgramacion.Anio));
            if(encBajaProgramacion.Folio > 0) sqlCommand.Parameters.Add(NewParameter("@p_iFolio", encBajaProgramacion.Folio));
            if(encBajaProgramacion.Baja > DateTime.MinValue) sqlCommand.Parameters.Add(NewParameter("@p_dBaja", encBajaProgramacion.Baja));
            if(!string.IsNullOrEmpty(encBajaProgramacion.CveMotivoBaja)) sqlCommand.Parameters.Add(NewParameter("@p_cCveMotivoBaja", encBajaProgramacion.CveMotivoBaja));
            // The director capture flag and date are always passed, whatever their value.
            sqlCommand.Parameters.Add(NewParameter("@p_bCapturadaDirectora", encBajaProgramacion.CapturadaDirectora));
            sqlCommand.Parameters.Add(NewParameter("@p_dCapturaDirectora", encBajaProgramacion.CapturaDirectora));

            try {
                sComandoSql = ObtenerQueryStoredProcedure(sqlCommand);
                sqlCommand.ExecuteNonQuery();
                // Returns true after the update runs; the affected-row count is not checked.
                return true;
            } catch(SqlException ex) {
                CommonLogger.EscribeLog("EncBajaProgramacionDao - ACTUALIZAR_PROGRAMACION" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Método que consulta si se cumple con los criterios de programación para mostrar o no una alarma de 
        /// que la evaluación de calidad está disponible.
        /// </summary>
        /// <returns>Mostrar o no la alarma con la información de la programación correspondiente.</returns>                                                
        public List<EncBajaProgramacionDto> SEARCH_ALARMA_PROGRAMACION() {
            string sComandoSql = "";

            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ALARMA_PROGRAMACION);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sComandoSql = SP_SEARCH_ALARMA_PROGRAMACION;
            
            // The reader starts as null. If ExecuteReader throws, the catch leaves it unclosed
            // because there is nothing to close.
            SqlDataReader reader = null;
            try
            {
                // No parameters are sent, so the procedure alone decides which schedules qualify
                // for the alarm.
                reader = sqlCommand.ExecuteReader();
                List<EncBajaProgramacionDto> encBajaProgramacionDtos = new List<EncBajaProgramacionDto>();
                while (reader.Read())
                {
                    // The column index restarts at 0 for each row and advances once per field, so
                    // the procedure must return these eight columns in this order.
                    int j = 0;
                    EncBajaProgramacionDto alarmaProgramacionDto = new EncBajaProgramacionDto();

                    alarmaProgramacionDto.Id = DBNullToNotNull.GetInt(reader, j++);
                    alarmaProgramacionDto.Anio = DBNullToNotNull.GetSmallInt(reader, j++);
                    // Folio is read as decimal and Anio as smallint, matching the typed parameters
                    // that UPDATE_ENC_BAJA_PROGRAMACION_SYNC sends.
                    alarmaProgramacionDto.Folio = DBNullToNotNull.GetDecimal(reader, j++);
                    alarmaProgramacionDto.Baja = DBNullToNotNull.GetDateTime(reader, j++);
                    alarmaProgramacionDto.CveMotivoBaja = DBNullToNotNull.GetString(reader, j++);   
                    alarmaProgramacionDto.CapturadaDirectora = DBNullToNotNull.GetBool(reader, j++);
                    alarmaProgramacionDto.CapturaDirectora = DBNullToNotNull.GetDateTime(reader, j++);
                    // Vencimiento is read as a string, not a date, so any formatting comes from
                    // the procedure.
                    alarmaProgramacionDto.Vencimiento = DBNullToNotNull.GetString(reader, j++);
                    // Every returned row is flagged Enviar = true; the flag is not read from the
                    // database.
                    alarmaProgramacionDto.Enviar = true;
                    encBajaProgramacionDtos.Add(alarmaProgramacionDto);
                }
                // The reader is closed on the success path before returning, and an empty result
                // gives an empty list.
                reader.Close();
                return encBajaProgramacionDtos; 
            }
            catch (SqlException ex)
            {
                if (reader != null) reader.Close();
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método para consultar la información de la programación que ejecutó la evaluación de calidad que va a ser 
        /// enviada via correo a padres de familia.
        /// </summary>
        public EncBajaProgramacionDto READ_PROGRAMACION_CORREO(int idEncBajaProgramacion) {

            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_READ_PROGRAMACION_CORREO);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // The schedule id is the only parameter. The reader is declared outside the try so
            // that the catch can close it.
            sqlCommand.Parameters.Add(NewInputParameter("@p_iIdEncBajaProgramacion", SqlDbType.Int, idEncBajaProgramacion));

            List<EncBajaProgramacionDto> programacion = new List<EncBajaProgramacionDto>();
            SqlDataReader reader = null;
            try {
                sComandoSql = ObtenerQueryStoredProcedure(sqlCommand);

                reader = sqlCommand.ExecuteReader();
                while(reader.Read()) {
                    EncBajaProgramacionDto asegurado = new EncBajaProgramacionDto();
                    asegurado.Id = Convert.ToInt32(reader["IdEncBajaProgramacion"]);
                    // The insured person's surnames, name and email go into a nested
                    // SolicitudExtendedDto, and the reason description goes into a MotivoBajaDto.
                    // Both are created for each row with only these fields set.
                    asegurado.Solicitud = new Dto.Inscripcion.SolicitudExtendedDto { sApellidoPaterno = Convert.ToString(reader["AseApellidoPaterno"]), sApellidoMaterno = Convert.ToString(reader["AseApellidoMaterno"]), sNombreAsegurado = Convert.ToString(reader["AseNombre"]), sCorreoElectronicoAsegurado = Convert.ToString(reader["AseCorreoElectronico"]) };
                    // Convert.ToDateTime throws InvalidCastException on a DBNull FechaBaja, and
                    // the SqlException catch does not handle that.
                    asegurado.Baja = Convert.ToDateTime(reader["FechaBaja"]);
                    asegurado.MotivoBaja = new Dto.MotivoBajaDto { sDescripcion = Convert.ToString(reader["MotBajDescripcion"]) };
                    programacion.Add(asegurado);
                }

                reader.Close();
                // Only the first row is returned; any further rows are read and dropped. With no
                // rows, the index throws ArgumentOutOfRangeException, which is also outside the
                // SqlException catch.
                return programacion[0];
            } catch(SqlException ex) {
                if (reader != null) reader.Close();
                CommonLogger.EscribeLog("EncBajaProgramacionDao - READ_PROGRAMACION_CORREO" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Método que regresa la información que se sincronizará de las evaluaciones de bajas.
        /// </summary>
        /// <returns>Lista de Encuesta bajas ya contestadas.</returns>
        public List<EncBajaProgramacionDto> SEARCH_ENC_BAJA_PROGRAMACION_SYNC() {
            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ENC_BAJA_PROGRAMACION_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sComandoSql = SP_SEARCH_ENC_BAJA_PROGRAMACION_SYNC;
            int iRegistros = 0;
            SqlDataReader reader = null;

            try {
                reader = sqlCommand.ExecuteReader();
                List<EncBajaProgramacionDto> respuestas = new List<EncBajaProgramacionDto>();

                // Seven columns are mapped by position in the same order as the alarm query,
                // without Vencimiento. Enviar is not set here.
                while(reader.Read()) {
                    int c = 0;
                    EncBajaProgramacionDto dto = new EncBajaProgramacionDto();
                    dto.Id = DBNullToNotNull.GetInt(reader, c++);
                    dto.Anio = DBNullToNotNull.GetSmallInt(reader, c++);
                    dto.Folio = DBNullToNotNull.GetDecimal(reader, c++);
                    dto.Baja = DBNullToNotNull.GetDateTime(reader, c++);
                    dto.CveMotivoBaja = DBNullToNotNull.GetString(reader, c++);
                    dto.CapturadaDirectora = DBNullToNotNull.GetBool(reader, c++);
                    dto.CapturaDirectora = DBNullToNotNull.GetDateTime(reader, c++);

                    respuestas.Add(dto);
                    iRegistros++;
                }
                // Returning from inside the try still runs the finally block, which closes the
                // reader.
                return respuestas;
            } catch(SqlException ex) {
                CommonLogger.EscribeLog("EncBajaProgramacionDao - SEARCH_ENC_BAJA_PROGRAMACION_SYNC" + " : " + sComandoSql + " | Error: " + ex.Message);
                throw ex;
            } finally {
                // A null reader from a failed ExecuteReader has nothing to close.
                if(reader != null && !reader.IsClosed) {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Método para indicar que la información de bajas ya fué sincronizada con la central.
        /// </summary>
        /// <param name="dto">Programación sincronizada.</param>
        public bool UPDATE_ENC_BAJA_PROGRAMACION_SYNC(EncBajaProgramacionDto dto) {
            string sComandoSql = "";
            try {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ENC_BAJA_PROGRAMACION_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;                


                // Id, Anio and Folio together identify the synced schedule. Their types match how
                // SEARCH_ENC_BAJA_PROGRAMACION_SYNC reads them: int, smallint and decimal.
                sqlCommand.Parameters.Add(NewInputParameter("@p_Id", SqlDbType.Int, dto.Id));
                sqlCommand.Parameters.Add(NewInputParameter("@p_Anio", SqlDbType.SmallInt, dto.Anio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_Folio", SqlDbType.Decimal, dto.Folio));

                // This readable command text is built by hand for the log. For example, Id 7 and
                // Folio 15 give '... @p_Id = 7 @p_Anio = ... @p_Folio = 15'.
                sComandoSql = "usp_UpdateSyncEncBajaProgramacion" + "  @p_Id = " + dto.Id.ToString() + " @p_Anio = " + dto.Anio.ToString() + " @p_Folio = " + dto.Folio.ToString()  ;

                bool isTodoBien = false;
                var res = sqlCommand.ExecuteNonQuery();
                isTodoBien = true;

                return isTodoBien;
            } catch(SqlException ex) {
                CommonLogger.EscribeLog("EncBajaProgramacionDao - UPDATE_ENC_BAJA_PROGRAMACION_SYNC" + " : " + sComandoSql + " | Error: " + ex.Message);
                // The thrown Exception repeats the full log text, so the caller's message names
                // the procedure and the values that were sent.
                throw new Exception("EncBajaProgramacionDao - UPDATE_ENC_BAJA_PROGRAMACION_SYNC" + " : " + sComandoSql + " | Error: " + ex.Message);
            }
        }
    }
}
