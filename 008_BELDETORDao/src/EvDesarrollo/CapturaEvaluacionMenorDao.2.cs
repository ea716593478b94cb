/*
 * Reads a child's development evaluation data (captured answers, report rows, monthly summaries,
 * alarm rows and an exam's question catalog) from SQL Server. Each public method calls one stored
 * procedure and follows the same path: it gets a command from the AbstractDao base for a
 * procedure-name constant and adds input parameters copied from a CargaCapturaEvaluacionDto. It
 * then runs the command with a data reader, copies each row into a new DTO by column position,
 * closes the reader and returns the list. The only state shared between calls is the connection
 * and transaction given to the constructor, and no method here opens, commits or disposes them. A
 * SqlException is written to CommonLogger with the method name and the call text built so far,
 * then rethrown.
 */
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Framework.Logger;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.EvDesarrollo
{
    /// <summary>
    /// Declares no fields of its own beyond what AbstractDao holds, so its methods do not depend on
    /// each other and can be called in any order or repeatedly. Each call executes a single command
    /// and reads one result set.
    /// </summary>
    public class CapturaEvaluacionMenorDao : AbstractDao
    {
        #region Consultas

        /// <summary>
        /// Stored procedure names used as command text. Several methods also build their log text
        /// with the procedure name typed again by hand, so renaming a procedure means updating both
        /// the constant and that log string, or error logs will name the old procedure.
        /// </summary>
        private const string SP_SEARCH_DATOS_CAPTURA_EVALUACION = "usp_ReadCapturaEvaluacion";
        private const string SP_SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA = "usp_ReadCapturaEvaluacionCambioDeSala";
        private const string SP_SEARCH_DATOS_REPORTE_CAPTURA = "usp_ReadRptCapturaEvaluacion";
        private const string SP_SEARCH_REPORTE_EVALUACIONES_ANTERIORES = "usp_ReadRptEvaluacionesAnteriores";
        private const string SP_SEARCH_REPORTE_MENORES_EVALUADOS = "usp_ReadRptMenoresEvaluados";
        private const string SP_SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP = "usp_ReadRptMenoresEvaluadosXCURP";
        private const string SP_SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS = "usp_ReadCapturaEvaluacionAtrasadas";
        private const string SP_SEARCH_DATOS_EVALUACIONES_EMPALMADAS = "usp_ReadEvaluacionesEmpalmadas";
        private const string SP_SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION = "usp_ReadCapturaEvaluacionXTipoEvaluacion";
        private const string SP_SEARCH_ALARMA_ESTIMULACION = "usp_ReadAlarmaProgramaEstimulacion";
        private const string SP_SEARCH_REPORTE_COMPETENCIAS = "usp_ReadEvaluacionXCompetencias";

        #endregion Consultas

        /// <summary>
        /// Hands the caller's connection and transaction to the base constructor. Commands are
        /// created later through the base's GetNewCommand, so the caller owns both objects and
        /// decides when they are opened, committed or disposed.
        /// </summary>
        public CapturaEvaluacionMenorDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Loads the captured question and answer rows of one child, selected only by CURP. Each
        /// result row becomes one DTO in result order. An empty list is returned when the procedure
        /// yields no rows.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION(CargaCapturaEvaluacionDto dto)
        {
            // Declared outside the try block so the catch block can put it in the error log.
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION);
                // The command text is the procedure name, so this setting makes ADO.NET call it as
                // a stored procedure instead of sending the name as a SQL batch.
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Built before ExecuteReader so that a failure while executing logs the call with
                // its argument. A null CURP is written as the word null, for example
                // "usp_ReadCapturaEvaluacion @p_cCURPNino = null".
                sp = "usp_ReadCapturaEvaluacion @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // ADO.NET allows only one open reader per connection unless MARS is enabled, so
                // this reader must be closed before any other command runs on the same connection.
                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    // Reset for every row. Each Get call reads the current ordinal and the postfix
                    // ++ advances it, so the order of these assignments must match the procedure's
                    // column order exactly. Here there are 13 columns, ordinals 0 to 12:
                    // iConsecutivo reads 0, sCURPNino reads 1 and sCveRespuestaCve reads 12.
                    // Inserting or removing a line shifts every later read by one.
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    // The consecutive number and the evaluation type key are read with GetInt16,
                    // so the procedure must return them at ordinals 0 and 2 in a type that reader
                    // method accepts.
                    _dto.iConsecutivo = Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iCveTipoEvaluacion = Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sConcatenado = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveNumeroSala = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCvePregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservaciones = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveRespuestaCve = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                // Closing here, before returning, frees the connection so the caller can run its
                // next command on it.
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught and logged. Other exceptions, such as a failed
                // conversion inside a Get call, pass to the caller without a log entry.
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION : " + sp + " | Error: " + ex.Message);
                // Rethrown so the caller sees the failure and no partial list is returned.
                throw ex;
            }
        }

        /// <summary>
        /// Same input and the same 13-column mapping as SEARCH_DATOS_CAPTURA_EVALUACION, but
        /// against the procedure for captures after a room change. Callers can therefore treat both
        /// lists the same way.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Uses IsNullOrEmpty, so an empty CURP is also logged as null here. The first
                // method writes an empty CURP as blank text.
                sp = "usp_ReadCapturaEvaluacionCambioDeSala @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);

                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    // The two integer columns are read with GetSmallInt and cast to int. The other
                    // capture methods read them with GetInt16.
                    _dto.iConsecutivo = (int)Framework.Util.DBNullToNotNull.GetSmallInt(dr, column++);
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iCveTipoEvaluacion = (int)Framework.Util.DBNullToNotNull.GetSmallInt(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sConcatenado = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveNumeroSala = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCvePregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservaciones = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveRespuestaCve = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads the report rows for one application of one exam to one child. The four keys
        /// together select the application.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> SEARCH_DATOS_REPORTE_CAPTURA(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_REPORTE_CAPTURA);
                command.CommandType = CommandType.StoredProcedure;

                // The consecutive number and the evaluation type are declared as TinyInt here, so
                // their values must fit that SQL type's range of 0 to 255. The X_CURP method sends
                // the same parameter names as SmallInt.
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // Integer fields are appended directly, so a zero value shows as 0 rather than
                // null in the log. Only the two strings get the null substitution.
                sp = "usp_ReadRptCapturaEvaluacion @p_iConsecutivo = " + dto.iConsecutivo +
                        ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen) +
                        ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                        ", @p_iCveTipoEvaluacion = " + dto.iCveTipoEvaluacion;

                SqlDataReader dr = command.ExecuteReader();
                List<ReporteCapturaEvaluacionDto> lst = new List<ReporteCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    ReporteCapturaEvaluacionDto _dto = new ReporteCapturaEvaluacionDto();
                    // Twelve columns, ordinals 0 to 11. This layout has no consecutive or type key
                    // and starts with the type description. Only dFechaNacimiento, at ordinal 11,
                    // is read as a DateTime; the application date and age arrive as text.
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sConcatenado = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sFechaAplicacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sEdad = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.dFechaNacimiento = Framework.Util.DBNullToNotNull.GetDateTime(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_REPORTE_CAPTURA : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads earlier evaluations of a child, filtered by room and evaluation type, into report
        /// DTOs.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> SEARCH_REPORTE_EVALUACIONES_ANTERIORES(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_EVALUACIONES_ANTERIORES);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.VarChar, dto.iCveTipoEvaluacion));

                // Room and CURP are logged as null when missing, and the type key is appended as a
                // number.
                sp = "usp_ReadRptEvaluacionesAnteriores @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                        ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                        ", @p_iCveTipoEvaluacion = " + dto.iCveTipoEvaluacion;

                SqlDataReader dr = command.ExecuteReader();
                List<ReporteCapturaEvaluacionDto> lst = new List<ReporteCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    ReporteCapturaEvaluacionDto _dto = new ReporteCapturaEvaluacionDto();
                    // Sixteen columns, ordinals 0 to 15. Unlike the capture layouts, iConsecutivo
                    // comes near the end, at ordinal 14, and the type key comes first. Mapping
                    // code must not be copied between these layouts without reordering it.
                    _dto.iCveTipoEvaluacion = Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sConcatenado = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCvePregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservacionEstatus = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sFechaAplicacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sEdad = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    // Read with GetSmallInt and cast to int, then dFechaNacimiento follows as the
                    // last column, at ordinal 15.
                    _dto.iConsecutivo = (int)Framework.Util.DBNullToNotNull.GetSmallInt(dr, column++);
                    _dto.dFechaNacimiento = Framework.Util.DBNullToNotNull.GetDateTime(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_EVALUACIONES_ANTERIORES : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads per-child summary rows for one room in a given month and year.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_REPORTE_MENORES_EVALUADOS(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_MENORES_EVALUADOS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                // Month and year are declared as Int here. SEARCH_ALARMA_ESTIMULACION declares the
                // same DTO fields as SmallInt.
                command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                sp = "usp_ReadRptMenoresEvaluados @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                        ", @p_iMes = " + dto.iMes +
                        ", @p_iAnio = " + dto.iAnio;

                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    // Nine columns, ordinals 0 to 8. Total questions and highest consecutive are
                    // ints, and points and percentage are decimals, so the procedure's columns
                    // must convert to those reader types.
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iTotalPreguntas = Framework.Util.DBNullToNotNull.GetInt(dr, column++);
                    _dto.fPuntosObtenidos = Framework.Util.DBNullToNotNull.GetDecimal(dr, column++);
                    _dto.fPorcentaje = Framework.Util.DBNullToNotNull.GetDecimal(dr, column++);
                    _dto.iMaxConsecutivo = Framework.Util.DBNullToNotNull.GetInt(dr, column++);
                    _dto.sNombre = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sFechaAplicacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_MENORES_EVALUADOS : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the same nine-column summary layout as SEARCH_REPORTE_MENORES_EVALUADOS, but
        /// selected by one application's consecutive, exam, CURP and type. A change to either
        /// procedure's columns has to be mirrored in both mappings if they are meant to stay alike.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP);
                command.CommandType = CommandType.StoredProcedure;

                // SmallInt here allows values up to 32767 for the same keys that
                // SEARCH_DATOS_REPORTE_CAPTURA declares as TinyInt.
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.SmallInt, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));

                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    // Same nine-column mapping as SEARCH_REPORTE_MENORES_EVALUADOS: CURP at
                    // ordinal 0 through the type description at ordinal 8.
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iTotalPreguntas = Framework.Util.DBNullToNotNull.GetInt(dr, column++);
                    _dto.fPuntosObtenidos = Framework.Util.DBNullToNotNull.GetDecimal(dr, column++);
                    _dto.fPorcentaje = Framework.Util.DBNullToNotNull.GetDecimal(dr, column++);
                    _dto.iMaxConsecutivo = Framework.Util.DBNullToNotNull.GetInt(dr, column++);
                    _dto.sNombre = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sFechaAplicacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads capture rows for a child's late evaluations, using CURP and a date value from
        /// sFechaMesAtrasado.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The date goes through as VarChar text without any parsing here, so its format is
                // whatever the caller stored in sFechaMesAtrasado, and the procedure must accept
                // it.
                command.Parameters.Add(NewInputParameter("@p_cFecha", SqlDbType.VarChar, dto.sFechaMesAtrasado));

                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    // Same 13-column mapping as SEARCH_DATOS_CAPTURA_EVALUACION. The integers are
                    // read with GetInt16 and cast to int.
                    _dto.iConsecutivo = (int)Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iCveTipoEvaluacion = (int)Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sConcatenado = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveNumeroSala = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCvePregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservaciones = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveRespuestaCve = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads the capture rows for one application, narrowed by consecutive, CURP, evaluation
        /// type and exam key.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION);
                command.CommandType = CommandType.StoredProcedure;

                // Stored procedure parameters are matched by name, so the order of these Add calls
                // does not affect which value each procedure parameter receives.
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.SmallInt, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));

                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    // Twelve columns, ordinals 0 to 11. There is no room column, so sDsArea is
                    // read at ordinal 6, where the other capture methods read sCveNumeroSala, and
                    // every later field sits one ordinal lower than in
                    // SEARCH_DATOS_CAPTURA_EVALUACION.
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    _dto.iConsecutivo = (int)Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iCveTipoEvaluacion = (int)Framework.Util.DBNullToNotNull.GetInt16(dr, column++);
                    _dto.sDsTipoEvaluacion = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sConcatenado = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCvePregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sRespuesta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sObservaciones = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveRespuestaCve = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads stimulation-program alarm rows for a month and year. There is no CURP or room
        /// parameter, so this code does not limit the result to one child or room.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_ALARMA_ESTIMULACION(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_ALARMA_ESTIMULACION);
                command.CommandType = CommandType.StoredProcedure;

                // Both values are declared SmallInt, whose maximum of 32767 holds any four-digit
                // year and any month number.
                command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.SmallInt, dto.iMes));
                command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.iAnio));

                // The log text shows both numbers as they are, for example "@p_iMes = 0" when the
                // month was never set.
                sp = "usp_ReadAlarmaProgramaEstimulacion @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio;

                SqlDataReader dr = command.ExecuteReader();
                List<CargaCapturaEvaluacionDto> lst = new List<CargaCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    CargaCapturaEvaluacionDto _dto = new CargaCapturaEvaluacionDto();
                    // Nine columns, ordinals 0 to 8, starting with the area key rather than the
                    // CURP. The application date is read as a DateTime into dFechaAplicacion, not
                    // into the text field sFechaAplicacion used by the other summaries.
                    _dto.sCveArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.iTotalPreguntas = Framework.Util.DBNullToNotNull.GetInt(dr, column++);
                    _dto.fPuntosObtenidos = Framework.Util.DBNullToNotNull.GetDecimal(dr, column++);
                    _dto.fPorcentaje = Framework.Util.DBNullToNotNull.GetDecimal(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCURPNino = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sNombre = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sExamenSala = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.dFechaAplicacion = Framework.Util.DBNullToNotNull.GetDateTime(dr, column++);
                    lst.Add(_dto);
                }
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_ALARMA_ESTIMULACION : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Loads the area and question catalog of one exam, selected only by the exam key. No child
        /// data is read.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> SEARCH_REPORTE_COMPETENCIAS(CargaCapturaEvaluacionDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_COMPETENCIAS);
                command.CommandType = CommandType.StoredProcedure;

                // The exam key is the only input. A null key is passed to the procedure as given,
                // and what it returns then is up to the procedure.
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));

                SqlDataReader dr = command.ExecuteReader();
                List<ReporteCapturaEvaluacionDto> lst = new List<ReporteCapturaEvaluacionDto>();
                while (dr.Read())
                {
                    int column = 0;
                    ReporteCapturaEvaluacionDto _dto = new ReporteCapturaEvaluacionDto();
                    // Six columns, ordinals 0 to 5, read as key and description pairs for the
                    // exam, the area and the question.
                    _dto.sCveExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsExamen = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCveArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsArea = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sCvePregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    _dto.sDsPregunta = Framework.Util.DBNullToNotNull.GetString(dr, column++);
                    lst.Add(_dto);
                }
                // Closed before returning so the shared connection can run the caller's next
                // command.
                dr.Close();
                return lst;
            }
            catch (SqlException ex)
            {
                // Logged with the method name so failures can be told apart from the other methods
                // that share this message format.
                CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_COMPETENCIAS : " + sp + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
