/*
 * Runs SQL Server stored procedures that create, update, cancel and list scheduled exam
 * evaluations for children, keyed by CURP, exam key, consecutive number and evaluation type. Every
 * public method follows the same path. It gets a command from GetNewCommand, marks it as a stored
 * procedure, adds named input parameters with AbstractDao.NewInputParameter, and builds a readable
 * sQuery text for logging. It then executes the command. Query methods map result columns into
 * DTOs by position. When a SqlException occurs, the method writes sQuery and the server message to
 * CommonLogger before rethrowing. The connection and transaction given to the constructor are
 * shared by every call.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;
using Microsoft.VisualBasic;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.Sistema;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Data access object for the child exam schedule tables. It holds no state of its own beyond
    /// what the base class keeps from the constructor, so methods can be called in any order.
    /// Callers own the connection and transaction: opening, committing and disposing them stays
    /// outside this class.
    /// </summary>
    public class EvDProgramacionNinoExamenDao : AbstractDao
    {
        #region SPs

        /// <summary>
        /// Names of the stored procedures this class runs. Each method passes one of these to
        /// GetNewCommand and also uses it as the start of its log text.
        /// </summary>
        private const string SP_CREATE_EJECUTA_PROGRAMACION = "usp_CreateProgramacionNinoExamenProgramaEvaluacion";
        private const string SP_CREATE_PROGRAMACION_NINO_EXAMEN = "usp_CreateEvDProgramacionNinoExamenEvaluacion";
        private const string SP_SEARCH_ALARMA_EVALUACION = "usp_ReadEvDProgramacionNinoExamen_Alerta";
        /// <summary>
        /// Holds the same procedure name as SP_CREATE_EJECUTA_PROGRAMACION.
        /// CREATE_EJECUTA_PROGRAMACION_X_CURP reaches that procedure through the other constant.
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

        /// <summary>
        /// These three procedures serve the sync path and the cancellation by continuity.
        /// </summary>
        private const string SP_SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC = "usp_ReadSyncEvDProgramacionNinoExamen";
        private const string SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC = "usp_UpdateSyncEvDProgramacionNinoExamen";
        private const string SP_CANCELA_EVD_POR_CONTINUIDAD = "usp_CancelaEVDPorContinuidad";

        #endregion

        #region Constructor

        /// <summary>
        /// Passes the caller's connection and transaction to AbstractDao, which keeps them for the
        /// commands built in this class. Any transaction supplied here spans every call made
        /// through this instance.
        /// </summary>
        public EvDProgramacionNinoExamenDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        #endregion

        #region Metodos Publicos

        /// <summary>
        /// Runs the scheduling procedure with no parameters. It returns true once the procedure
        /// completes. Failures never return false: a SqlException is logged and rethrown, and any
        /// other exception passes straight through without being logged.
        /// </summary>
        public bool CREATE_EJECUTA_PROGRAMACION()
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_CREATE_EJECUTA_PROGRAMACION);
                objCmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_CREATE_EJECUTA_PROGRAMACION;
                bool bResultado = false;

                // No result set or row count is read, so success means only that the server raised
                // no error.
                objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                // The log line puts the method name before sQuery, which holds only the procedure
                // name here because there are no parameters.
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_EJECUTA_PROGRAMACION : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Runs the same scheduling procedure as the parameterless method but limits it to one
        /// child through the CURP parameter. It returns true when the call completes and rethrows
        /// after logging when a SqlException occurs.
        /// </summary>
        public bool CREATE_EJECUTA_PROGRAMACION_X_CURP(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                // Builds the command from SP_CREATE_EJECUTA_PROGRAMACION, which has the same value
                // as SP_CREATE_EJECUTA_PROGRAMACION_X_CURP, so both constants name the same
                // procedure.
                SqlCommand objCmd = GetNewCommand(SP_CREATE_EJECUTA_PROGRAMACION);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino_ins", SqlDbType.VarChar, dto.sCURPNino));
                // A null CURP appears as the word null in the log text, which keeps the text
                // readable when the DTO field was never set.
                sQuery = SP_CREATE_EJECUTA_PROGRAMACION + " @p_cCURPNino_ins = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                bool bResultado = false;

                objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_EJECUTA_PROGRAMACION_X_CURP : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        public bool CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino_ins", SqlDbType.VarChar, dto.sCURPNino));
                // The previous-room parameter reuses sCveExamen. The log line below labels the
                // same value as @p_cSalaAnterior.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cSalaAnterior", SqlDbType.VarChar, dto.sCveExamen));
                sQuery = SP_CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT + " @p_cCURPNino_ins = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_cSalaAnterior = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen);
                bool bResultado = false;

                objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Reads the alert list for scheduled evaluations and returns one extended DTO per row. An
        /// empty result gives an empty list, never null.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_ALARMA_EVALUACION()
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_ALARMA_EVALUACION);
                objCmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_ALARMA_EVALUACION;
                SqlDataReader objReader = objCmd.ExecuteReader();
                List<EvDProgramacionNinoExamenExtendedDto> objLista = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto dto;

                // Columns are read by position through indiceColumna, starting at 0 for each row.
                // The order must therefore match the procedure output: full name, schedule start,
                // schedule end, evaluation type description, full exam text. Adding or reordering
                // columns in the procedure shifts every later field.
                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dto = new EvDProgramacionNinoExamenExtendedDto();
                    dto.sNombreCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.dProgarmadoDel = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.dProgramadoAl = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.sDsTipoEvaluacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.sExamenCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    objLista.Add(dto);
                }
                // The reader is closed before returning. On a connection without multiple active
                // result sets, another command cannot run while a reader is still open. This close
                // runs only when reading finishes without an exception.
                objReader.Close();

                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_ALARMA_EVALUACION : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Marks one scheduled evaluation as captured. The row is identified by consecutive number,
        /// exam key, child CURP and evaluation type, and the two numeric keys are sent as TinyInt.
        /// </summary>
        public bool UPDATE_EVALAUCION_MENOR(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_EVALAUCION_MENOR);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // Uses string.IsNullOrEmpty, so an empty exam key or CURP is logged as null even
                // though the parameter carries the empty string from the DTO.
                sQuery = SP_UPDATE_EVALAUCION_MENOR + " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString())
                        + ", @p_cCveExamen = " + (string.IsNullOrEmpty(dto.sCveExamen) ? "null" : dto.sCveExamen)
                        + ", @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino)
                        + ", @p_iCveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? "null" : dto.iCveTipoEvaluacion.ToString());

                bool bResultado = false;
                // The affected-row count is stored but not checked. An update that matches no row
                // still returns true.
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALAUCION_MENOR : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Records that a scheduled evaluation was not captured. It sends the same four identifying
        /// keys as UPDATE_EVALAUCION_MENOR, plus an observation and a status key. Unlike that
        /// method, the log text checks only for null, so empty strings appear as blanks rather than
        /// null.
        /// </summary>
        public bool UPDATE_EVALAUCION_MENOR_NO_CAPTURADA(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_EVALAUCION_MENOR_NO_CAPTURADA);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservacion));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.sCveEstatus));

                sQuery = SP_UPDATE_EVALAUCION_MENOR_NO_CAPTURADA + " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString())
                        + ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen)
                        + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                        + ", @p_iCveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? "null" : dto.iCveTipoEvaluacion.ToString())
                        + ", @p_cObservacion = " + (dto.sObservacion == null ? "null" : dto.sObservacion)
                        + ", @p_cCveEstatus = " + (dto.sCveEstatus == null ? "null" : dto.sCveEstatus);

                bool bResultado = false;
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALAUCION_MENOR_NO_CAPTURADA : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Lists the evaluations of one child that are candidates for removal. Each row becomes an
        /// extended DTO carrying the identifying keys, descriptions, schedule window and
        /// application date.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sQuery = SP_SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader objReader = objCmd.ExecuteReader();
                List<EvDProgramacionNinoExamenExtendedDto> objLista = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto dtoExt;

                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dtoExt = new EvDProgramacionNinoExamenExtendedDto();
                    // Positional mapping over ten columns. Both numeric keys are read with
                    // GetSmallInt, and the last three columns are schedule start, schedule end and
                    // application date, in that order.
                    dtoExt.iConsecutivo = DBNullToNotNull.GetSmallInt(objReader, indiceColumna++);
                    dtoExt.sCveExamen = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExt.sCURPNino = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExt.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(objReader, indiceColumna++);
                    dtoExt.sDsTipoEvaluacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExt.sCveEstatus = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExt.sDescripcionExamen = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExt.dProgarmadoDel = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dtoExt.dProgramadoAl = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dtoExt.dFechaAplicacion = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);

                    objLista.Add(dtoExt);
                }
                
                objReader.Close();

                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Inserts one schedule row for a child and exam. Dates travel as text in the server date
        /// format rather than as date parameters, so the procedure receives strings it must parse.
        /// </summary>
        public bool CREATE_PROGRAMACION_NINO_EXAMEN(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_CREATE_PROGRAMACION_NINO_EXAMEN);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // A null nullable date is sent as NULL. A date with a value is formatted with the
                // server date format, the same text the log shows.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cProgramadoDel", SqlDbType.VarChar, dto.dProgarmadoDel.HasValue ? (object)Strings.Format(dto.dProgarmadoDel, Constants.sFormatoFechaIdiomaServidor) : DBNull.Value));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cProgramadoAl", SqlDbType.VarChar, dto.dProgramadoAl.HasValue ? (object)Strings.Format(dto.dProgramadoAl, Constants.sFormatoFechaIdiomaServidor) : DBNull.Value));
                // The evaluation type is sent as SmallInt here, while the update methods send the
                // same field as TinyInt.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));

                // The log text repeats the same date formatting as the parameters, so a logged
                // failure shows exactly the date strings that were sent.
                sQuery = SP_CREATE_PROGRAMACION_NINO_EXAMEN + " @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen)
                        + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                        + ", @p_cProgramadoDel = " + (!dto.dProgarmadoDel.HasValue ? "null" : Strings.Format(dto.dProgarmadoDel, Constants.sFormatoFechaIdiomaServidor))
                        + ", @p_cProgramadoAl = " + (!dto.dProgramadoAl.HasValue ? "null" : Strings.Format(dto.dProgramadoAl, Constants.sFormatoFechaIdiomaServidor))
                        + ", @p_iCveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? "null" : dto.iCveTipoEvaluacion.ToString());

                bool bResultado = false;

                objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - CREATE_PROGRAMACION_NINO_EXAMEN : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Builds the report of children not evaluated in a given month and year. It returns CURP,
        /// full name, room description, evaluation type and the schedule window for each row.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_REPORTE_MENORES_NO_EVALUADOS(EvDProgramacionNinoExamenExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_REPORTE_MENORES_NO_EVALUADOS);
                objCmd.CommandType = CommandType.StoredProcedure;

                // Month and year come from numeric DTO fields but are declared as VarChar
                // parameters. Note that siMes fills @p_iMes and tiAnio fills @p_iAnio.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMes", SqlDbType.VarChar, dto.siMes));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.tiAnio));

                sQuery = SP_SEARCH_REPORTE_MENORES_NO_EVALUADOS + " @p_iMes = " + (!dto.siMes.HasValue ? "null" : dto.siMes.ToString())
                        + ", @p_iAnio = " + (!dto.tiAnio.HasValue ? "null" : dto.tiAnio.ToString());

                SqlDataReader objReader = objCmd.ExecuteReader();
                List<EvDProgramacionNinoExamenExtendedDto> objLista = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto dtoExtendido;

                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dtoExtendido = new EvDProgramacionNinoExamenExtendedDto();
                    dtoExtendido.sCURPNino = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.sNombreCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.sDescSala = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.sDsTipoEvaluacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.dProgarmadoDel = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dtoExtendido.dProgramadoAl = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    objLista.Add(dtoExtendido);
                }

                objReader.Close();

                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_REPORTE_MENORES_NO_EVALUADOS : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Removes an evaluation by recording a removal observation and the applied flag against
        /// the four identifying keys.
        /// </summary>
        public bool UPDATE_ELIMINA_EVALUACION_OBSERVACION(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_ELIMINA_EVALUACION_OBSERVACION);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_sObservacionEliminada", SqlDbType.VarChar, dto.sObservacionEliminada));
                // bAplicado is sent as TinyInt, so the procedure receives it as a number rather
                // than a bit.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_lAplicado", SqlDbType.TinyInt, dto.bAplicado));

                bool bResultado = false;
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                // sQuery is never assigned in this method, so a failure log carries only the
                // method name and the server message.
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_ELIMINA_EVALUACION_OBSERVACION : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Reads the applied flag of one scheduled evaluation. It returns a DTO with only bAplicado
        /// filled, or null when the lookup does not yield exactly one row.
        /// </summary>
        public EvDProgramacionNinoExamenDto GET_PROGRAMACION_NINO_EXAMEN_APLICADO(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                EvDProgramacionNinoExamenDto dtoResponse = null;

                SqlCommand objCmd = GetNewCommand(SP_GET_PROGRAMACION_NINO_EXAMEN_APLICADO);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                int iNoRegs = 0;
                SqlDataReader objReader = objCmd.ExecuteReader();
                // One DTO is reused for every row read, so with several rows it ends up holding
                // the last row's flag.
                EvDProgramacionNinoExamenDto dtoExtendido = new EvDProgramacionNinoExamenDto();
                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dtoExtendido.bAplicado = DBNullToNotNull.GetSmallInt(objReader, indiceColumna++);
                    ++iNoRegs;
                }
                objReader.Close();
                // The row count decides the result. For example, zero rows gives null, one row
                // gives the filled DTO, and two rows also gives null even though the DTO was
                // written twice.
                if (iNoRegs == 1) dtoResponse = dtoExtendido;
                else dtoResponse = null;

                return dtoResponse;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - GET_PROGRAMACION_NINO_EXAMEN_APLICADO : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Month-end closing step. It passes a month value taken from sFecha of an evaluation type
        /// DTO and returns true once the procedure completes.
        /// </summary>
        public bool UPDATE_EVALUACION_APLICADO_CIERRE_MES(EvDTipoEvaluacionExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_EVALUACION_APLICADO_CIERRE_MES);
                objCmd.CommandType = CommandType.StoredProcedure;

                // The month travels as text, so its format is whatever the caller put in sFecha.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMes", SqlDbType.VarChar, dto.sFecha));

                bool bResultado = false;
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALUACION_APLICADO_CIERRE_MES : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Builds the report of removed evaluations for a year and month. Each row holds CURP, full
        /// name, application date, evaluation type and the removal observation.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_REPORTE_EVALUACIONES_ELIMINADAS(EvDProgramacionNinoExamenExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_REPORTE_EVALUACIONES_ELIMINADAS);
                objCmd.CommandType = CommandType.StoredProcedure;

                // Both values are sent as Int. Parameters bind by name for stored procedures, so
                // the year-before-month order here does not matter.
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@anio", SqlDbType.Int, dto.tiAnio));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@mes", SqlDbType.Int, dto.siMes));

                sQuery = SP_SEARCH_REPORTE_EVALUACIONES_ELIMINADAS + " @anio = " + (!dto.tiAnio.HasValue ? "null" : dto.tiAnio.ToString())
                        + ", @mes = " + (!dto.siMes.HasValue ? "null" : dto.siMes.ToString());

                SqlDataReader objReader = objCmd.ExecuteReader();
                List<EvDProgramacionNinoExamenExtendedDto> objLista = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto dtoExtendido;
                
                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dtoExtendido = new EvDProgramacionNinoExamenExtendedDto();
                    dtoExtendido.sCURPNino = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.sNombreCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.dFechaAplicacion = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dtoExtendido.sDsTipoEvaluacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dtoExtendido.sObservacionEliminada = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    objLista.Add(dtoExtendido);
                }

                objReader.Close();

                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_REPORTE_EVALUACIONES_ELIMINADAS" + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Cancels evaluations for children who have left, in one parameterless procedure call. It
        /// returns true once it completes.
        /// </summary>
        public bool UPDATE_CANCELA_EVALUACION_X_NINO_BAJA()
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_CANCELA_EVALUACION_X_NINO_BAJA);
                objCmd.CommandType = CommandType.StoredProcedure;

                // The log text is prefixed with exec, so a logged failure can be pasted into a
                // query window as is.
                sQuery = "exec " + SP_UPDATE_CANCELA_EVALUACION_X_NINO_BAJA;

                bool bResultado = false;
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_CANCELA_EVALUACION_X_NINO_BAJA : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Cancels evaluations for the given CURP through the continuity procedure. The CURP is
        /// passed unchanged, including when it is null.
        /// </summary>
        public bool UPDATE_CANCELA_EVALUACION_POR_CONTINUIDAD(string CurpNino)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_CANCELA_EVD_POR_CONTINUIDAD);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@CurpNino", SqlDbType.VarChar, CurpNino));

                // The log text names only the procedure, so the CURP involved does not appear in a
                // failure log.
                sQuery = "exec " + SP_CANCELA_EVD_POR_CONTINUIDAD;

                bool bResultado = false;
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_CANCELA_EVALUACION_POR_CONTINUIDAD : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Reads the alert list for evaluations brought forward. It uses the same five-column
        /// mapping as SEARCH_ALARMA_EVALUACION, so both procedures must return columns in the same
        /// order.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_ALARMA_EVALUACION_ADELANTADAS()
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_ALARMA_EVALUACION_ADELANTADAS);
                objCmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_ALARMA_EVALUACION_ADELANTADAS;
                SqlDataReader objReader = objCmd.ExecuteReader();
                List<EvDProgramacionNinoExamenExtendedDto> objLista = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto dto;

                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dto = new EvDProgramacionNinoExamenExtendedDto();
                    dto.sNombreCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.dProgarmadoDel = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.dProgramadoAl = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.sDsTipoEvaluacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.sExamenCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    objLista.Add(dto);
                }
                objReader.Close();

                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_ALARMA_EVALUACION_ADELANTADAS : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Lists children to evaluate in a given year and month. Both values are sent as Int, and
        /// the rows use the same five-column layout as the alert searches.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> SEARCH_MENORES_EVALUADOS_ANIO_MES(EvDProgramacionNinoExamenExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_MENORES_EVALUADOS_ANIO_MES);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iAnio", SqlDbType.Int, dto.tiAnio));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMes", SqlDbType.Int, dto.siMes));

                sQuery = SP_SEARCH_MENORES_EVALUADOS_ANIO_MES + " @p_iAnio = " + (!dto.tiAnio.HasValue ? "null" : dto.tiAnio.ToString())
                        + ", @p_iMes = " + (!dto.siMes.HasValue ? "null" : dto.siMes.ToString());

                SqlDataReader objReader = objCmd.ExecuteReader();
                List<EvDProgramacionNinoExamenExtendedDto> objLista = new List<EvDProgramacionNinoExamenExtendedDto>();
                EvDProgramacionNinoExamenExtendedDto dto1;

                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dto1 = new EvDProgramacionNinoExamenExtendedDto();
                    dto1.sNombreCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto1.dProgarmadoDel = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto1.dProgramadoAl = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto1.sDsTipoEvaluacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto1.sExamenCompleto = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    objLista.Add(dto1);
                }

                objReader.Close();

                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_MENORES_EVALUADOS_ANIO_MES : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Captures an evaluation brought forward. It sends the four identifying keys plus the
        /// previous evaluation type, then reads back a consecutive number from the procedure's
        /// result set.
        /// </summary>
        public EvDProgramacionNinoExamenDto UPDATE_EVALAUCION_ADELANTADA_MENOR(EvDProgramacionNinoExamenExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_EVALAUCION_ADELANTADA_MENOR);
                objCmd.CommandType = CommandType.StoredProcedure;
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoEvaluacionAnt", SqlDbType.TinyInt, dto.iCveTipoEvaluacionAnt));

                // Unlike the other keys, iCveTipoEvaluacionAnt is written with ToString directly,
                // without a null check.
                sQuery = SP_UPDATE_EVALAUCION_ADELANTADA_MENOR + " @p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString())
                        + ", @p_cCveExamen = " + (string.IsNullOrEmpty(dto.sCveExamen) ? "null" : dto.sCveExamen)
                        + ", @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino)
                        + ", @p_iCveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? "null" : dto.iCveTipoEvaluacion.ToString())
                        +", @p_iCveTipoEvaluacionAnt = " + dto.iCveTipoEvaluacionAnt.ToString();

                SqlDataReader objReader = objCmd.ExecuteReader();
                // The response starts as an empty DTO, so a procedure that returns no rows yields
                // a DTO whose consecutive number was never set, not null.
                EvDProgramacionNinoExamenDto dtoResponse = new EvDProgramacionNinoExamenDto();

                // Each row replaces the response, so only the last row's first column, read with
                // GetInt16, is returned.
                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dtoResponse = new EvDProgramacionNinoExamenDto();
                    dtoResponse.iConsecutivo = DBNullToNotNull.GetInt16(objReader, indiceColumna++);
                }

                objReader.Close();

                return dtoResponse;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - UPDATE_EVALAUCION_ADELANTADA_MENOR : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Reads every schedule row offered for synchronization, eleven columns each. The command
        /// is built outside the try, so only execution and reading errors are logged.
        /// </summary>
        public List<EvDProgramacionNinoExamenDto> SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC()
        {
            string sQuery = "";

            SqlCommand objCmd = GetNewCommand(SP_SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC);
            objCmd.CommandType = CommandType.StoredProcedure;

            sQuery = SP_SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC;

            int registrosLeidos = 0;

            SqlDataReader objReader = null;

            try
            {
                // The reader is declared before the try so the finally block can close it after a
                // failure as well.
                objReader = objCmd.ExecuteReader();

                List<EvDProgramacionNinoExamenDto> objLista = new List<EvDProgramacionNinoExamenDto>();
                EvDProgramacionNinoExamenDto dto;

                while (objReader.Read())
                {
                    int indiceColumna = 0;
                    dto = new EvDProgramacionNinoExamenDto();
                    // The mapping order covers the keys, schedule window, application date, type,
                    // status, applied flag and both observations. It must match the sync
                    // procedure's column order.
                    dto.iConsecutivo = DBNullToNotNull.GetSmallInt(objReader, indiceColumna++);
                    dto.sCveExamen = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.sCURPNino = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.dProgarmadoDel = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.dProgramadoAl = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.dFechaAplicacion = DBNullToNotNull.GetDateTime(objReader, indiceColumna++);
                    dto.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(objReader, indiceColumna++);
                    dto.sCveEstatus = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.bAplicado = DBNullToNotNull.GetSmallInt(objReader, indiceColumna++);
                    dto.sObservacion = DBNullToNotNull.GetString(objReader, indiceColumna++);
                    dto.sObservacionEliminada = DBNullToNotNull.GetString(objReader, indiceColumna++);

                    objLista.Add(dto);

                    registrosLeidos++;
                }
                // Returning from inside the try still runs the finally block, which closes the
                // reader before the caller receives the list.
                return objLista;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SEARCH_EVD_PROGRAMACION_NINO_EXAMEN_SYNC : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
            finally
            {
                // The close is skipped when ExecuteReader itself threw, because the reader is
                // still null then.
                if (objReader != null && !objReader.IsClosed)
                {
                    objReader.Close();
                }
            }
        }

        /// <summary>
        /// Marks one schedule row as synchronized using its four identifying keys. In this method
        /// the numeric keys are sent as Int.
        /// </summary>
        public bool UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC(EvDProgramacionNinoExamenDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_Consecutivo", SqlDbType.Int, dto.iConsecutivo));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CveExamen", SqlDbType.VarChar, dto.sCveExamen));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objCmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CveTipoEvaluacion", SqlDbType.Int, dto.iCveTipoEvaluacion));

                // Missing numeric keys are logged as 0 here, not null. The parameters themselves
                // still carry the nullable DTO values.
                sQuery = SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC + " @p_Consecutivo = " + (!dto.iConsecutivo.HasValue ? 0 : dto.iConsecutivo).ToString() +
                                                                       " @p_CveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                                                                       " @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                                                                       " @p_CveTipoEvaluacion = " + (!dto.iCveTipoEvaluacion.HasValue ? 0 : dto.iCveTipoEvaluacion).ToString();

                bool bResultado = false;
                int iRegistros = objCmd.ExecuteNonQuery();
                bResultado = true;

                return bResultado;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("EvDProgramacionNinoExamenDao - SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC : " + sQuery + " | Error: " + sqlEx.Message);
                // Unlike the other methods, the SqlException is replaced by a plain Exception with
                // the same text and without the original attached. Callers that catch SqlException
                // will not catch this failure.
                throw new Exception("EvDProgramacionNinoExamenDao - SP_UPDATE_EVD_PROGRAMACION_NINO_EXAMEN_SYNC : " + sQuery + " | Error: " + sqlEx.Message);
            }
        }
        #endregion
    }
}
