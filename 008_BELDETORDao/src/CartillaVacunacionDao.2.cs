using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Clase de Acceso a Datos para catálogo Cartilla Vacunacion
    /// </summary>
    public class CartillaVacunacionDao : AbstractDao
    {
        //Se añadieron dos variables provisionales, uno de ellos contiene el nombre del sp y el otro guarda la sentencia o comando
        //para ser mostrados en caso de alguna excepción o error
        #region Constantes
        /// <summary>
        /// Constante para almacenar el nombre del sp de busqueda sin parametros para la funcionalidad sincronizacion de cartilla de vacunacion
        /// </summary>
        private const string SP_SEARCH_CARTILLA_VACUNACION_SYNC = "usp_ReadSyncCartillaVacunacion";

        /// <summary>
        /// Constante para almacenar el nombre del sp de actualizacion de parametros para la funcionalidad sincronizacion de cartilla de vacunacion
        /// </summary>
        private const string SP_UPDATE_CARTILLA_VACUNACION_SYNC = "usp_UpdateSyncCartillaVacunacion";

        /// <summary>
        /// Para validar .
        /// </summary>
        private const string SP_COUNT_EXISTE_CARTILLA_NINO = "usp_ReadCartillaVacunacionCount";

        /// <summary>
        /// Para Crear .
        /// </summary>
        private const string SP_CREATE_CARTILLA_VACUNACION = "usp_ReadCartilla";

        /// <summary>
        /// SP para actualizar la fecha programada de las vacunas .
        /// </summary>
        private const string SP_UPDATE_FECHA_PROG_CARTILLA = "usp_UpdateCartillaVacunacionCrea";
        
        private const string SP_SEARCH_CARTILLA_BY_CURP = "usp_Readvacunascartillavacunacion";
        
        private const string SP_UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION = "usp_UpdateCartillaVacunacionElimina";
        
        private const string SP_COUNT_NUM_MAX_DOSIS = "usp_ReadDosisMax";
        
        private const string SP_CREATE_VACUNA_CARTILLA_VACUNACION = "usp_CreateCartillaVacunacion";

        private const string SP_DELETE_VACUNA_CARTILLA_VACUNACION = "usp_DeleteCartillaVacunacion";

        private const string SP_UPDATE_CARTILLA_VACUNACION = "usp_UpdateCartillaVacunacionActualiza";

        private const string SP_SEARCH_REPORTE_VACUNAS = "usp_ReadReporteVacuna";

        private const string SP_SEARCH_REPORTE_INMUNIZACIONES = "usp_ReadInfoReporteInmunizaciones";

        private const string SP_SEARCH_ALARMA_VACUNAS = "usp_ReadAlarmaVacunas";

        private const string SP_UPDATE_VACUNA_INFLUENZA = "usp_ReadAgregaCartillasFaltante";

        private const string SP_SEARCH_NEW_REPORTE_INMUNIZACIONES = "usp_ReadRptCartillaVacunacion";

        private const string SP_UPDATE_REPROGRAMA_VACUNA = "usp_UpdateCartillaVacunacion";

        private const string SP_SEARCH_ALARMA_VACUNAS_SALAS = "usp_ReadAlarmaVacunasSala";
        #endregion

        #region Metodos

        /// <summary>
        /// Funcion para buscar registros sin parametros para la funcionalidad sincronizacion de cartilla de vacunacion 
        /// </summary>
        /// <returns>Retorna una lista de objetos con la información de la busqueda</returns>
        public List<CartillaVacunacionDto> SEARCH_CARTILLA_VACUNACION_SYNC()
        {            
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";

            //Se obtiene el comando necesario para invocar el store procedure
            SqlCommand command = GetNewCommand(SP_SEARCH_CARTILLA_VACUNACION_SYNC);
            //Se especifica que el query es un SP
            command.CommandType = CommandType.StoredProcedure;
            //Se le asigna el nombre del store procedure a la sentencia o comando
            sentenciaEspecial = SP_SEARCH_CARTILLA_VACUNACION_SYNC;
            // Counts the rows read below; nothing else in this method reads it.
            int contadorParametros = 0;


            //*No existen parametros

            SqlDataReader reader = null;
            // The command is built outside the try block, so only the execution and the reading
            // are covered by the SqlException handler and by the finally block that closes the
            // reader.
            try
            {
                //Ejecutar store procedure
                reader = command.ExecuteReader();

                // Stays empty when the procedure returns no rows; callers get an empty list, never
                // null.
                List<CartillaVacunacionDto> result = new List<CartillaVacunacionDto>();
                while (reader.Read())
                {
                    // Columns are read by position, so this order must match the column order of
                    // the procedure's result set exactly. Reordering the SELECT in the procedure
                    // silently puts values into the wrong fields.
                    int columnIndex = 0;
                    CartillaVacunacionDto dto = new CartillaVacunacionDto();
                    // DBNullToNotNull is used for every column so that a database NULL does not
                    // make the typed getters throw while a row is being mapped.
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, columnIndex++);
                    dto.sCveVacuna = DBNullToNotNull.GetString(reader, columnIndex++);
                    dto.sCveDosis = DBNullToNotNull.GetString(reader, columnIndex++);
                    // The scheduled date and the applied date may each be absent for a dose that
                    // has not been given yet, so both are read through the same NULL-tolerant
                    // getter.
                    dto.dFechaProg = DBNullToNotNull.GetDateTime(reader, columnIndex++);
                    dto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, columnIndex++);
                    dto.sObservaciones = DBNullToNotNull.GetString(reader, columnIndex++);
                    dto.iCveEsquemaVacunacion = DBNullToNotNull.GetInt(reader, columnIndex++);
                    dto.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, columnIndex++);

                    result.Add(dto);
                    contadorParametros++;
                }
                //Regresar el resultado del SP
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {


                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_CARTILLA_VACUNACION_SYNC : " + sentenciaEspecial 
                                         + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The finally block closes the reader on both the normal path and the error path.
                // On a connection without multiple active result sets, only one open reader is
                // allowed at a time, so a reader left open would block the next command.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Funcion para actualizar la cartilla de vacunacion para la función de sincronizacion de cartilla de vacunacion
        /// </summary>
        /// <param name="dto">Pasar valores a los parametros para la actualización desde la funcionalidad de sincronización</param>
        /// <returns>Retorna true en caso de exito y false en caso de fracaso</returns>
        public bool UPDATE_CARTILLA_VACUNACION_SYNC(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            // The whole body is inside the try block, so the log text is assigned only after the
            // parameters are added. If the procedure fails, the handler logs the full call with
            // its values.
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_UPDATE_CARTILLA_VACUNACION_SYNC);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
				// Dose and vaccine keys are sent as strings. Together with the child's CURP, they
				// identify the record being synchronized.
				command.Parameters.Add(NewInputParameter("@p_CveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
				command.Parameters.Add(NewInputParameter("@p_CveDosis", SqlDbType.VarChar, dto.sCveDosis));

                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_UpdateSyncCartillaVacunacion " +  " @p_CURPNino = " + dto.sCURPNino.ToString() 
                                    + " @p_CveVacuna = " + dto.sCveVacuna.ToString()
                                    + " @p_CveDosis = " + dto.sCveDosis.ToString();

                //Se ejecuta el SP
                bool resultado = false;
                // The affected-row count is not checked. The method returns true whenever the
                // procedure runs without error, even if it matched zero rows.
                int cantDat = command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {

                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_CARTILLA_VACUNACION_SYNC : " + sentenciaEspecial 
                                        + " | Error: " + ex.Message);
                // The SqlException is replaced by a plain Exception that carries the same text
                // that is written to the log. Callers that catch SqlException will not catch this
                // one. The log text also calls ToString on the three keys, so a null key raises
                // NullReferenceException before the procedure runs, and that exception is not
                // logged here.
                throw new Exception("CartillaVacunacionDao - UPDATE_CARTILLA_VACUNACION_SYNC : " + sentenciaEspecial 
                                        + " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Constructor de Tipo CartillaVacunacionDao
        /// </summary>
        /// <param name="sqlConnection">Conexión SQL</param>
        /// <param name="sqlTransaction">Trasacción SQL</param>
        public CartillaVacunacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        /// <summary>
        /// Returns the scalar count the procedure reports for the child's CURP; callers use it to
        /// decide whether the child already has a card.
        /// </summary>
        public long COUNT_EXISTE_CARTILLA_NINO(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_COUNT_EXISTE_CARTILLA_NINO);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadCartillaVacunacionCount" + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                //Se ejecuta el SP
                long resultado = 0;
                // If the procedure returns no row, ExecuteScalar gives null and Convert.ToInt64
                // turns it into 0. A DBNull value in the first column throws InvalidCastException
                // instead, and that exception is not caught by the SqlException handler.
                resultado = Convert.ToInt64(command.ExecuteScalar());

                // The value can be any non-negative count, not just 0 or 1.
                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - COUNT_EXISTE_CARTILLA_NINO : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the card-building procedure for one child through ExecuteNonQuery. Any rows the
        /// procedure selects are discarded.
        /// </summary>
        public bool CREATE_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_CREATE_CARTILLA_VACUNACION);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadCartilla" + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                //Se ejecuta el SP
                bool resultado = false;
                // Success means only that no SqlException was raised. The number of rows created
                // is not inspected.
                command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - CREATE_CARTILLA_VACUNACION : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sets the scheduled date for the child's card through the "Crea" procedure. The date and
        /// the CURP are the only inputs.
        /// </summary>
        public bool UPDATE_FECHA_PROG_CARTILLA(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_UPDATE_FECHA_PROG_CARTILLA);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_dFechProg", SqlDbType.DateTime, dto.dFechaProg));
                // When dFechaProg has no value, the log text shows "null"; the parameter itself
                // gets whatever NewInputParameter produces for a null nullable date.
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_UpdateCartillaVacunacionCrea" + " @p_dFechProg = " + (dto.dFechaProg == null ? "null" : dto.dFechaProg.Value.ToShortDateString()) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                //Se ejecuta el SP
                bool resultado = false;
                // The affected-row count is stored but never compared. A CURP with no card still
                // returns true.
                int cantDat = command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_FECHA_PROG_CARTILLA : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every vaccine and dose on one child's card. The list includes the icon name and
        /// the rescheduled flag used for display.
        /// </summary>
        public List<CartillaVacunacionExtendedDto> SEARCH_CARTILLA_BY_CURP(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando necesario para invocar el SP
                SqlCommand command = GetNewCommand(SP_SEARCH_CARTILLA_BY_CURP);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_Readvacunascartillavacunacion" + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                //Se ejecuta la consulta
                SqlDataReader reader = command.ExecuteReader();

                // An unknown CURP yields an empty list rather than an exception.
                List<CartillaVacunacionExtendedDto> result = new List<CartillaVacunacionExtendedDto>();
                while (reader.Read())
                {
                    // The ten columns are mapped by position. Adding or moving a column in the
                    // procedure requires the same change here.
                    int indexColumn = 0;
                    CartillaVacunacionExtendedDto extendedDto = new CartillaVacunacionExtendedDto();
                    extendedDto.sDescripcion = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sCveVacuna = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sCveDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sDescDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.dFechaProg = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    extendedDto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    extendedDto.sObservaciones = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sIcono = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, indexColumn++);
                    // bReprogramada comes from the last column; it reflects whether the dose was
                    // moved by UPDATE_REPROGRAMA_VACUNA's procedure.
                    extendedDto.bReprogramada = DBNullToNotNull.GetBool(reader, indexColumn++);

                    result.Add(extendedDto);
                }
                // The reader is closed only on the success path, before the list is returned.
                reader.Close();
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_CARTILLA_BY_CURP : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the "Elimina" update procedure for one vaccine dose of one child. The delete
        /// procedure is called separately in DELETE_VACUNA_CARTILLA_VACUNACION.
        /// </summary>
        public bool UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_ccveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                // Parameter names use the lower-case "ccve" prefix, so they must be spelled
                // exactly as the procedure declares them.
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // Vaccine, CURP and dose together select the dose to mark.
                command.Parameters.Add(NewInputParameter("@p_ccveDosis", SqlDbType.VarChar, dto.sCveDosis));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_UpdateCartillaVacunacionElimina" + " @p_ccveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_ccveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis);

                //Se ejecuta el SP
                bool resultado = false;
                // Returns true even when no dose matched, because the count is ignored.
                int cantDat = command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_ELIMINA_VACUNA_CARTILLA_VACUNACION : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the maximum dose number the procedure reports for this child and vaccine. Zero
        /// comes back when the procedure yields no row.
        /// </summary>
        public long COUNT_NUM_MAX_DOSIS(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_COUNT_NUM_MAX_DOSIS);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // Both the CURP and the vaccine key are needed. A null value is passed on as a
                // null parameter and is logged as "null".
                command.Parameters.Add(NewInputParameter("@p_cCveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadDosisMax" + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna);

                //Se ejecuta el SP
                long resultado = 0;
                // Same conversion rule as the existence count: a null scalar becomes 0, and a
                // DBNull value throws InvalidCastException.
                resultado = Convert.ToInt64(command.ExecuteScalar());

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - COUNT_NUM_MAX_DOSIS : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserts one dose row. The scheduled date is required by the log text below.
        /// </summary>
        public bool CREATE_VACUNA_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_CREATE_VACUNA_CARTILLA_VACUNACION);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // The vaccine, dose and CURP identify the new row. A duplicate is left to the
                // procedure to accept or reject.
                command.Parameters.Add(NewInputParameter("@p_cCveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                command.Parameters.Add(NewInputParameter("@p_cCveDosis", SqlDbType.VarChar, dto.sCveDosis));
                // dFechaProg.Value is read when the log text is built, so a dose without a
                // scheduled date throws InvalidOperationException before the procedure is called.
                // That exception is not caught by the SqlException handler.
                command.Parameters.Add(NewInputParameter("@p_dFechProg", SqlDbType.DateTime, dto.dFechaProg));
                // The applied date may be null for a dose that is only scheduled.
                command.Parameters.Add(NewInputParameter("@p_dFechAplic", SqlDbType.DateTime, dto.dFechaAplic));
                // Observations may be null; the log shows "null" for them.
                command.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                // The scheme key is an int on the DTO but is declared as VarChar here. The
                // procedure receives its text form.
                command.Parameters.Add(NewInputParameter("@p_iCveEsquemaVacunacion", SqlDbType.VarChar, dto.iCveEsquemaVacunacion));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_CreateCartillaVacunacion" + " @p_CurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + dto.sCveDosis + ", @p_dFechProg = " + dto.dFechaProg.Value.ToShortDateString() + ", @p_dFechAplic = " + (dto.dFechaAplic == null ? "null" : dto.dFechaAplic.Value.ToShortDateString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_iCveEsquemaVacunacion = " + (dto.iCveEsquemaVacunacion == null ? "null" : dto.iCveEsquemaVacunacion.ToString());

                //Se ejecuta el SP
                bool resultado = false;
                // The insert count is discarded; success is the absence of a SqlException.
                command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - CREATE_VACUNA_CARTILLA_VACUNACION : " + sentenciaEspecial + " | Error: " + ex.Message);
                // The log entry includes every value sent, so a failed insert can be replayed from
                // it.
                throw ex;
            }
        }

        /// <summary>
        /// Removes the dose row identified by vaccine, dose and CURP.
        /// </summary>
        public bool DELETE_VACUNA_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_DELETE_VACUNA_CARTILLA_VACUNACION);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                // The three keys must all be set to target a single dose.
                command.Parameters.Add(NewInputParameter("@p_cCveDosis", SqlDbType.VarChar, dto.sCveDosis));
                // A null CURP is sent as null, and the log text reads "null" for it.
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_DeleteCartillaVacunacion" + " @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                //Se ejecuta el SP
                bool resultado = false;
                // Deleting a dose that does not exist still returns true.
                command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - DELETE_VACUNA_CARTILLA_VACUNACION : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Records the application of a dose: how it was applied, observations and applied date.
        /// </summary>
        public bool UPDATE_CARTILLA_VACUNACION(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_UPDATE_CARTILLA_VACUNACION);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_ccveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                // The CURP and the vaccine key locate the card entry; the dose key is added last.
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // iCveTipoAplicacionDosis is a nullable int. The log prints "null" when it has no
                // value.
                command.Parameters.Add(NewInputParameter("@p_iCveTipoAplicacionDosis", SqlDbType.Int, dto.iCveTipoAplicacionDosis));
                command.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                // A null applied date is allowed here, unlike the scheduled date in the insert.
                command.Parameters.Add(NewInputParameter("@p_dFechAplic", SqlDbType.DateTime, dto.dFechaAplic));
                // The parameter order differs from the other methods, but parameters are matched
                // by name, so order does not matter.
                command.Parameters.Add(NewInputParameter("@p_ccveDosis", SqlDbType.VarChar, dto.sCveDosis));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_UpdateCartillaVacunacionActualiza" + " @p_ccveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iCveTipoAplicacionDosis = " + (dto.iCveTipoAplicacionDosis == null ? "null" : dto.iCveTipoAplicacionDosis.ToString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_dFechAplic = " + (dto.dFechaAplic == null ? "null" : dto.dFechaAplic.Value.ToShortDateString()) + ", @p_ccveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis);

                //Se ejecuta el SP
                bool resultado = false;
                // Row count unused; true means only that the procedure ran without error.
                int cantDat = command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_CARTILLA_VACUNACION : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Builds the monthly vaccine report for one delegation and unit. One row is returned per
        /// child and vaccine applied.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_REPORTE_VACUNAS(CartillaVacunacionExtendedDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando necesario para invocar el SP
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_VACUNAS);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cMes", SqlDbType.VarChar, dto.iMes));
                // The month and year are ints on the DTO but are sent as VarChar. The procedure
                // receives their text form.
                command.Parameters.Add(NewInputParameter("@p_cAnio", SqlDbType.VarChar, dto.iAnio));
                // The delegation and unit keys restrict the report to one site.
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                // Null keys are passed as nulls; how the procedure treats them is up to the
                // procedure.
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // sVacunasOmitidas is sent under the vaccine-key parameter. It is a single string
                // that may list several keys.
                command.Parameters.Add(NewInputParameter("@p_cCveVacuna", SqlDbType.VarChar, dto.sVacunasOmitidas));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadReporteVacuna" + " @p_cMes = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) + ", @p_cAnio = " + (dto.iAnio == null ? "null" : dto.iAnio.ToString()) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveVacuna = " + (dto.sVacunasOmitidas == null ? "null" : dto.sVacunasOmitidas);

                //Se ejecuta la consulta
                SqlDataReader reader = command.ExecuteReader();

                // Empty when the period has no applications.
                List<NinoExtendedDto> result = new List<NinoExtendedDto>();
                while (reader.Read())
                {
                    // Six columns, read in order: name, room, vaccine, applied date, locality,
                    // region.
                    int indexColumn = 0;
                    NinoExtendedDto extendedDto = new NinoExtendedDto();
                    extendedDto.sNombre = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sDescSala = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sDescVacuna = DBNullToNotNull.GetString(reader, indexColumn++);
                    // A missing applied date is tolerated by the NULL-safe getter.
                    extendedDto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    extendedDto.sDescLocalidad = DBNullToNotNull.GetString(reader, indexColumn++);
                    extendedDto.sDescRegion = DBNullToNotNull.GetString(reader, indexColumn++);
                    result.Add(extendedDto);
                }
                // Closed on success only.
                reader.Close();
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_REPORTE_VACUNAS : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// The false argument makes callers get a compiler warning, not an error, so existing calls
        /// still build.
        /// </summary>
        [Obsolete("Este Método quedará en desuso, ya que se Cambia el Formato del Reporte; Sustituido por SEARCH_NEW_REPORTE_INMUNIZACIONES", false)]
        public List<CartillaVacunacionExtendedDto> SEARCH_REPORTE_INMUNIZACIONES(CartillaVacunacionExtendedDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            // Reads the immunization rows for one child, positioned for an Excel template.
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_INMUNIZACIONES);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // iCveReporteExcel selects the template layout. Its ToString in the log text
                // assumes a value is present.
                command.Parameters.Add(NewInputParameter("@p_iCveReporteExcel", SqlDbType.Int, dto.iCveReporteExcel));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadInfoReporteInmunizaciones" + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iCveReporteExcel = " + dto.iCveReporteExcel.ToString();

                //Se ejecuta la consulta
                SqlDataReader reader = command.ExecuteReader();

                // One entry per cell to fill; iFila and iColumna give its position.
                List<CartillaVacunacionExtendedDto> result = new List<CartillaVacunacionExtendedDto>();
                CartillaVacunacionExtendedDto cveDto;
                while (reader.Read())
                {
                    // Eleven columns, mapped by position.
                    int indexColumn = 0;
                    cveDto = new CartillaVacunacionExtendedDto();
                    cveDto.sNombreCompleto = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.sCveVacuna = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sDescVacuna = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sCveDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sObservaciones = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, indexColumn++);
                    // Row and column are ints from the procedure; they tell the caller where to
                    // write the value in the sheet.
                    cveDto.iFila = DBNullToNotNull.GetInt(reader, indexColumn++);
                    cveDto.iColumna = DBNullToNotNull.GetInt(reader, indexColumn++);

                    result.Add(cveDto);
                }
                // Closed on success only.
                reader.Close();
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_REPORTE_INMUNIZACIONES : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Replacement for the obsolete report. It also returns the scheduled date, the disease,
        /// the dose description and the month.
        /// </summary>
        public List<CartillaVacunacionExtendedDto> SEARCH_NEW_REPORTE_INMUNIZACIONES(CartillaVacunacionExtendedDto dto)
        {

            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            // The parameters are the same as in the obsolete method; only the procedure and the
            // columns differ.
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_SEARCH_NEW_REPORTE_INMUNIZACIONES);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // The template key is required; the log calls ToString on it.
                command.Parameters.Add(NewInputParameter("@p_iCveReporteExcel", SqlDbType.Int, dto.iCveReporteExcel));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadRptCartillaVacunacion" + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iCveReporteExcel = " + dto.iCveReporteExcel.ToString();

                //Se ejecuta la consulta
                SqlDataReader reader = command.ExecuteReader();

                // Empty list when the child has no card rows.
                List<CartillaVacunacionExtendedDto> result = new List<CartillaVacunacionExtendedDto>();
                CartillaVacunacionExtendedDto cveDto;
                while (reader.Read())
                {
                    // Fifteen columns, in this exact order. The last one is read as a small int.
                    int indexColumn = 0;
                    cveDto = new CartillaVacunacionExtendedDto();
                    cveDto.sNombreCompleto = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.dFechaProg = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.dFechaAplic = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    cveDto.sCveVacuna = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sDescVacuna = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sEnfermedad = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sCveDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sDescDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sObservaciones = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.iCveTipoAplicacionDosis = DBNullToNotNull.GetInt(reader, indexColumn++);
                    // iFila and iColumna place each value in the sheet.
                    cveDto.iFila = DBNullToNotNull.GetInt(reader, indexColumn++);
                    cveDto.iColumna = DBNullToNotNull.GetInt(reader, indexColumn++);
                    // iMes is read with GetSmallInt, so the procedure must return that column as
                    // smallint for the typed read to match.
                    cveDto.iMes = DBNullToNotNull.GetSmallInt(reader, indexColumn++);

                    result.Add(cveDto);
                }
                // Closed on success only.
                reader.Close();
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_NEW_REPORTE_INMUNIZACIONES : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists overdue doses as alarms, filtered by the vaccine-type string.
        /// </summary>
        public List<CartillaVacunacionExtendedDto> SEARCH_ALARMA_VACUNAS(CartillaVacunacionExtendedDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            //Se obtiene el comando
            SqlCommand command = GetNewCommand(SP_SEARCH_ALARMA_VACUNAS);
            //Se especifica que el query es un SP
            command.CommandType = CommandType.StoredProcedure;
            //Se establecen los parámetros del SP
            command.Parameters.Add(NewInputParameter("@p_cCveTipoVacuna", SqlDbType.VarChar, dto.sVacunasOmitidas));
            //Se le asigna el nombre del store procedure a la sentencia o comando
            sentenciaEspecial = "usp_ReadAlarmaVacunas" + " @p_cCveTipoVacuna = " + (dto.sVacunasOmitidas == null ? "null" : dto.sVacunasOmitidas);

            // Declared outside the try block so that the handler can close it after a failure
            // during reading.
            SqlDataReader reader = null;
            // Command creation happens above, outside the try, so errors there are neither logged
            // nor wrapped.
            try
            {
                //Se ejecuta la consulta
                reader = command.ExecuteReader();

                // Empty when no dose is overdue.
                List<CartillaVacunacionExtendedDto> result = new List<CartillaVacunacionExtendedDto>();
                while (reader.Read())
                {
                    // Four columns: CURP, name, dose description, scheduled date.
                    int indexColumn = 0;
                    CartillaVacunacionExtendedDto cveDto = new CartillaVacunacionExtendedDto();
                    cveDto.sCURPNino = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sNombreCompleto = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sDescDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.dFechaProg = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    result.Add(cveDto);
                }
                // On success the reader is closed here; on failure the catch block closes it.
                reader.Close();
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                // The reader is null when ExecuteReader itself failed, so the check avoids calling
                // Close on null.
                if (reader != null)
                {
                    reader.Close();
                }
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_ALARMA_VACUNAS : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the procedure that adds the missing card rows. It takes no parameters.
        /// </summary>
        public bool UPDATE_VACUNA_INFLUENZA()
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            // The log text is just the procedure name, because there are no values to show.
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_UPDATE_VACUNA_INFLUENZA);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;

                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = SP_UPDATE_VACUNA_INFLUENZA;
                //Se ejecuta el SP
                bool resultado = false;
                // The number of rows added is not returned to callers.
                int cantDat = command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_VACUNA_INFLUENZA : " + sentenciaEspecial + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Moves a dose to a new scheduled date and stores the observation explaining the change.
        /// </summary>
        public bool UPDATE_REPROGRAMA_VACUNA(CartillaVacunacionDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_UPDATE_REPROGRAMA_VACUNA);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_dFechProg", SqlDbType.DateTime, dto.dFechaProg));
                // Observations travel with the new date so the reason for the change is kept with
                // it.
                command.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                // The key parameter is spelled "@p_cCURPNino" here and must match the procedure
                // exactly.
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_ccveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                // CURP, vaccine and dose identify the dose being rescheduled.
                command.Parameters.Add(NewInputParameter("@p_ccveDosis", SqlDbType.VarChar, dto.sCveDosis));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_UpdateCartillaVacunacion" + " @p_dFechProg = " + (dto.dFechaProg == null ? "null" : dto.dFechaProg.Value.ToShortDateString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_ccveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_ccveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis);

                //Se ejecuta el SP
                bool resultado = false;
                // True means the procedure ran without error; it does not mean a dose was found.
                int cantDat = command.ExecuteNonQuery();
                resultado = true;

                return resultado;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - UPDATE_REPROGRAMA_VACUNA : " + sentenciaEspecial + " | Error: " + ex.Message);
                // The logged text includes the new date in short-date form, which depends on the
                // current culture.
                throw ex;
            }
        }

        /// <summary>
        /// Funcion para Consultar las alarmas de vacunas.
        /// </summary>
        /// <returns>Retorna una lista con las alarmas de vacunas por sala.</returns>
        public List<CartillaVacunacionExtendedDto> SEARCH_ALARMA_VACUNAS_SALAS(CartillaVacunacionExtendedDto dto)
        {
            //Variable para almacenar la sentencia o comando
            string sentenciaEspecial = "";
            // Declared before the try block so that the catch block can close it.
            SqlDataReader reader = null;
            // Unlike SEARCH_ALARMA_VACUNAS, the command is created inside the try block here.
            try
            {
                //Se obtiene el comando
                SqlCommand command = GetNewCommand(SP_SEARCH_ALARMA_VACUNAS_SALAS);
                //Se especifica que el query es un SP
                command.CommandType = CommandType.StoredProcedure;
                //Se establecen los parámetros del SP
                command.Parameters.Add(NewInputParameter("@p_cCveTipoVacuna", SqlDbType.VarChar, dto.sVacunasOmitidas));
                //Se le asigna el nombre del store procedure a la sentencia o comando
                sentenciaEspecial = "usp_ReadAlarmaVacunas" + " @p_cCveTipoVacuna = " + (dto.sVacunasOmitidas == null ? "null" : dto.sVacunasOmitidas);

                //Se ejecuta la consulta
                reader = command.ExecuteReader();

                // Empty when no room has overdue doses.
                List<CartillaVacunacionExtendedDto> result = new List<CartillaVacunacionExtendedDto>();
                while (reader.Read())
                {
                    // The same four columns as the alarm list, plus the room description in fifth
                    // place.
                    int indexColumn = 0;
                    CartillaVacunacionExtendedDto cveDto = new CartillaVacunacionExtendedDto();
                    cveDto.sCURPNino = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sNombreCompleto = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.sDescDosis = DBNullToNotNull.GetString(reader, indexColumn++);
                    cveDto.dFechaProg = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    // The room description comes last, so the first four positions match
                    // SEARCH_ALARMA_VACUNAS.
                    cveDto.sDescSala = DBNullToNotNull.GetString(reader, indexColumn++);
                    result.Add(cveDto);
                }
                // Closed on the success path.
                reader.Close();
                return result;
            }
            //Si ocurre algún error de conexión, datos, etc
            catch (SqlException ex)
            {
                // The null check covers a failure inside ExecuteReader.
                if (reader != null)
                {
                    reader.Close();
                }
                //En caso de errores, se muestra el store procedure y la sentencia o comando que arroja el  problema
                CommonLogger.EscribeLog("CartillaVacunacionDao - SEARCH_ALARMA_VACUNAS_SALAS : " + sentenciaEspecial + " | Error: " + ex.Message);
                // The failure is logged before it is rethrown, so the call text is recorded even
                // if a caller handles the exception.
                throw ex;
            }
        }

        #endregion Metodos



    }
}
