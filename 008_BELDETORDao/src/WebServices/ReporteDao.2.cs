/*
 * Reads report data from SQL Server stored procedures and maps each result row into lists of DTOs.
 * Each public method follows one pattern: it gets a command from the AbstractDao base by procedure
 * name and binds any VarChar inputs from the incoming DTO. It then executes a reader, copies
 * columns into a new DTO per row, closes the reader and returns the list. Most columns are read by
 * ordinal position through DBNullToNotNull, so each method's read order must mirror the select
 * list of its procedure. A readable call string is assembled next to the parameters so that a
 * SqlException can be logged through CommonLogger before it is rethrown.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto.ControlPoblacion;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using System.Data;
using BELDETOR.Framework.Util;
using System.Web;
using BELDETOR.Framework.Logger;
using System.Net.NetworkInformation;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao.WebServices {
    /// <summary>
    /// Holds no fields of its own; each call needs only its DTO argument and what AbstractDao
    /// provides. On success every method closes its reader before returning, so a caller can run
    /// several reports one after another.
    /// </summary>
    public class ReporteDao : AbstractDao {

        #region Constantes Procedimientos Almacenados
        /// <summary>
        /// Procedure names handed to GetNewCommand. Each method also writes its procedure name as a
        /// separate literal in its log string, apart from SEARCH_REPORTE_NUTRICION, which logs the
        /// constant. Renaming a procedure therefore means updating both places.
        /// </summary>
        private const string SP_SEARCH_REPORTE_ESTADISTICO = "usp_ReadReporteEstadistico";
        private const string SP_SEARCH_RECOGE_DATOS_REPORTE = "usp_ReadRecogeDatos";
        private const string SP_SEARCH_REPORTE_NUTRICION = "usp_ReadNutricion";
        private const string SP_SEARCH_REPORTE_INDICADORES = "usp_ReadIndicadoresBasicos2";
        private const string SP_SEARCH_REPORTE_ASISTENCIA = "usp_ReadListaAsistencia";
        private const string SP_SEARCH_REPORTE_ASISTENCIA_ENVEST = "usp_ReadReporteAsistencia";
        #endregion

        /// <summary>
        /// The connection and transaction go straight to AbstractDao. Nothing in this class opens,
        /// commits, rolls back or disposes them, so their lifetime belongs to the caller.
        /// </summary>
        public ReporteDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) {
        }

        /// <summary>
        /// Returns one flat list built from three consecutive result sets of
        /// usp_ReadReporteEstadistico. Rows are tagged 1, 2 and 3 in iClasificacionReporte and
        /// appear in result-set order: all rows of the first set, then the second, then the third.
        /// A null dto throws NullReferenceException while the parameters are bound, before the
        /// procedure runs and outside the logging catch.
        /// </summary>
        public List<ReporteEstadisticoDto> SEARCH_REPORTE_ESTADISTICO(ReporteEstadisticoDto dto) {
            string strQuery = "";
            // Declared outside the try so the catch block can close it. It stays null when
            // ExecuteReader itself throws.
            SqlDataReader dataReader = null;
            // GetNewCommand and the parameter setup run outside the try, so an exception from them
            // is neither logged nor closed over by the catch below.
            SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_REPORTE_ESTADISTICO);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            // With CommandType.StoredProcedure, SqlClient passes parameters by name. The order in
            // which they are added therefore does not have to follow the order in which the
            // procedure declares them.
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cTipoMovimiento", SqlDbType.VarChar, dto.sCveTipoMovimiento));
            // A timeout of 0 tells ADO.NET to wait without limit. A slow report is never cut off,
            // and the call blocks until the server answers or the connection fails.
            sqlCommand.CommandTimeout = 0;
            // This text is only written to the error log and is never executed. It mirrors the
            // bound values and writes the word null for missing ones. For example, delegation
            // "05", unit null, consulta "X" and movement "A" give "usp_ReadReporteEstadistico
            // @p_cCveDelegacion = 05, @p_cCveNumeroUnidad = null, @p_cMesConsulta = X,
            // @p_cTipoMovimiento = A".
            strQuery = "usp_ReadReporteEstadistico " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                                                        ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                                                        ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta) +
                                                        ", @p_cTipoMovimiento = " + (dto.sCveTipoMovimiento == null ? "null" : dto.sCveTipoMovimiento);
            // Only SqlException is caught; any other exception type passes to the caller without a
            // log entry.
            try {
                // Runs the procedure. A SqlException raised here, or later by Read or NextResult,
                // reaches the catch.
                dataReader = sqlCommand.ExecuteReader();
                List<ReporteEstadisticoDto> salida = new List<ReporteEstadisticoDto>();
                ReporteEstadisticoDto registro;
                // First result set; an empty set leaves this group empty without affecting the two
                // that follow.
                while (dataReader.Read()) {
                    // index walks the columns 0, 1, 2 and so on in the order of the assignments
                    // below. Column position in the procedure's output, not the column name,
                    // decides which field gets which value. Inserting a column in the procedure
                    // shifts every later field.
                    int index = 0;
                    registro = new ReporteEstadisticoDto();
                    // Set here rather than read from the data; it tells consumers of the flat list
                    // which result set the row came from.
                    registro.iClasificacionReporte = 1;
                    // Each DBNullToNotNull call takes the current ordinal, and the post-increment
                    // moves index to the next column. The getter (GetString, GetInt16, GetInt,
                    // GetDecimal) is chosen per column and has to stay in step with the type the
                    // procedure returns.
                    registro.sCveNumeroUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sNombreEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveLocalidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sDescripcionSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTipoMovimiento = DBNullToNotNull.GetString(dataReader, index++);
                    registro.siAnio = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iMes = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iDiasLaborados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sCveDelegacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iMadresAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iCapacidadInstalada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionMesAnterior = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosEntran = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosSalen = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sMesAnterior = DBNullToNotNull.GetString(dataReader, index++);
                    registro.siAsegurados = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siUsuariosAsegurados = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siNinos = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siTotalDRARONO = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iSolicitudesPendientesAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesPendientesDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesPendientesBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iFaltasJustificadas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sMesSiguiente = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iPoblacionNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionNinas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionFinmes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistencias = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPromedioDiarioAsistencias = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAlinicioMes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDuranteMes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalInscripciones = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iRetirosLimiteEdad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iRetirosOtrasCausas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalRetiros = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasPorSala = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iFaltasInjustificadas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalFaltas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosAseguradas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosBecarios = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sResultadoValidacion = DBNullToNotNull.GetString(dataReader, index++);
                    // This is the only column in this layout read with GetDecimal; every other
                    // column uses a string or integer getter.
                    registro.fFactorNinoPorSala = DBNullToNotNull.GetDecimal(dataReader, index++);
                    registro.iTotalSolicitudesPendientes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesTramite = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iBecadosSEP = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDispAutorizada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDispSugerida = DBNullToNotNull.GetInt(dataReader, index++);
                    // This is the last of sixty columns, ordinals 0 to 59. Any further columns in
                    // the result set are ignored because nothing reads past ordinal 59.
                    registro.iDiasHabiles = DBNullToNotNull.GetInt(dataReader, index++);
                    salida.Add(registro);
                }
                // retorna los totales 
                dataReader.NextResult();
                // Second result set, which the preceding comment calls the totals. This loop
                // repeats the identical sixty-column mapping, so the procedure has to return this
                // set with the same columns in the same order as the first.
                while (dataReader.Read()) {
                    int index = 0;
                    registro = new ReporteEstadisticoDto();
                    // Because all three groups share one list, this tag is the only thing that
                    // separates totals rows from first-set rows.
                    registro.iClasificacionReporte = 2;
                    registro.sCveNumeroUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sNombreEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveLocalidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sDescripcionSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTipoMovimiento = DBNullToNotNull.GetString(dataReader, index++);
                    registro.siAnio = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iMes = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iDiasLaborados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sCveDelegacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iMadresAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iCapacidadInstalada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionMesAnterior = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosEntran = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosSalen = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sMesAnterior = DBNullToNotNull.GetString(dataReader, index++);
                    registro.siAsegurados = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siUsuariosAsegurados = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siNinos = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siTotalDRARONO = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iSolicitudesPendientesAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesPendientesDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesPendientesBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iFaltasJustificadas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sMesSiguiente = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iPoblacionNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionNinas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionFinmes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistencias = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPromedioDiarioAsistencias = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAlinicioMes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDuranteMes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalInscripciones = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iRetirosLimiteEdad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iRetirosOtrasCausas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalRetiros = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasPorSala = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iFaltasInjustificadas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalFaltas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosAseguradas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosBecarios = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sResultadoValidacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.fFactorNinoPorSala = DBNullToNotNull.GetDecimal(dataReader, index++);
                    registro.iTotalSolicitudesPendientes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesTramite = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iBecadosSEP = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDispAutorizada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDispSugerida = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasHabiles = DBNullToNotNull.GetInt(dataReader, index++);
                    salida.Add(registro);
                }
                // retorna los totales de los totales 
                dataReader.NextResult();
                // Third result set, again read with the same sixty-column layout. A change to the
                // procedure's columns has to be made in all three loops at once, or the groups
                // will map differently.
                while (dataReader.Read()) {
                    int index = 0;
                    registro = new ReporteEstadisticoDto();
                    // Rows tagged 3 always come last in the returned list, after every row tagged
                    // 1 and 2.
                    registro.iClasificacionReporte = 3;
                    registro.sCveNumeroUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sNombreEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveLocalidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sDescripcionSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTipoMovimiento = DBNullToNotNull.GetString(dataReader, index++);
                    registro.siAnio = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iMes = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iDiasLaborados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sCveDelegacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iMadresAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iCapacidadInstalada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionMesAnterior = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosEntran = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosSalen = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sMesAnterior = DBNullToNotNull.GetString(dataReader, index++);
                    registro.siAsegurados = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siUsuariosAsegurados = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siNinos = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.siTotalDRARONO = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iSolicitudesPendientesAsegurados = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesPendientesDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesPendientesBecariosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iFaltasJustificadas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sMesSiguiente = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iPoblacionNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionNinas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionFinmes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistencias = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPromedioDiarioAsistencias = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAlinicioMes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDuranteMes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalInscripciones = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iRetirosLimiteEdad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iRetirosOtrasCausas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalRetiros = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasPorSala = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iFaltasInjustificadas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalFaltas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosAseguradas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosBecarios = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iNinosContinuidad = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iTotalNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sResultadoValidacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.fFactorNinoPorSala = DBNullToNotNull.GetDecimal(dataReader, index++);
                    registro.iTotalSolicitudesPendientes = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolicitudesTramite = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iBecadosSEP = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDispAutorizada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDispSugerida = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasHabiles = DBNullToNotNull.GetInt(dataReader, index++);
                    salida.Add(registro);
                }
                // SqlClient allows only one open reader per connection unless multiple active
                // result sets are enabled. Closing the reader here lets the connection run its
                // next command.
                dataReader.Close();
                // If all three result sets are empty, the method returns an empty list, not null.
                return salida;
            } catch (SqlException ex) {
                // dataReader is still null when ExecuteReader failed. The check avoids a
                // NullReferenceException that would replace the SqlException being handled.
                if (dataReader != null) dataReader.Close();
                // strQuery is always filled by this point because it is built before the try. The
                // log tag reads GET_REPORTE_ESTADISTICO, which is the text to search for in the
                // logs.
                CommonLogger.EscribeLog("ReporteDao - GET_REPORTE_ESTADISTICO : " + strQuery + " | Error: " + ex.Message);
                // Rethrows after logging, so the caller receives the same exception object and
                // decides how to handle the failure.
                throw ex;
            }
        }

        /// <summary>
        /// Returns the rows of usp_ReadRecogeDatos for one unit and delegation, with six string
        /// columns per row. CommandTimeout is not changed here, so the command keeps whatever
        /// timeout GetNewCommand gave it.
        /// </summary>
        public List<DatosReporteDto> SEARCH_RECOGE_DATOS_REPORTE(ReporteEstadisticoDto dto) {
            string strQuery = "";
            try {
                // The command is created inside the try here. Any SqlException raised before
                // strQuery is assigned is logged with an empty call text.
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_RECOGE_DATOS_REPORTE);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                // Unit is bound before delegation here, the reverse of the other methods. Binding
                // is by name, so the procedure sees no difference.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                // For example, unit "U1" with delegation null logs "usp_ReadRecogeDatos
                // @p_cCveNumeroUnidad = U1, @p_cCveDelegacion = null".
                strQuery = "usp_ReadRecogeDatos @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                                             ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<DatosReporteDto> salida = new List<DatosReporteDto>();
                // One DatosReporteDto is built per row; an empty result gives an empty list.
                while (dataReader.Read()) {
                    DatosReporteDto registro;
                    int index = 0;
                    registro = new DatosReporteDto();
                    // Six columns are read by ordinal, 0 to 5, in the procedure's select order;
                    // anything after ordinal 5 is ignored.
                    registro.sUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sDelegacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTipoUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sDirectora = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sGuarderia = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTipoDocumento = DBNullToNotNull.GetString(dataReader, index++);
                    salida.Add(registro);
                }
                // Closed before returning so the connection is free for the next command.
                dataReader.Close();
                return salida;
            } catch (SqlException ex) {
                // The log tag reads GET_RECOGE_DATOS_REPORTE.
                CommonLogger.EscribeLog("ReporteDao - GET_RECOGE_DATOS_REPORTE : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Takes no input: usp_ReadNutricion is called without parameters, and each row becomes a
        /// ReporteNutricionDto built from seven columns.
        /// </summary>
        public List<ReporteNutricionDto> SEARCH_REPORTE_NUTRICION() {
            string strQuery = "";
            try {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_REPORTE_NUTRICION);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                // No time limit, the same setting as in SEARCH_REPORTE_ESTADISTICO.
                sqlCommand.CommandTimeout = 0;
                // With no parameters to show, the logged call text is just the procedure name,
                // taken from the constant.
                strQuery = SP_SEARCH_REPORTE_NUTRICION;
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<ReporteNutricionDto> salida = new List<ReporteNutricionDto>();
                while (dataReader.Read()) {
                    ReporteNutricionDto registro;
                    int index = 0;
                    registro = new ReporteNutricionDto();
                    // iCveNumeroSala at ordinal 0 is read with GetInt, while the sCveNumeroSala
                    // columns of the other procedures use GetString. The getter follows this
                    // procedure's column type.
                    registro.iCveNumeroSala = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.sDescripcion = DBNullToNotNull.GetString(dataReader, index++);
                    // Ordinals 2 to 6 are integer columns read with GetInt, one per field in the
                    // order shown.
                    registro.iDesayuno = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iComida1 = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iComida2 = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iColacion = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMerienda = DBNullToNotNull.GetInt(dataReader, index++);
                    salida.Add(registro);
                }
                // Closed before returning so the connection is free for the next command.
                dataReader.Close();
                return salida;
            } catch (SqlException ex) {
                // Logs the procedure name with the message, then rethrows.
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_NUTRICION : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns one ReporteIndicadoresDto per row of usp_ReadIndicadoresBasicos2, filtered by
        /// the delegation, unit and sMesConsulta taken from the dto. Nineteen columns are read by
        /// ordinal: three strings followed by sixteen integers.
        /// </summary>
        public List<ReporteIndicadoresDto> SEARCH_REPORTE_INDICADORES(ReporteIndicadoresDto dto) {
            string strQuery = "";
            try {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_REPORTE_INDICADORES);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                // No time limit on this report either; the call waits for the procedure however
                // long it runs.
                sqlCommand.CommandTimeout = 0;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                // For example, delegation "05", unit null and consulta "X" log
                // "usp_ReadIndicadoresBasicos2 @p_cCveDelegacion = 05, @p_cCveNumeroUnidad = null,
                // @p_cMesConsulta = X".
                strQuery = "usp_ReadIndicadoresBasicos2 @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                                                 ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                                                 ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta);
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<ReporteIndicadoresDto> salida = new List<ReporteIndicadoresDto>();
                while (dataReader.Read()) {
                    ReporteIndicadoresDto registro;
                    int index = 0;
                    registro = new ReporteIndicadoresDto();
                    // Ordinals 0 to 2 are strings; from ordinal 3 onward every column is read with
                    // GetInt.
                    registro.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTipoSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sDescripcionSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iCapacidadInstalada = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionNinos = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPoblacionNinas = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistenciAsProg = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistenciasReales = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasLaboradosReales = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasLaboradosProg = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolPendientesAseg = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iSolPendientesDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iMadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iPadresDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iHijosDRARONO = DBNullToNotNull.GetInt(dataReader, index++);
                    // Ordinals 15 to 18 fill the four Acum fields and are the last columns read. A
                    // column added after them in the procedure is ignored, but one added before
                    // them shifts all four.
                    registro.iDiasLaboradosProgAcum = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iDiasLaboradosRealesAcum = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistenciasProgAcum = DBNullToNotNull.GetInt(dataReader, index++);
                    registro.iAsistenciasRealesAcum = DBNullToNotNull.GetInt(dataReader, index++);
                    salida.Add(registro);
                }
                // Closed before returning so the connection is free for the next command.
                dataReader.Close();
                return salida;
            } catch (SqlException ex) {
                // Logs the call text built above, then rethrows.
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_INDICADORES : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns one ReporteAsistenciaDto per row of usp_ReadListaAsistencia, filtered by five
        /// values from the dto. Reading mixes two styles: ten columns are read by ordinal, then six
        /// by column name with explicit DBNull defaults.
        /// </summary>
        public List<ReporteAsistenciaDto> SEARCH_REPORTE_ASISTENCIA(ReporteAsistenciaDto dto) {
            string strQuery = "";
            try {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_REPORTE_ASISTENCIA);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.CommandTimeout = 0;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                // Besides the three filters used by SEARCH_REPORTE_INDICADORES, this report also
                // binds sCveNumeroSala and sCveTurno, all as VarChar.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));  
                // For example, delegation "05", unit "U1", consulta "X", sala null and turno "M"
                // log "usp_ReadListaAsistencia @p_cCveDelegacion = 05, @p_cCveNumeroUnidad = U1,
                // @p_cMesConsulta = X, @p_cCveNumeroSala = null, @p_cCveTurno = M".
                strQuery = "usp_ReadListaAsistencia @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                                    ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta) +
                                    ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                                    ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno);
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<ReporteAsistenciaDto> salida = new List<ReporteAsistenciaDto>();
                while (dataReader.Read()) {
                    ReporteAsistenciaDto registro;
                    int index = 0;
                    registro = new ReporteAsistenciaDto();
                    // Ordinals 0 to 9 must remain the first ten columns of the procedure's output,
                    // in exactly this order.
                    registro.sTipoAsistencia = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCURPNino = DBNullToNotNull.GetString(dataReader, index++);
                    // Ordinals 2, 3, 5 and 7 go through GetDateTime, and what a NULL date becomes
                    // is up to that helper. This differs from the two dates read by name below,
                    // which become null explicitly.
                    registro.dNacimiento = DBNullToNotNull.GetDateTime(dataReader, index++);
                    registro.dInscripcion = DBNullToNotNull.GetDateTime(dataReader, index++);
                    registro.sNombre = DBNullToNotNull.GetString(dataReader, index++);
                    registro.dDia = DBNullToNotNull.GetDateTime(dataReader, index++);
                    registro.sSalaSiguiente = DBNullToNotNull.GetString(dataReader, index++);
                    registro.dBaja = DBNullToNotNull.GetDateTime(dataReader, index++);
                    // Uses GetSmallInt, a different helper from the GetInt16 used for the manual
                    // flags in SEARCH_REPORTE_ASISTENCIA_ENVEST.
                    registro.bEsManual = DBNullToNotNull.GetSmallInt(dataReader, index++);
                    // fFactorNino at ordinal 9 is the last column read by position in this method.
                    registro.fFactorNino = DBNullToNotNull.GetDecimal(dataReader, index++);
                    // From here on, columns are looked up by name, so they may sit anywhere in the
                    // result set but must keep these exact names. A missing name throws
                    // IndexOutOfRangeException, which is not a SqlException and is not logged.
                    // DBNull becomes 0; otherwise Convert.ToInt16 converts the value, and anything
                    // outside -32768 to 32767 throws OverflowException.
                    registro.iTipoTutorInicio = System.DBNull.Value.Equals(dataReader["TipoTutorInicio"]) ? Convert.ToInt16(0) : Convert.ToInt16(dataReader["TipoTutorInicio"]);
                    registro.iTipoTutorFinal = System.DBNull.Value.Equals(dataReader["TipoTutorFinal"]) ? Convert.ToInt16(0) : Convert.ToInt16(dataReader["TipoTutorFinal"]);
                    // DBNull becomes a null DateTime?, so callers can tell a missing date from a
                    // real one. The cast on the null branch is needed so both branches of the
                    // conditional share the type DateTime?.
                    registro.dFechaCambioTipoTutor = System.DBNull.Value.Equals(dataReader["FechaCambioTipoTutor"]) ? (DateTime?)null : Convert.ToDateTime(dataReader["FechaCambioTipoTutor"]);
                    // DBNull becomes false. A bit column converts directly, and a numeric value
                    // maps nonzero to true; for example, 1 gives true and 0 gives false.
                    registro.bContinuidadInicio = System.DBNull.Value.Equals(dataReader["ContinuidadInicio"]) ? false : Convert.ToBoolean(dataReader["ContinuidadInicio"]);
                    registro.bContinuidadFinal = System.DBNull.Value.Equals(dataReader["ContinuidadFinal"]) ? false : Convert.ToBoolean(dataReader["ContinuidadFinal"]);                    
                    // Follows the same null rule as dFechaCambioTipoTutor above.
                    registro.dFechaContinuidad = System.DBNull.Value.Equals(dataReader["FechaContinuidad"]) ? (DateTime?)null : Convert.ToDateTime(dataReader["FechaContinuidad"]);
                    salida.Add(registro);
                }
                // Closed before returning so the connection is free for the next command.
                dataReader.Close();
                return salida;
            } catch (SqlException ex) {
                // Logs the five-parameter call text, then rethrows.
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_ASISTENCIA : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns one ListaAsistenciaDto per row of usp_ReadReporteAsistencia. It takes the same
        /// five filters as SEARCH_REPORTE_ASISTENCIA but reads them from an EnvioDocumentoDto.
        /// Twenty-three columns are consumed by ordinal, 0 to 22 with one skipped, and six more are
        /// read by name.
        /// </summary>
        public List<ListaAsistenciaDto> SEARCH_REPORTE_ASISTENCIA_ENVEST(EnvioDocumentoDto dto) {
            string strQuery = "";
            try {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_REPORTE_ASISTENCIA_ENVEST);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.CommandTimeout = 0;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                // The logged name is usp_ReadReporteAsistencia, not usp_ReadListaAsistencia, which
                // keeps the two attendance reports apart in the logs.
                strQuery = "usp_ReadReporteAsistencia @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                                    ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta) +
                                    ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                                    ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno);
                SqlDataReader dataReader = sqlCommand.ExecuteReader();
                List<ListaAsistenciaDto> salida = new List<ListaAsistenciaDto>();
                while (dataReader.Read()) {
                    ListaAsistenciaDto registro;
                    int index = 0;
                    registro = new ListaAsistenciaDto();
                    // Ordinals 0 to 5 are string columns filling the six Cve fields in the order
                    // written.
                    registro.sCveNumeroUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveDelegacion = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveLocalidad = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCveTurno = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sTipoAsistencia = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sCURPNino = DBNullToNotNull.GetString(dataReader, index++);
                    // Ordinals 8 and 9 are the two dates read through GetDateTime in this first
                    // block.
                    registro.dFechaInscripcion = DBNullToNotNull.GetDateTime(dataReader, index++);
                    registro.dFechaAsistencia = DBNullToNotNull.GetDateTime(dataReader, index++);                          
                    // Ordinal 10 is read as a 16-bit integer and turned into a bool by
                    // Convert.ToBoolean: 0 gives false, and any other value, such as 1 or -1,
                    // gives true.
                    registro.bEsAseguradoDRARONO = Convert.ToBoolean(DBNullToNotNull.GetInt16(dataReader, index++));
                    // Ordinal 11 fills sSalaAnterior. Ordinal 12 is consumed by the skip below, so
                    // the procedure must keep a column in that slot for dBaja to land on ordinal
                    // 13.
                    registro.sSalaAnterior = DBNullToNotNull.GetString(dataReader, index++);
                    index++; // SalaSiguiente: the next room is not kept in ListaAsistenciaDto
                    // dBaja is read from ordinal 13; without the index++ above it would read
                    // ordinal 12 and every later field would shift by one.
                    registro.dBaja = DBNullToNotNull.GetDateTime(dataReader, index++);
                    // Entry and exit times at ordinals 14 and 15 are stored as strings, with no
                    // parsing.
                    registro.sHoraEntrada = DBNullToNotNull.GetString(dataReader, index++);
                    registro.sHoraSalida = DBNullToNotNull.GetString(dataReader, index++);
                    registro.fFactorNino = DBNullToNotNull.GetDecimal(dataReader, index++);
                    // Ordinals 17 to 22 form two parallel groups, entrada then salida, each read
                    // as GetInt16, GetInt16 and GetString. A change to one group usually needs the
                    // matching change in the other.
                    registro.iCveTipoPersonaEntrada = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iEsManualEntrada = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.cCvePersonaAutorizadaEntrada = DBNullToNotNull.GetString(dataReader, index++);
                    registro.iCveTipoPersonaSalida = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.iEsManualSalida = DBNullToNotNull.GetInt16(dataReader, index++);
                    registro.cCvePersonaAutorizadaSalida = DBNullToNotNull.GetString(dataReader, index++);
                    // This by-name block matches the one in SEARCH_REPORTE_ASISTENCIA, with the
                    // same defaults: 0 for the tutor types, false for the continuity flags and
                    // null for both dates. A change to these column names has to be made in both
                    // methods.
                    registro.iTipoTutorInicio = System.DBNull.Value.Equals(dataReader["TipoTutorInicio"]) ? Convert.ToInt16(0) : Convert.ToInt16(dataReader["TipoTutorInicio"]);
                    registro.iTipoTutorFinal = System.DBNull.Value.Equals(dataReader["TipoTutorFinal"]) ? Convert.ToInt16(0) : Convert.ToInt16(dataReader["TipoTutorFinal"]);
                    registro.dFechaCambioTipoTutor = System.DBNull.Value.Equals(dataReader["FechaCambioTipoTutor"]) ? (DateTime?)null : Convert.ToDateTime(dataReader["FechaCambioTipoTutor"]);
                    registro.bContinuidadInicio = System.DBNull.Value.Equals(dataReader["ContinuidadInicio"]) ? false : Convert.ToBoolean(dataReader["ContinuidadInicio"]);
                    registro.bContinuidadFinal = System.DBNull.Value.Equals(dataReader["ContinuidadFinal"]) ? false : Convert.ToBoolean(dataReader["ContinuidadFinal"]);                    
                    registro.dFechaContinuidad = System.DBNull.Value.Equals(dataReader["FechaContinuidad"]) ? (DateTime?)null : Convert.ToDateTime(dataReader["FechaContinuidad"]);          
                    salida.Add(registro);
                }
                // Closed before returning so the connection is free for the next command.
                dataReader.Close();
                return salida;
            } catch (SqlException ex) {
                // Logs the call text under the SEARCH_REPORTE_ASISTENCIA_ENVEST tag, then
                // rethrows.
                CommonLogger.EscribeLog("ReporteDao - SEARCH_REPORTE_ASISTENCIA_ENVEST : " + strQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

    }

}
