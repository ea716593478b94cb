/*
 * Runs stored procedures about children's evaluations and copies each result row into DTO objects.
 * Every public method follows the same path: it takes a CargaCapturaEvaluacionDto as a bag of
 * filter values and creates a command from one of the procedure-name constants. It then adds typed
 * input parameters, executes a reader and fills one new DTO per row by column position. The
 * connection and transaction given to the constructor go to AbstractDao, and nothing here opens,
 * commits or closes them. When a SqlException occurs, each method writes its own name, a readable
 * form of the call and the error message to CommonLogger, then rethrows; other exception types
 * pass through unlogged.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto.EvDesarrollo;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using System.Web.UI.WebControls;
using BELDETOR.Framework.Logger;



namespace BELDETOR.Dao.EvDesarrollo
{
    /// <summary>
    /// Declares no fields besides the procedure-name constants. Its methods do not depend on each
    /// other, so they can be called in any order, and each call builds and returns a new list.
    /// </summary>
    public class CapturaEvaluacionMenorDao : AbstractDao
    {
        /// <summary>
        /// Each constant is handed to GetNewCommand, and the command type is then set to
        /// StoredProcedure, so the text must be exactly a procedure name with no EXEC keyword or
        /// arguments. The log strings below repeat several of these names as literals, so renaming
        /// one here means changing its log text too.
        /// </summary>
        private const String SP_SEARCH_DATOS_CAPTURA_EVALUACION = "usp_ReadCapturaEvaluacion";
        private const String SP_SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA = "usp_ReadCapturaEvaluacionCambioDeSala";
        private const String SP_SEARCH_DATOS_REPORTE_CAPTURA = "usp_ReadRptCapturaEvaluacion";
        private const String SP_SEARCH_REPORTE_EVALUACIONES_ANTERIORES = "usp_ReadRptEvaluacionesAnteriores";
        private const String SP_SEARCH_REPORTE_MENORES_EVALUADOS = "usp_ReadRptMenoresEvaluados";
        private const String SP_SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP = "usp_ReadRptMenoresEvaluadosXCURP";
        private const String SP_SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS = "usp_ReadCapturaEvaluacionAtrasadas";
        private const String SP_SEARCH_DATOS_EVALUACIONES_EMPALMADAS = "usp_ReadEvaluacionesEmpalmadas";
        private const String SP_SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION = "usp_ReadCapturaEvaluacionXTipoEvaluacion";
        private const String SP_SEARCH_ALARMA_ESTIMULACION = "usp_ReadAlarmaProgramaEstimulacion";
        private const String SP_SEARCH_REPORTE_COMPETENCIAS = "usp_ReadEvaluacionXCompetencias";


        /// <summary>
        /// Only forwards both objects to AbstractDao; every method below gets its command through
        /// GetNewCommand rather than building one on the connection directly.
        /// </summary>
        public CapturaEvaluacionMenorDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }


        /// <summary>
        /// Returns the rows of usp_ReadCapturaEvaluacion for one child, filtered only by
        /// dto.sCURPNino; every other field of dto is ignored. Each row becomes a
        /// CargaCapturaEvaluacionDto with 13 fields set, and a query that matches nothing yields an
        /// empty list rather than null.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION(CargaCapturaEvaluacionDto dto)
        {
            // Starts as an empty string so that a failure before the call text is built, such as
            // while creating the command, still produces a log line: the method name followed
            // directly by " | Error:".
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION);
                // Without this setting the procedure name would be sent as plain command text, and
                // the parameters added next would not bind by name to the procedure.
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));


                // Used only in the error log. A null CURP prints as the word null, and any other
                // value prints unquoted, e.g. a CURP of X1 gives "usp_ReadCapturaEvaluacion
                // @p_cCURPNino = X1". It is built before ExecuteReader, so an execution failure
                // logs the full call.
                lsCadenaEjecucion = "usp_ReadCapturaEvaluacion @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);


                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                // Read returns false once no row remains, so a result with no rows skips the loop
                // and returns the empty list created above.
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    // Columns are read by position: i starts at 0 and each i++ moves one column
                    // right. iConsecutivo therefore comes from column 0, sCURPNino from 1 and
                    // sCveRespuestaCve from 12. The procedure's column order must match these
                    // lines exactly, because adding a column in the middle shifts every later
                    // read.
                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    dtoPregunta.iConsecutivo = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sObservaciones = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveRespuestaCve = DBNullToNotNull.GetString(reader, i++);

                    lstConsulta.Add(dtoPregunta);



                }
                // Closes the reader before returning. ADO.NET allows only one open reader per
                // connection unless multiple active result sets are enabled, so a reader left open
                // would block the next command on a shared connection.
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                // Logs the method name, the call text and the SQL error message, then rethrows, so
                // the caller still sees the failure and decides what to do with the transaction.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Has the same parameter, the same 13-column mapping and the same error handling as
        /// SEARCH_DATOS_CAPTURA_EVALUACION, but runs usp_ReadCapturaEvaluacionCambioDeSala. The two
        /// result sets must therefore share one column layout.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {




                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Uses IsNullOrEmpty, so both null and an empty CURP print as null in the log. In
                // the sibling methods an empty CURP prints as nothing after the equals sign.
                lsCadenaEjecucion = "usp_ReadCapturaEvaluacionCambioDeSala @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);


                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    // Reads the two numeric fields with GetSmallInt, whereas the other 13-column
                    // methods read the same positions with GetInt16.
                    dtoPregunta.iConsecutivo = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iCveTipoEvaluacion = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sObservaciones = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveRespuestaCve = DBNullToNotNull.GetString(reader, i++);

                    lstConsulta.Add(dtoPregunta);
                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Fetches report rows for one specific evaluation, identified by four keys: consecutive
        /// number, exam key, CURP and evaluation type. Each row fills 12 fields of a
        /// ReporteCapturaEvaluacionDto, starting with the type description instead of the
        /// consecutive number.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> SEARCH_DATOS_REPORTE_CAPTURA(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_REPORTE_CAPTURA);
                command.CommandType = CommandType.StoredProcedure;
                // Both numeric keys are declared as TinyInt here, whose range is 0 to 255.
                // SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP sends the same two fields as SmallInt.
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.TinyInt, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.TinyInt, dto.iCveTipoEvaluacion));

                // Numbers are appended as they stand and strings unquoted. For example,
                // iConsecutivo 2, a null exam key, CURP X1 and type 1 give
                // "usp_ReadRptCapturaEvaluacion @p_iConsecutivo = 2, @p_cCveExamen = null,
                // @p_cCURPNino = X1, @p_iCveTipoEvaluacion = 1".
                lsCadenaEjecucion = "usp_ReadRptCapturaEvaluacion @p_iConsecutivo = "
                                    + dto.iConsecutivo
                                    + ", @p_cCveExamen = " + (dto.sCveExamen == null ? "null" : dto.sCveExamen)
                                    + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                                    + ", @p_iCveTipoEvaluacion = " + dto.iCveTipoEvaluacion;
                SqlDataReader reader = command.ExecuteReader();

                List<ReporteCapturaEvaluacionDto> lstConsulta = new List<ReporteCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    ReporteCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new ReporteCapturaEvaluacionDto();
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sObservacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sFechaAplicacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sEdad = DBNullToNotNull.GetString(reader, i++);
                    // Column 11 is the only one read as a DateTime; the application date in column
                    // 9 and the age in column 10 arrive as text.
                    dtoPregunta.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);

                    lstConsulta.Add(dtoPregunta);
                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_REPORTE_CAPTURA : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Lists a child's earlier evaluations filtered by CURP, room key and evaluation type. Each
        /// row fills 16 fields: the type key comes first, and the consecutive number is near the
        /// end at column 14, just before the birth date at 15.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> SEARCH_REPORTE_EVALUACIONES_ANTERIORES(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_EVALUACIONES_ANTERIORES);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.VarChar, dto.iCveTipoEvaluacion));

                // The room key follows the same null-to-word rule as the CURP. The evaluation type
                // is an integer, so it always prints as a number.
                lsCadenaEjecucion = "usp_ReadRptEvaluacionesAnteriores @p_cCURPNino = "
                                    + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                                    + ", @p_cCveNumeroSala = "
                                    + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala)
                                    + ", @p_iCveTipoEvaluacion = "
                                    + dto.iCveTipoEvaluacion;
                SqlDataReader reader = command.ExecuteReader();

                List<ReporteCapturaEvaluacionDto> lstConsulta = new List<ReporteCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    ReporteCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new ReporteCapturaEvaluacionDto();
                    dtoPregunta.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sObservacion = DBNullToNotNull.GetString(reader, i++);
                    // sObservacionEstatus occupies column 11, between the observation and the
                    // application date, so it exists only in this layout and not in the 12-column
                    // report above.
                    dtoPregunta.sObservacionEstatus = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sFechaAplicacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sEdad = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iConsecutivo = DBNullToNotNull.GetSmallInt(reader, i++);
                    dtoPregunta.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    lstConsulta.Add(dtoPregunta);
                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_EVALUACIONES_ANTERIORES : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Summarises, for one room key, month and year, the evaluated children as rows of 9
        /// fields: CURP, question total, points, percentage, highest consecutive, name, application
        /// date as text, area and type description.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_REPORTE_MENORES_EVALUADOS(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_MENORES_EVALUADOS);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                // Month and year go as Int here, while SEARCH_ALARMA_ESTIMULACION sends the same
                // two fields as SmallInt.
                command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));


                // Example trace: a null room and iMes 3 produce "usp_ReadRptMenoresEvaluados
                // @p_cCveNumeroSala = null, @p_iMes = 3, @p_iAnio = " followed by the year number.
                lsCadenaEjecucion = "usp_ReadRptMenoresEvaluados @p_cCveNumeroSala = "
                                    + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala)
                                    + ", @p_iMes = "
                                    + dto.iMes
                                    + ", @p_iAnio = "
                                    + dto.iAnio;


                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iTotalPreguntas = DBNullToNotNull.GetInt(reader, i++);
                    // Points and percentage are read with GetDecimal. Whatever scale the procedure
                    // returns is kept, and no rounding happens here.
                    dtoPregunta.fPuntosObtenidos = DBNullToNotNull.GetDecimal(reader, i++);
                    dtoPregunta.fPorcentaje = DBNullToNotNull.GetDecimal(reader, i++);
                    dtoPregunta.iMaxConsecutivo = DBNullToNotNull.GetInt(reader, i++);
                    dtoPregunta.sNombre = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sFechaAplicacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);

                    lstConsulta.Add(dtoPregunta);



                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_MENORES_EVALUADOS : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Uses the same 9-column mapping as SEARCH_REPORTE_MENORES_EVALUADOS but narrows the rows
        /// by consecutive number, exam key, CURP and type. Both result sets must keep the same
        /// column order. lsCadenaEjecucion is never assigned in this method, so its error log shows
        /// only the method name and the message.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP);
                command.CommandType = CommandType.StoredProcedure;
                // Both numeric keys go as SmallInt, whose range is -32768 to 32767.
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.SmallInt, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));

                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iTotalPreguntas = DBNullToNotNull.GetInt(reader, i++);
                    dtoPregunta.fPuntosObtenidos = DBNullToNotNull.GetDecimal(reader, i++);
                    dtoPregunta.fPorcentaje = DBNullToNotNull.GetDecimal(reader, i++);
                    dtoPregunta.iMaxConsecutivo = DBNullToNotNull.GetInt(reader, i++);
                    dtoPregunta.sNombre = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sFechaAplicacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);

                    lstConsulta.Add(dtoPregunta);
                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Returns the 13-column capture rows for one CURP together with a date value, read by the
        /// same positions as SEARCH_DATOS_CAPTURA_EVALUACION.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // sFechaMesAtrasado is passed as VarChar text without any conversion or format
                // check here, so its format must already be the one the procedure parses.
                command.Parameters.Add(NewInputParameter("@p_cFecha", SqlDbType.VarChar, dto.sFechaMesAtrasado));


                // No call text is built before this line in this method, so a failure logs an
                // empty description between the method name and the error.
                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    dtoPregunta.iConsecutivo = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sObservaciones = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveRespuestaCve = DBNullToNotNull.GetString(reader, i++);

                    lstConsulta.Add(dtoPregunta);



                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Filters capture rows by consecutive number, CURP, evaluation type and exam key, and maps
        /// 12 columns. The room key is not read, so from the area description onward every field
        /// sits one position earlier than in the 13-column methods: sDsArea is column 6 here
        /// instead of 7.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.SmallInt, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoEvaluacion", SqlDbType.SmallInt, dto.iCveTipoEvaluacion));
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));


                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    dtoPregunta.iConsecutivo = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(reader, i++);
                    dtoPregunta.sDsTipoEvaluacion = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sConcatenado = DBNullToNotNull.GetString(reader, i++);
                    // This is column 6 because no room-key column precedes it in this result set.
                    // Copying the 13-column mapping here would misalign all later fields.
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sRespuesta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sObservaciones = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveRespuestaCve = DBNullToNotNull.GetString(reader, i++);

                    lstConsulta.Add(dtoPregunta);
                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Lists rows for the stimulation-program alarm for one month and year, 9 fields per row.
        /// The area key comes first, the CURP and name follow the area description, and the
        /// application date is read as a DateTime into dFechaApplicacion rather than as text.
        /// </summary>
        public List<CargaCapturaEvaluacionDto> SEARCH_ALARMA_ESTIMULACION(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {

               SqlCommand command = GetNewCommand(SP_SEARCH_ALARMA_ESTIMULACION);
               command.CommandType = CommandType.StoredProcedure;

               // Month and year are declared SmallInt here. Both fit easily in its range of -32768
               // to 32767.
               command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.SmallInt, dto.iMes));
               command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.iAnio));

               // Only the two numbers appear, e.g. iMes 3 gives
               // "usp_ReadAlarmaProgramaEstimulacion @p_iMes = 3, @p_iAnio = " followed by the
               // year.
               lsCadenaEjecucion = "usp_ReadAlarmaProgramaEstimulacion @p_iMes = "
                                     + dto.iMes
                                     + ", @p_iAnio = "
                                     + dto.iAnio;

                SqlDataReader reader = command.ExecuteReader();

                List<CargaCapturaEvaluacionDto> lstConsulta = new List<CargaCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    CargaCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new CargaCapturaEvaluacionDto();
                    dtoPregunta.sCveArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.iTotalPreguntas = DBNullToNotNull.GetInt(reader, i++);
                    dtoPregunta.fPuntosObtenidos = DBNullToNotNull.GetDecimal(reader, i++);
                    dtoPregunta.fPorcentaje = DBNullToNotNull.GetDecimal(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sNombre = DBNullToNotNull.GetString(reader, i++);
                    // sExamenSala is read only by this method; the other mappings use the separate
                    // exam and room fields instead.
                    dtoPregunta.sExamenSala = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.dFechaAplicacion = DBNullToNotNull.GetDateTime(reader, i++);
                    lstConsulta.Add(dtoPregunta);
                }
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_ALARMA_ESTIMULACION : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }


        /// <summary>
        /// Lists, for one exam key, its exam, area and question keys and descriptions, six columns
        /// per row. Every other field of each ReporteCapturaEvaluacionDto is left at whatever value
        /// its constructor gives it.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> SEARCH_REPORTE_COMPETENCIAS(CargaCapturaEvaluacionDto dto)
        {
            string lsCadenaEjecucion = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_REPORTE_COMPETENCIAS);
                command.CommandType = CommandType.StoredProcedure;
                // The exam key is the only filter, and it is added without a readable log copy. A
                // failure here therefore logs only the method name and the SQL error message.
                command.Parameters.Add(NewInputParameter("@p_cCveExamen", SqlDbType.VarChar, dto.sCveExamen));
                
               SqlDataReader reader = command.ExecuteReader();

                List<ReporteCapturaEvaluacionDto> lstConsulta = new List<ReporteCapturaEvaluacionDto>();
                while (reader.Read())
                {
                    ReporteCapturaEvaluacionDto dtoPregunta;

                    int i = 0;
                    dtoPregunta = new ReporteCapturaEvaluacionDto();
                    // Column 0 is the exam key and column 1 its description, so this layout starts
                    // differently from every other method, and its six reads must not be aligned
                    // with those.
                    dtoPregunta.sCveExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsExamen = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCveArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsArea = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sCvePregunta = DBNullToNotNull.GetString(reader, i++);
                    dtoPregunta.sDsPregunta = DBNullToNotNull.GetString(reader, i++);                    
                   
                    lstConsulta.Add(dtoPregunta);
                }
                // Closed here, as in each method, before the list goes back to the caller, so the
                // connection has no open reader when the next command runs.
                reader.Close();
                return lstConsulta;
            }
            catch (SqlException e)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("CapturaEvaluacionMenorDao - SEARCH_REPORTE_COMPETENCIAS : " + lsCadenaEjecucion + " | Error: " + e.Message);
                throw e;
            }

        }



    }
}
