// Using
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.LogicBusinessPrincipal;
using BELDETOR.Framework.Persistence;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Config;

using BELDETOR.Dto.Catalogos;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao.WebServices
{
    /// <summary>
    /// Reads report rows for the web services layer by calling stored procedures through the
    /// connection and transaction handed to the base class. Each public method follows the same
    /// path: get a command, mark it as a stored procedure, bind input parameters by name, build a
    /// readable call text for the log, turn each result row into a new DTO in a new list, then
    /// close the reader. A SqlException is logged with that call text and rethrown to the caller;
    /// other exceptions pass through without logging.
    /// </summary>
    public class ReporteDao : AbstractDao
    {

        #region SQLs Statements.

        /// <summary>
        /// Procedure names passed to GetNewCommand. All methods except the nutrition one also spell
        /// the name out as a literal in their log text, so renaming a procedure means changing both
        /// places.
        /// </summary>
        private const String SP_SEARCH_REPORTE_ESTADISTICO = "usp_ReadReporteEstadistico";
        private const String SP_SEARCH_RECOGE_DATOS_REPORTE = "usp_ReadRecogeDatos";
        private const String SP_SEARCH_REPORTE_NUTRICION = "usp_ReadNutricion";
        private const String SP_SEARCH_REPORTE_INDICADORES = "usp_ReadIndicadoresBasicos2";
        private const String SP_SEARCH_REPORTE_ASISTENCIA = "usp_ReadListaAsistencia";
        private const String SP_SEARCH_REPORTE_ASISTENCIA_ENVEST = "usp_ReadReporteAsistencia";
        #endregion
        #region Constructors
        /// <summary>
        /// Inicializa una nueva instancia de la clase <see cref="ReporteDao"/>.
        /// </summary>
        /// <param name="sqlConnection">The SQL connection.</param>
        /// <param name="sqlTransaction">The SQL transaction.</param>
        public ReporteDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        #endregion

		#region Metodos Persistencia
        /// <summary>
        ///     Buscar
        /// </summary>
        public List<ReporteEstadisticoDto> SEARCH_REPORTE_ESTADISTICO(ReporteEstadisticoDto dto)
        {
            // Holds a printable form of the call, used only by the log line in the catch block; it
            // is declared outside the try so the catch can reach it.
            String sSQL = "";
            try
            {
                // The base class builds the command on its shared connection and transaction.
                // Setting CommandType to StoredProcedure makes the command text a procedure name,
                // and the parameters are sent by name rather than by position.
                SqlCommand cmdSql = GetNewCommand(SP_SEARCH_REPORTE_ESTADISTICO);
                cmdSql.CommandType = CommandType.StoredProcedure;

                // The four filters are all sent as VarChar. Because they are bound by name, the
                // order of these Add calls does not have to match the procedure's declaration
                // order, but each name must match a procedure parameter exactly.
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmdSql.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                cmdSql.Parameters.Add(NewInputParameter("@p_cTipoMovimiento", SqlDbType.VarChar, dto.sCveTipoMovimiento));

                // A CommandTimeout of zero makes ADO.NET wait with no limit. A long report never
                // times out on the client side, and the connection and transaction stay busy until
                // the procedure returns.
                cmdSql.CommandTimeout = 0;

                // This text is only logged and is never run. Null filters appear as the word null,
                // and values are written without quotes. For example, delegation "D", a null unit,
                // month "M" and type "T" log as usp_ReadReporteEstadistico @p_cCveDelegacion = D,
                // @p_cCveNumeroUnidad = null, @p_cMesConsulta = M, @p_cTipoMovimiento = T.
                sSQL = "usp_ReadReporteEstadistico"
                    + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                    + ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta)
                    + ", @p_cTipoMovimiento = " + (dto.sCveTipoMovimiento == null ? "null" : dto.sCveTipoMovimiento);

                // Building the log text before this call means a SqlException from execution or
                // from reading is logged with the full parameter list.
                SqlDataReader drReader = cmdSql.ExecuteReader();

                // A new list is created on every call and returned as is, so a procedure that
                // returns no rows yields an empty list rather than null.
                List<ReporteEstadisticoDto> lstLista = new List<ReporteEstadisticoDto>();
                while (drReader.Read())
                {
                    // Each row gets a fresh DTO. iIndex restarts at 0 for every row and advances
                    // after each read, so fields are taken strictly by column position, never by
                    // column name.
                    ReporteEstadisticoDto oDto;
                    int iIndex = 0;
                    oDto = new ReporteEstadisticoDto();
                    // These 51 reads consume ordinals 0 to 50 in the order written; for example,
                    // fFactorNinoPorSala is ordinal 43 and sNombreEsquema is ordinal 50. Adding,
                    // removing or reordering a column in the procedure shifts every later field,
                    // so the procedure and this list must change together.
                    oDto.sCveNumeroUnidad = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveEsquema = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveLocalidad = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveTipoMovimiento = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.siAnio = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.iMes = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.iDiasLaborados = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sCveDelegacion = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iAseguradosMadres = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAseguradosPadres = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iMadresDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPadresDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sCveNumeroSala = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iCapacidadInstalada = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPoblacionMesAnterior = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iNinosEntran = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iNinosSalen = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sMesAnterior = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.siAsegurados = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.siUsuariosAsegurados = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.siNinos = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.siTotalDRARONO = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.iSolicitudesAsegurados = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iSolicitudesDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iFaltasJustificadas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sMesSiguiente = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iPoblacionNinos = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPoblacionNinas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPoblacionFinmes = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAsistencias = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPromedioDiarioAsistencias = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAlinicioMes = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDuranteMes = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iTotalInscripciones = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iRetirosLimiteEdad = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iRetirosOtrasCausas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iTotalRetiros = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDiasPorSala = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iFaltasInjustificadas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iTotalFaltas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iNinosAseguradas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iNinosDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sResultadoValidacion = DBNullToNotNull.GetString(drReader, iIndex++);
                    // This is the only decimal column in this row; every other field is read as a
                    // string or an integer of the width its DTO field declares.
                    oDto.fFactorNinoPorSala = DBNullToNotNull.GetDecimal(drReader, iIndex++);
                    oDto.iTotalSolicitudesPendientes = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iSolicitudesTramite = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iBecadosSEP = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDispAutorizada = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDispSugerida = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDiasHabiles = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sNombreEsquema = DBNullToNotNull.GetString(drReader, iIndex++);

                    // Rows are added in the order the procedure returns them; nothing here sorts
                    // or removes duplicates.
                    lstLista.Add(oDto);
                }

                drReader.Close();

                return lstLista;
            }
            catch (SqlException e)
            {
                // Writes the call text and the server's message to the common log, then rethrows
                // so the caller still sees the failure. The tag reads GET_REPORTE_ESTADISTICO,
                // which is the text to search the log for when this method fails.
                CommonLogger.EscribeLog("ReporteDao - GET_REPORTE_ESTADISTICO : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        ///     Buscar
        /// </summary>
        public List<DatosReporteDto> SEARCH_RECOGE_DATOS_REPORTE(ReporteEstadisticoDto dto)
        {
            // Takes a ReporteEstadisticoDto but sends only its unit and delegation keys, and
            // returns one DatosReporteDto for each row the procedure produces.
            String sSQL = "";
            try
            {
                SqlCommand cmdSql = GetNewCommand(SP_SEARCH_RECOGE_DATOS_REPORTE);
                cmdSql.CommandType = CommandType.StoredProcedure;

                // Unit is added before delegation here, the reverse of the other methods, which is
                // harmless because parameters bind by name. No CommandTimeout is set in this
                // method, so whatever timeout GetNewCommand leaves on the command applies.
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

                // Log text only; for example, unit "U" and a null delegation give
                // usp_ReadRecogeDatos @p_cCveNumeroUnidad = U, @p_cCveDelegacion = null.
                sSQL = "usp_ReadRecogeDatos"
                    + " @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                    + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);

                SqlDataReader drReader = cmdSql.ExecuteReader();

                List<DatosReporteDto> lstLista = new List<DatosReporteDto>();
                while (drReader.Read())
                {
                    DatosReporteDto oDto;
                    int iIndex = 0;
                    oDto = new DatosReporteDto();
                    // Six columns, ordinals 0 to 5, are read as strings in exactly this order, so
                    // the procedure must return them in the same sequence.
                    oDto.sUnidad = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sDelegacion = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveTipoUnidad = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sDirectora = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sGuarderia = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveTipoDocumento = DBNullToNotNull.GetString(drReader, iIndex++);

                    lstLista.Add(oDto);
                }

                drReader.Close();

                return lstLista;
            }
            catch (SqlException e)
            {
                // The log tag here reads GET_RECOGE_DATOS_REPORTE, which differs from the method
                // name.
                CommonLogger.EscribeLog("ReporteDao - GET_RECOGE_DATOS_REPORTE : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        ///     Buscar
        /// </summary>
        public List<ReporteNutricionDto> SEARCH_REPORTE_NUTRICION()
        {
            // Takes no filter and binds no parameters, so the procedure alone decides which rows
            // come back.
            String sSQL = "";
            try
            {
                SqlCommand cmdSql = GetNewCommand(SP_SEARCH_REPORTE_NUTRICION);
                cmdSql.CommandType = CommandType.StoredProcedure;

                // No timeout limit, as in the other long reports.
                cmdSql.CommandTimeout = 0;

                // With no parameters, the log text is just the procedure name taken from the
                // constant.
                sSQL = SP_SEARCH_REPORTE_NUTRICION;

                SqlDataReader drReader = cmdSql.ExecuteReader();

                List<ReporteNutricionDto> lstLista = new List<ReporteNutricionDto>();
                while (drReader.Read())
                {
                    ReporteNutricionDto oDto;
                    int iIndex = 0;
                    oDto = new ReporteNutricionDto();
                    // Seven columns, ordinals 0 to 6. Here the room key is read as an int, whereas
                    // the other reports in this class read sCveNumeroSala as a string. The five
                    // meal columns after the description are integer counts at ordinals 2 to 6.
                    oDto.iCveNumeroSala = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.sDescripcion = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iDesayuno = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iComida1 = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iComida2 = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iColacion = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iMerienda = DBNullToNotNull.GetInt(drReader, iIndex++);

                    lstLista.Add(oDto);
                }

                drReader.Close();

                return lstLista;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_NUTRICION : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        ///     Buscar
        /// </summary>
        public List<ReporteIndicadoresDto> SEARCH_REPORTE_INDICADORES(ReporteIndicadoresDto dto)
        {
            // Sends three filters (delegation, unit and consulted month) and returns one
            // ReporteIndicadoresDto for each row the procedure returns.
            String sSQL = "";
            try
            {
                SqlCommand cmdSql = GetNewCommand(SP_SEARCH_REPORTE_INDICADORES);
                cmdSql.CommandType = CommandType.StoredProcedure;

                // The timeout is set before the parameters here, unlike the statistics report. The
                // order makes no difference because both are set before ExecuteReader.
                cmdSql.CommandTimeout = 0;

                cmdSql.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmdSql.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));

                // The log text names usp_ReadIndicadoresBasicos2 as a literal, which must stay in
                // step with SP_SEARCH_REPORTE_INDICADORES.
                sSQL = "usp_ReadIndicadoresBasicos2"
                    + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                    + ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta);

                SqlDataReader drReader = cmdSql.ExecuteReader();

                List<ReporteIndicadoresDto> lstLista = new List<ReporteIndicadoresDto>();
                while (drReader.Read())
                {
                    ReporteIndicadoresDto oDto;
                    int iIndex = 0;
                    oDto = new ReporteIndicadoresDto();
                    // There are 19 columns, ordinals 0 to 18: three string keys and descriptions
                    // first, then integer counts. For example, iAsistenciasReales is ordinal 7.
                    // The last four reads, ordinals 15 to 18, are the accumulated counterparts of
                    // the programmed and real day and attendance figures.
                    oDto.sCveNumeroSala = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveTipoSala = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sDescripcionSala = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iCapacidadInstalada = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPoblacionNinos = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPoblacionNinas = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAsistenciAsProg = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAsistenciasReales = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDiasLaboradosReales = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDiasLaboradosProg = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iSolPendientesAseg = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iSolPendientesDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iMadresDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iPadresDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iHijosDRARONO = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDiasLaboradosProgAcum = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iDiasLaboradosRealesAcum = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAsistenciasProgAcum = DBNullToNotNull.GetInt(drReader, iIndex++);
                    oDto.iAsistenciasRealesAcum = DBNullToNotNull.GetInt(drReader, iIndex++);

                    lstLista.Add(oDto);
                }

                drReader.Close();

                return lstLista;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_INDICADORES : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        ///     Buscar
        /// </summary>
        public List<ReporteAsistenciaDto> SEARCH_REPORTE_ASISTENCIA(ReporteAsistenciaDto dto)
        {
            // Sends the same filters as the indicators report plus sCveNumeroSala and sCveTurno,
            // and returns one ReporteAsistenciaDto for each row.
            String sSQL = "";
            try
            {
                SqlCommand cmdSql = GetNewCommand(SP_SEARCH_REPORTE_ASISTENCIA);
                cmdSql.CommandType = CommandType.StoredProcedure;

                cmdSql.CommandTimeout = 0;

                // Five VarChar filters are bound by name. Any of them may be null, and the log
                // text then shows the word null for it.
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmdSql.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));

                // Log text only; it lists all five filters in the order they were added.
                sSQL = "usp_ReadListaAsistencia"
                    + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                    + ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta)
                    + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala)
                    + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno);

                SqlDataReader drReader = cmdSql.ExecuteReader();

                List<ReporteAsistenciaDto> lstLista = new List<ReporteAsistenciaDto>();
                while (drReader.Read())
                {
                    ReporteAsistenciaDto oDto;
                    int iIndex = 0;
                    oDto = new ReporteAsistenciaDto();
                    // There are 10 columns, ordinals 0 to 9. The four date columns at ordinals 2,
                    // 3, 5 and 7 go through GetDateTime.
                    oDto.sTipoAsistencia = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCURPNino = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.dNacimiento = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    oDto.dInscripcion = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    oDto.sNombre = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.dDia = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    oDto.sSalaSiguiente = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.dBaja = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    // bEsManual is filled by GetSmallInt, so it carries the numeric value from the
                    // column rather than a converted true/false.
                    oDto.bEsManual = DBNullToNotNull.GetSmallInt(drReader, iIndex++);
                    oDto.fFactorNino = DBNullToNotNull.GetDecimal(drReader, iIndex++);
                    

                    lstLista.Add(oDto);
                }

                drReader.Close();

                return lstLista;
            }
            catch (SqlException e)
            {
                // Logs under SEARCH_REPORTE_ASISTENCIA with the five-filter call text, then
                // rethrows.
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_ASISTENCIA : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        /// <summary>
        ///     Buscar
        /// </summary>
        public List<ListaAsistenciaDto> SEARCH_REPORTE_ASISTENCIA_ENVEST(EnvioDocumentoDto dto)
        {
            // Sends the same five filters as SEARCH_REPORTE_ASISTENCIA, but takes them from an
            // EnvioDocumentoDto and calls a different procedure. It maps a wider row into
            // ListaAsistenciaDto.
            String sSQL = "";
            try
            {
                SqlCommand cmdSql = GetNewCommand(SP_SEARCH_REPORTE_ASISTENCIA_ENVEST);
                cmdSql.CommandType = CommandType.StoredProcedure;

                cmdSql.CommandTimeout = 0;

                cmdSql.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmdSql.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmdSql.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));

                // Log text only. It names usp_ReadReporteAsistencia, which is easy to confuse with
                // usp_ReadListaAsistencia used by the previous method.
                sSQL = "usp_ReadReporteAsistencia"
                    + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                    + ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta)
                    + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala)
                    + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno);

                SqlDataReader drReader = cmdSql.ExecuteReader();

                List<ListaAsistenciaDto> lstLista = new List<ListaAsistenciaDto>();
                while (drReader.Read())
                {
                    ListaAsistenciaDto oDto;
                    int iIndex = 0;
                    oDto = new ListaAsistenciaDto();
                    // The row has 23 columns, ordinals 0 to 22. Ordinal 12 is read by no field, as
                    // noted below.
                    oDto.sCveNumeroUnidad = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveDelegacion = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveEsquema = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveLocalidad = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveNumeroSala = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCveTurno = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sTipoAsistencia = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sCURPNino = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.dFechaInscripcion = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    oDto.dFechaAsistencia = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    // Turns the numeric column into a flag: 0 gives false, and any other value,
                    // such as 1 or -1, gives true.
                    oDto.bEsAseguradoDRARONO = Convert.ToBoolean(DBNullToNotNull.GetInt16(drReader, iIndex++));
                    oDto.sSalaAnterior = DBNullToNotNull.GetString(drReader, iIndex++);
                    iIndex++; // SalaSiguiente: the next room is not kept in ListaAsistenciaDto
                    // Because ordinal 12 was stepped over above, dBaja reads ordinal 13 and the
                    // remaining fields follow at 14 to 22. Dropping that step would shift every
                    // one of them by one column.
                    oDto.dBaja = DBNullToNotNull.GetDateTime(drReader, iIndex++);
                    oDto.sHoraEntrada = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.sHoraSalida = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.fFactorNino = DBNullToNotNull.GetDecimal(drReader, iIndex++);
                    // Entry and exit each have a person-type number, a manual marker and an
                    // authorized-person key, read as Int16, Int16 and string. Entry uses ordinals
                    // 17 to 19 and exit uses 20 to 22.
                    oDto.iCveTipoPersonaEntrada = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.iEsManualEntrada = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.cCvePersonaAutorizadaEntrada = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iCveTipoPersonaSalida = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.iEsManualSalida = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.cCvePersonaAutorizadaSalida = DBNullToNotNull.GetString(drReader, iIndex++);


                    lstLista.Add(oDto);
                }

                drReader.Close();

                return lstLista;
            }
            catch (SqlException e)
            {
                // Logs under SEARCH_REPORTE_ASISTENCIA_ENVEST with the call text, then rethrows.
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_ASISTENCIA_ENVEST : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        #endregion
    }//Fin Clase ReporteDao
}//Fin Namespace BELDETOR.Dao.WebServices
