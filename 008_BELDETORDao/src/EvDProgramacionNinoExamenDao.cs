/*
 * Wraps a set of stored procedures that create, update, search and synchronize the schedule rows
 * in EvDProgramacionNinoExamen. Each method asks GetNewCommand for a command named by one of the
 * procedure constants, sets CommandType.StoredProcedure and adds named input parameters through
 * NewInputParameter. Write methods run ExecuteNonQuery and return true once the call finishes.
 * Read methods open a SqlDataReader, map each row by column position into a new DTO, close the
 * reader and return the list or the single record. Most methods first build a readable copy of the
 * call in comando, so that a SqlException can be written to CommonLogger with its arguments before
 * it is thrown again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dto.Sistema;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
namespace BELDETOR.Dao
{
    /// <summary>
    /// Keeps no fields of its own beyond what the constructor hands to AbstractDao. No method reads
    /// state left behind by another, so the public methods can be called in any order, and each one
    /// builds its own command.
    /// </summary>
    public class EvDProgramacionNinoExamenDao : AbstractDao
    {
        #region Privados 
        /// <summary>
        /// Procedure names passed to GetNewCommand. With CommandType.StoredProcedure the text is
        /// sent as a procedure name, so each value must match a procedure on the server exactly,
        /// without an exec prefix or arguments.
        /// </summary>
        private const string SP_CREATE_EJECUTA_PROGRAMACION = "usp_CreateProgramacionNinoExamenProgramaEvaluacion";
        private const string SP_CREATE_PROGRAMACION_NINO_EXAMEN = "usp_CreateEvDProgramacionNinoExamenEvaluacion";
        private const string SP_SEARCH_ALARMA_EVALUACION = "usp_ReadEvDProgramacionNinoExamen_Alerta";
        /// <summary>
        /// Holds the same procedure name as SP_CREATE_EJECUTA_PROGRAMACION.
        /// CREATE_EJECUTA_PROGRAMACION_X_CURP reads the other constant, so changing only this one
        /// does not change what that method calls.
        /// </summary>
        private const string SP_CREATE_EJECUTA_PROGRAMACION_X_CURP = "usp_CreateProgramacionNinoExamenProgramaEvaluacion";
        private const string SP_UPDATE_EVALAUCION_MENOR = "usp_UpdateProgramacionNinoExamenCapturaEvaluada";
        private const string SP_UPDATE_EVALAUCION_MENOR_NO_CAPTURADA = "usp_UpdateProgramacionNinoExamenCapturaNoEvaluada";
        private const string SP_SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR = "usp_ReadProgramacionNinoExamenEliminar";
        private const string SP_SEARCH_REPORTE_MENORES_NO_EVALUADOS = "usp_ReadRptMenoresNoEvaluados";
        private const string SP_UPDATE_ELIMINA_EVALUACION_OBSERVACION = "usp_UpdateProgramacionNinoExamenEliminaEvaluacion";
        private const string SP_GET_PROGRAMACION_NINO_EXAMEN_APLICADO = "usp_ReadEvDProgramacionNinoExamenlAplicado";
        private const string SP_UPDATE_EVALUACION_APLICADO_CIERRE_MES = "usp_UpdateEvDProgramacionNinoExamenAplicaEvaluacion";
        private const string SP_SEARCH_REPORTE_EVALUACIONES_ELIMINADAS = "usp_EVDReadEvaluacionesEliminadas";
        private const string SP_UPDATE_CANCELA_EVALUACION_X_NINO_BAJA = "usp_UpdateEVDCancelaProgramacionXBaja";
        private const string SP_SEARCH_ALARMA_EVALUACION_ADELANTADAS = "usp_ReadEvDPNEAdelantadas_Alerta";
        private const string SP_SEARCH_MENORES_EVALUADOS_ANIO_MES = "usp_ReadMenoresAEvaluarXAnioMes";
        private const string SP_CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT = "usp_CreateProgNinoExamenProgramaEvaluacionSalaAnt";
        private const string SP_UPDATE_EVALAUCION_ADELANTADA_MENOR = "usp_UpdateProgNinoExamenCapturaEvaluadaAdelantada";
        private const string SP_SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC = "usp_ReadSyncEvDProgramacionNinoExamen";
        private const string SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC = "usp_UpdateSyncEvDProgramacionNinoExamen";       
        #endregion

        /// <summary>
        /// Both arguments go straight to AbstractDao. GetNewCommand and NewInputParameter, which
        /// every method here uses, come from that base class.
        /// </summary>
        public EvDProgramacionNinoExamenDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        #region Metodos Publicos
        
        /// <summary>
        /// Runs the procedure with no parameters. There is no false path: a SqlException is logged
        /// and rethrown, and any other exception type leaves the method without a log entry.
        /// </summary>
        public bool CREATE_EJECUTA_PROGRAMACION()
        {
            // Starts empty so the catch block always has a string to concatenate. If the failure
            // happens before the assignment below, the log shows only the method name and the
            // error.
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_CREATE_EJECUTA_PROGRAMACION);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                
                comando = SP_CREATE_EJECUTA_PROGRAMACION;
                Boolean bResult = false;

                // The affected-row count is discarded, so a run that touches zero rows still
                // returns true.
                sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_EJECUTA_PROGRAMACION : " + comando
                    + " | Error: " + ex.Message);
                // throw ex rethrows the same exception object, so callers still receive a
                // SqlException after the log line is written.
                throw ex;
            }
        }

        public bool CREATE_EJECUTA_PROGRAMACION_X_CURP( EvDProgramacionNinoExamenDto dto )
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_CREATE_EJECUTA_PROGRAMACION);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino_ins", SqlDbType.VarChar, dto.sCURPNino));

                // Set after the parameter is added and before execution, so a failure inside
                // ExecuteNonQuery logs the full call. A null CURP is written as the word null, so
                // the line reads "... @p_cCURPNino_ins = null".
                comando = SP_CREATE_EJECUTA_PROGRAMACION + " @p_cCURPNino_ins = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                Boolean bResult = false;

                sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_EJECUTA_PROGRAMACION_X_CURP : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT( EvDProgramacionNinoExamenDto dto )
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand( SP_CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT );

                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino_ins", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cSalaAnterior", SqlDbType.VarChar, dto.sCveExamen ));

                // Each argument is logged as its value or the word null, joined with commas. The
                // log therefore matches the two parameters added above, field for field.
                comando = SP_CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT
                    + " @p_cCURPNino_ins = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_cSalaAnterior = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen);
                Boolean bResult = false;

                sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the alert rows. An empty result gives an empty list, never null, so callers can
        /// iterate the result without a null test.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_ALARMA_EVALUACION()
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_ALARMA_EVALUACION);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                comando = SP_SEARCH_ALARMA_EVALUACION;
                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenExtendedDto> oList = new List<EvDProgramacionNinoExamenExtendedDto>();

                while (reader.Read())
                {
                    EvDProgramacionNinoExamenExtendedDto oDto;

                    // index restarts at 0 for every row, and each index++ hands out the next
                    // ordinal. The five assignments therefore take columns 0 to 4 in the order
                    // written, and moving a line, or reordering the procedure's columns, shifts
                    // every later field.
                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenExtendedDto();
                    oDto.sNombreCompleto = DBNullToNotNull.GetString(reader, index++);
                    oDto.dProgarmadoDel = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, index++);
                    oDto.sExamenCompleto = DBNullToNotNull.GetString(reader, index++);                    

                    oList.Add(oDto);

                }
                // Closed before returning because a SqlConnection without MARS refuses another
                // command while a reader on it is still open.
                reader.Close();

                return oList;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_ALARMA_EVALUACION : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the four key fields of one schedule row. filasAfectadas is never checked, so a key
        /// that matches no row still returns true.
        /// </summary>
        public bool UPDATE_EVALAUCION_MENOR(EvDProgramacionNinoExamenDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_EVALAUCION_MENOR);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                // @p_iConsecutivo and @p_iCveTipoEvaluacion are typed TinyInt, which on SQL Server
                // holds 0 to 255.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // string.IsNullOrEmpty is used for the text fields, so an empty CURP or exam key
                // is logged as null even though the empty string itself is what gets sent.
                comando = SP_UPDATE_EVALAUCION_MENOR + " @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
                    ", @p_cCveExamen = " + (string.IsNullOrEmpty(dto.sCveExamen) ? "null" : dto.sCveExamen) +
                    ", @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino) +
                    ", @p_iCveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? "null" : dto.iCveTipoEvaluacion.ToString());

                // bResult is only set to true after ExecuteNonQuery returns, so reaching the
                // return means the procedure ran without a SqlException.
                Boolean bResult = false;

                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALAUCION_MENOR : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the same four keys as UPDATE_EVALAUCION_MENOR, plus sObservacion and sCveEstatus,
        /// to a different procedure.
        /// </summary>
        public bool UPDATE_EVALAUCION_MENOR_NO_CAPTURADA(EvDProgramacionNinoExamenDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_EVALAUCION_MENOR_NO_CAPTURADA);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservacion));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.sCveEstatus));
                                
                // Here only null is logged as null. An empty string shows as nothing after the
                // equals sign, unlike UPDATE_EVALAUCION_MENOR, which logs both cases as null.
                comando = SP_UPDATE_EVALAUCION_MENOR_NO_CAPTURADA + " @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
                    ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_iCveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? "null" : dto.iCveTipoEvaluacion.ToString()) + 
                    ", @p_cObservacion = " + (dto.sObservacion == null ? "null" : dto.sObservacion) +
                    ", @p_cCveEstatus = " + (dto.sCveEstatus == null ? "null" : dto.sCveEstatus);

                Boolean bResult = false;

                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALAUCION_MENOR_NO_CAPTURADA : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }
        
        //*************************
        // Obtiene Datos de Busqueda de Evaluaciones a eliminar
        //*************************
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR( EvDProgramacionNinoExamenDto dto )
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                // Filters by CURP alone. Every row the procedure returns becomes one DTO, carrying
                // the same four key fields that the update methods in this class send back as
                // parameters.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                comando = SP_SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenExtendedDto> oList = new List<EvDProgramacionNinoExamenExtendedDto>();

                while (reader.Read())
                {
                    EvDProgramacionNinoExamenExtendedDto oDto;

                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenExtendedDto();
                    // Ten columns in order, 0 to 9. iConsecutivo and iCveTipoEvaluacion are read
                    // with GetSmallInt, while the update methods send those same fields as
                    // TinyInt.
                    oDto.iConsecutivo = DBNullToNotNull.GetSmallInt(reader, index++);
                    oDto.sCveExamen = DBNullToNotNull.GetString(reader, index++);
                    oDto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    oDto.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(reader, index++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, index++);
                    oDto.sCveEstatus = DBNullToNotNull.GetString(reader, index++);
                    oDto.sDescripcionExamen = DBNullToNotNull.GetString(reader, index++);
                    oDto.dProgarmadoDel = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, index++);
                    // dFechaAplicacion is the last ordinal read, so the procedure has to return it
                    // as the tenth column.
                    oDto.dFechaAplicacion = DBNullToNotNull.GetDateTime(reader, index++);
                        
                    oList.Add(oDto);

                }

                // The reader is closed only after every row has been copied into oList, so the
                // list is complete when returned.
                reader.Close();

                return oList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool CREATE_PROGRAMACION_NINO_EXAMEN(EvDProgramacionNinoExamenDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_CREATE_PROGRAMACION_NINO_EXAMEN);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // Both dates are sent as text formatted with Constants.sFormatoFechaIdiomaServidor,
                // and the server has to parse that text. The log line below uses the same format,
                // so the logged text matches what was actually sent.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cProgramadoDel", SqlDbType.VarChar, Strings.Format( dto.dProgarmadoDel, Constants.sFormatoFechaIdiomaServidor ) ));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cProgramadoAl", SqlDbType.VarChar, Strings.Format( dto.dProgramadoAl, Constants.sFormatoFechaIdiomaServidor ) ));
                // This method types @p_iCveTipoEvaluacion as SmallInt, whereas the update methods
                // use TinyInt for a parameter of the same name.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));

                comando = SP_CREATE_PROGRAMACION_NINO_EXAMEN + " @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_cProgramadoDel = " + (dto.dProgarmadoDel == null ? "null" : Strings.Format( dto.dProgarmadoDel, Constants.sFormatoFechaIdiomaServidor ) ) +
                    ", @p_cProgramadoAl = " + (dto.dProgramadoAl == null ? "null" : Strings.Format( dto.dProgramadoAl, Constants.sFormatoFechaIdiomaServidor ) ) +
                    ", @p_iCveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? "null" : dto.iCveTipoEvaluacion.ToString());
                
                Boolean bResult = false;

                // filasAfectadas is not checked, so true means only that the insert ran without a
                // SqlException.
                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true; 
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_PROGRAMACION_NINO_EXAMEN : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Month and year go as VarChar here, so they reach the procedure as text. The other month
        /// and year searches in this class send them as Int.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_REPORTE_MENORES_NO_EVALUADOS(EvDProgramacionNinoExamenExtendedDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_REPORTE_MENORES_NO_EVALUADOS);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                // Stored procedure parameters bind by name, so the order of these two Add calls
                // does not matter to the server.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.VarChar, dto.siMes));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.tiAnio));
                comando = SP_SEARCH_REPORTE_MENORES_NO_EVALUADOS + " @p_iMes = " + (dto.siMes == null ? "null" : dto.siMes.ToString()) +
                    ", @p_iAnio = " + (dto.tiAnio == null ? "null" : dto.tiAnio.ToString());

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenExtendedDto> oList = new List<EvDProgramacionNinoExamenExtendedDto>();
                // Declared outside the loop but replaced with a new instance for every row, so
                // each list entry is a separate object, not one object added many times.
                EvDProgramacionNinoExamenExtendedDto oDto;

                while (reader.Read())
                {
                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenExtendedDto();

                    // Six columns in order: sCURPNino, sNombreCompleto, sDescSala,
                    // sDsTipoEvaluacion, dProgarmadoDel and dProgramadoAl. Any change to the
                    // procedure's column order has to be mirrored here.
                    oDto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    oDto.sNombreCompleto = DBNullToNotNull.GetString(reader, index++);
                    oDto.sDescSala = DBNullToNotNull.GetString(reader, index++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, index++);
                    oDto.dProgarmadoDel = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, index++);
                
                    oList.Add(oDto);
                }
                reader.Close();

                return oList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_REPORTE_MENORES_NO_EVALUADOS : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool UPDATE_ELIMINA_EVALUACION_OBSERVACION(EvDProgramacionNinoExamenDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_ELIMINA_EVALUACION_OBSERVACION);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_sObservacionEliminada", SqlDbType.VarChar, dto.sObservacionEliminada));
                // bAplicado is the field that GET_PROGRAMACION_NINO_EXAMEN_APLICADO fills, so a
                // caller can read the flag with that method and pass it back here. It is sent as
                // TinyInt.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_lAplicado", SqlDbType.TinyInt, dto.bAplicado));

                Boolean bResult = false;

                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_ELIMINA_EVALUACION_OBSERVACION : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //*************************
        // Obtiene un registro ProgramacionNinoExamen
        //*************************
        public EvDProgramacionNinoExamenDto GET_PROGRAMACION_NINO_EXAMEN_APLICADO(EvDProgramacionNinoExamenDto dto)
        {
            String comando = "";

            try
            {
                // Stays null unless exactly one row comes back, which gives callers a single null
                // test for "not found or not unique".
                EvDProgramacionNinoExamenDto oResult = null;

                SqlCommand sqlCommandLocal = GetNewCommand(SP_GET_PROGRAMACION_NINO_EXAMEN_APLICADO);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // Counts rows so the method can tell a single match apart from none or several.
                int contador = 0;

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();
                EvDProgramacionNinoExamenDto oDto = new EvDProgramacionNinoExamenDto();

                // Every row writes into the same oDto, so with several rows only the last
                // bAplicado value would survive, but the count check below discards it in that
                // case.
                while (reader.Read())
                {
                    int index = 0;
                    oDto.bAplicado = DBNullToNotNull.GetSmallInt(reader, index++);
                    contador++;
                }
                reader.Close();

                // Exactly one row returns the DTO with only bAplicado set. Zero rows, or two or
                // more, return null. Example: if the key matches two rows, contador ends at 2 and
                // the caller gets null.
                if (contador == 1)
                    oResult = oDto;
                else
                    oResult = null;

                return oResult;
            }
            catch (SqlException ex)
            {
                // comando is never assigned here, so the log carries no parameter text.
                CommonLogger.EscribeLog("AseguradoDao - GET_PROGRAMACION_NINO_EXAMEN_APLICADO : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool UPDATE_EVALUACION_APLICADO_CIERRE_MES(EvDTipoEvaluacionExtendedDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_EVALUACION_APLICADO_CIERRE_MES);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cMes", SqlDbType.VarChar, dto.sFecha));

                Boolean bResult = false;

                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALUACION_APLICADO_CIERRE_MES : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_REPORTE_EVALUACIONES_ELIMINADAS(EvDProgramacionNinoExamenExtendedDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_REPORTE_EVALUACIONES_ELIMINADAS);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                sqlCommandLocal.Parameters.Add(NewInputParameter("@anio", SqlDbType.Int, dto.tiAnio));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@mes", SqlDbType.Int, dto.siMes));

                comando = SP_SEARCH_REPORTE_EVALUACIONES_ELIMINADAS + " @anio = " + (dto.tiAnio == null ? "null" : dto.tiAnio.ToString()) +
                    ", @mes = " + (dto.siMes == null ? "null" : dto.siMes.ToString());

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenExtendedDto> oList = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto oDto;

                while (reader.Read())
                {
                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenExtendedDto();

                    // Five columns in order: sCURPNino, sNombreCompleto, dFechaAplicacion,
                    // sDsTipoEvaluacion and sObservacionEliminada.
                    oDto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    oDto.sNombreCompleto = DBNullToNotNull.GetString(reader, index++);
                    oDto.dFechaAplicacion = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, index++);
                    oDto.sObservacionEliminada = DBNullToNotNull.GetString(reader, index++);

                    oList.Add(oDto);
                }
                reader.Close();

                return oList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_REPORTE_EVALUACIONES_ELIMINADAS" + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }
        
        /// <summary>
        /// Takes no arguments, so which rows are cancelled is decided entirely inside the
        /// procedure. The exec prefix exists only in the log text. The command itself is still sent
        /// by name as a stored procedure.
        /// </summary>
        public bool UPDATE_CANCELA_EVALUACION_X_NINO_BAJA()
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_CANCELA_EVALUACION_X_NINO_BAJA);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                comando = "exec " + SP_UPDATE_CANCELA_EVALUACION_X_NINO_BAJA;

                Boolean bResult = false;

                // As with the other writes, the row count is ignored. Cancelling nothing still
                // returns true.
                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_CANCELA_EVALUACION_X_NINO_BAJA : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Uses the same five-column mapping as SEARCH_ALARMA_EVALUACION, read against a different
        /// procedure. The two mappings are written line for line alike, so both procedures must
        /// return those columns in the same order.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_ALARMA_EVALUACION_ADELANTADAS()
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_ALARMA_EVALUACION_ADELANTADAS);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                comando = SP_SEARCH_ALARMA_EVALUACION_ADELANTADAS;
                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenExtendedDto> oList = new List<EvDProgramacionNinoExamenExtendedDto>();

                while (reader.Read())
                {
                    EvDProgramacionNinoExamenExtendedDto oDto;

                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenExtendedDto();
                    oDto.sNombreCompleto = DBNullToNotNull.GetString(reader, index++);
                    oDto.dProgarmadoDel = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, index++);
                    oDto.sExamenCompleto = DBNullToNotNull.GetString(reader, index++);                    

                    oList.Add(oDto);

                }
                reader.Close();

                return oList;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_ALARMA_EVALUACION_ADELANTADAS : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }
        
        /// <summary>
        /// Year and month are sent as Int, in the same way as
        /// SEARCH_REPORTE_EVALUACIONES_ELIMINADAS. The rows map to the same five fields as the
        /// alert searches.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_MENORES_EVALUADOS_ANIO_MES(EvDProgramacionNinoExamenExtendedDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_MENORES_EVALUADOS_ANIO_MES);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.tiAnio));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.siMes));

                comando = SP_SEARCH_MENORES_EVALUADOS_ANIO_MES 
                    + " @p_iAnio = " + (dto.tiAnio == null ? "null" : dto.tiAnio.ToString())
                    + ", @p_iMes = " + (dto.siMes == null ? "null" : dto.siMes.ToString());

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenExtendedDto> oList = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto oDto;

                while (reader.Read())
                {
                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenExtendedDto();

                    oDto.sNombreCompleto = DBNullToNotNull.GetString(reader, index++);
                    oDto.dProgarmadoDel = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dProgramadoAl = DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, index++);
                    oDto.sExamenCompleto = DBNullToNotNull.GetString(reader, index++);

                    oList.Add(oDto);
                }
                reader.Close();

                return oList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_MENORES_EVALUADOS_ANIO_MES : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Although named as an update, this runs ExecuteReader, because it reads rows back from
        /// the procedure. It returns a DTO with only iConsecutivo set.
        /// </summary>
        public EvDProgramacionNinoExamenDto UPDATE_EVALAUCION_ADELANTADA_MENOR(EvDProgramacionNinoExamenExtendedDto dto)
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_EVALAUCION_ADELANTADA_MENOR);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                // @p_iCveTipoEvaluacionAnt is the one parameter that the other update methods do
                // not send. It uses the same TinyInt type as the current type key.
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacionAnt", SqlDbType.TinyInt, dto.iCveTipoEvaluacionAnt));

                comando = SP_UPDATE_EVALAUCION_ADELANTADA_MENOR + 
                    " @p_iConsecutivo = " + (dto.iConsecutivo == null ? "null" : dto.iConsecutivo.ToString()) +
                    ", @p_cCveExamen = " + (string.IsNullOrEmpty(dto.sCveExamen) ? "null" : dto.sCveExamen) +
                    ", @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino) +
                    ", @p_iCveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? "null" : dto.iCveTipoEvaluacion.ToString()) +
                    ", @p_iCveTipoEvaluacionAnt = " + dto.iCveTipoEvaluacionAnt.ToString();

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();
                // If the procedure returns no rows, this empty DTO is what comes back, not null.
                // Callers then see a default iConsecutivo instead of a missing result.
                EvDProgramacionNinoExamenDto oDto = new EvDProgramacionNinoExamenDto();

                while (reader.Read())
                {
                    int index = 0;
                    // A new DTO is created for each row, so only the last row's value is returned.
                    // Column 0 is read with GetInt16 here, rather than the GetSmallInt used by the
                    // other readers.
                    oDto = new EvDProgramacionNinoExamenDto();
                    oDto.iConsecutivo = DBNullToNotNull.GetInt16(reader, index++);
                }
                reader.Close();

                return oDto;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALAUCION_ADELANTADA_MENOR : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }
 
        //***********************************************************
        // Obtiene los registros de los examenes programados para sincronizacion
        //***********************************************************
        public List<EvDProgramacionNinoExamenDto> SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC()
        {
            String comando = "";

            try
            {
                // Pulls the rows for synchronization. Each row fills every field of a plain
                // EvDProgramacionNinoExamenDto, including both observation texts and bAplicado.
                SqlCommand sqlCommandLocal = GetNewCommand(SP_SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                comando = SP_SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC;

                int contador = 0;

                SqlDataReader reader = sqlCommandLocal.ExecuteReader();

                List<EvDProgramacionNinoExamenDto> oList = new List<EvDProgramacionNinoExamenDto>();

                while (reader.Read())
                {
                    EvDProgramacionNinoExamenDto oDto;
                    int index = 0;
                    oDto = new EvDProgramacionNinoExamenDto();
                    // Ordinals 0 to 10 follow the order of the assignments. iConsecutivo,
                    // iCveTipoEvaluacion and bAplicado are all read with GetSmallInt.
                    oDto.iConsecutivo =  DBNullToNotNull.GetSmallInt(reader, index++);
                    oDto.sCveExamen =  DBNullToNotNull.GetString(reader, index++);
                    oDto.sCURPNino =  DBNullToNotNull.GetString(reader, index++);
                    oDto.dProgarmadoDel =  DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dProgramadoAl =  DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.dFechaAplicacion =  DBNullToNotNull.GetDateTime(reader, index++);
                    oDto.iCveTipoEvaluacion =  DBNullToNotNull.GetSmallInt(reader, index++);
                    oDto.sCveEstatus =  DBNullToNotNull.GetString(reader, index++);
                    oDto.bAplicado =  DBNullToNotNull.GetSmallInt(reader, index++);
                    oDto.sObservacion =  DBNullToNotNull.GetString(reader, index++);
                    oDto.sObservacionEliminada =  DBNullToNotNull.GetString(reader, index++);

                    oList.Add(oDto);
                    contador++;
                }
                // The reader is closed before the list is returned, which leaves the connection
                // free for a following call such as UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC.
                reader.Close();

                return oList;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC : " + comando
                    + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC( EvDProgramacionNinoExamenDto dto )
        {
            String comando = "";

            try
            {
                SqlCommand sqlCommandLocal = GetNewCommand(SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC);
                sqlCommandLocal.CommandType = CommandType.StoredProcedure;

                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_Consecutivo", SqlDbType.Int , dto.iConsecutivo ));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_CveExamen", SqlDbType.VarChar, dto.sCveExamen ));
                sqlCommandLocal.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar , dto.sCURPNino ));
                sqlCommandLocal.Parameters.Add( NewInputParameter( "@p_CveTipoEvaluacion", SqlDbType.Int, dto.iCveTipoEvaluacion ));

                // The log text writes 0 for a null integer key and the word null for a null
                // string. Pairs are separated by spaces rather than commas, and the procedure name
                // is written out instead of taken from the constant.
                comando = "usp_UpdateSyncEvDProgramacionNinoExamen @p_Consecutivo = " + (dto.iConsecutivo == null ? 0 : dto.iConsecutivo)
                    + " @p_CveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen)
                    + " @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + " @p_CveTipoEvaluacion = " + (dto.iCveTipoEvaluacion == null ? 0 : dto.iCveTipoEvaluacion);

                Boolean bResult = false;

                int filasAfectadas = sqlCommandLocal.ExecuteNonQuery();

                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC : " + comando
                    + " | Error: " + ex.Message);

                // Unlike every other method, the SqlException is replaced by a plain Exception
                // carrying the same text. Callers that catch only SqlException will not catch this
                // failure, and the original exception object is not passed along.
                throw new Exception("EvDProgramacionNinoExamenDao - SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC : " + comando
                    + " | Error: " + ex.Message);
            }
        }
    
        #endregion

    }
}
