/*
 * Runs the stored procedures behind the ration summary ("concentrado de raciones") and maps their
 * results into DTOs, using the connection and transaction given to the constructor and kept by the
 * AbstractDao base. Every method follows one pattern: get a command for one procedure name, mark
 * it as a stored procedure, add input parameters, build a readable text of the call used only for
 * logging, execute, map the rows and close the reader. The methods keep no state of their own
 * beyond that inherited connection and transaction, so they can be called in any order. Each
 * reader must be closed before the next command runs on the same connection, since SqlClient
 * allows one open reader per connection unless multiple active result sets are enabled. A
 * SqlException is logged with the call text and rethrown as a plain System.Exception, while other
 * exceptions, such as a failed conversion of a column value, pass through unlogged.
 */
namespace BELDETOR.Dao.Placa {
    using BELDETOR.Framework.Logger;
    using BELDETOR.Framework.Util;
    using BELDETOR.Dto;
    using BELDETOR.Dto.Placa;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;

    /// <summary>
    /// Clase encargada de realizar las operaciones de base de datos para los registrar el ConcentradoRaciones
    /// </summary>
    public class ConcentradoRacionesDao : AbstractDao {
        #region Constantes

        /// <summary>
        /// Constante de la tarea que realiza el conteo para el concentrado de raciones
        /// </summary>
        private const string SP_SEARCH_CONTEOS_CONCENTRADO = "usp_Pca_ReadConteosConcentradoRaciones";

        /// <summary>
        ///Constante para guardar la información en la base de datos para el generado del reporte de concentrado de raciones
        /// </summary>
        private const string SP_INSERT_CONCENTRADO_RACIONES = "usp_Pca_GenerarConcentradoRaciones";

        /// <summary>
        ///Constante para consultar la información de los concentrados de racioones 
        /// </summary>
        private const string SP_SEARCH_CONCENTRADOS_RACIONES = "usp_Pca_ReadConcentradosRaciones";

        /// <summary>
        ///Constante para consultar las asistencias que hay en un ciclo
        /// </summary>
        private const string SP_SEARCH_ASISTENCIAS = "usp_Pca_ReadAsistencia";

        /// <summary>
        ///Constante para consultar la informacion de la base de datos relacionada a los datos de PlaCA 
        /// </summary>
        private const string SP_READ_INFORMATION_BASE_PLACA = "usp_Pca_ReadInformationBasePlaCA";

        /// <summary>
        ///Constante para consultar las asistencias del planeamiento manual para el generado de los concentrados de raciones 
        /// </summary>
        private const string SP_READ_ASISTENCIAS_PLANEACION_MANUAL = "usp_Pca_ReadAsistenciaPlaneacionManual";

        /// <summary>
        ///Constante para verificar si se está usando la nueva versión de la guardería
        /// </summary>
        private const string SP_VERIFY_IS_GUARDERIA_NUEVA = "usp_Pca_VerifyIsGuarderiaNueva";

        #endregion Constantes

        /// <summary>
        /// Constructor de la clase que asigna e inicializa el comando y la transaccion
        /// </summary>
        /// <param name="sqlconnection">Conexión con la base de datos</param>
        /// <param name="sqltransaction">Transacción con la base de datos</param>
        public ConcentradoRacionesDao(SqlConnection sqlconnection, SqlTransaction sqltransaction) : base(sqlconnection, sqltransaction) { }

        /// <summary>
        /// Inserta la información de los concentrados de raciones
        /// </summary>
        /// <param name="dto">Dto con la información a guardar</param>
        /// <returns>Entero con el identificador del registro guardado</returns>
        public int INSERT_CONCENTRADO_RACIONES(tbl_Pca_ConcentradoRacionesDto dto) {
            // query starts empty so the catch block can still log a defined call text when the
            // failure happens before the text below is built.
            string query = "";
            try {
                // GetNewCommand from the base class gets only the procedure name; setting
                // CommandType to StoredProcedure makes ADO.NET send that name with bound
                // parameters rather than run it as a SQL batch.
                SqlCommand command = GetNewCommand(SP_INSERT_CONCENTRADO_RACIONES);
                command.CommandType = CommandType.StoredProcedure;

                // The values travel as typed parameters; dFechaInicio and dFechaFin are nullable
                // on the DTO, as the HasValue checks below show, while dFechaCreacion always holds
                // a value.
                command.Parameters.Add(NewInputParameter("@p_dFechaCreacion", SqlDbType.DateTime, dto.dFechaCreacion));
                command.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                command.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dto.dFechaFin));
                // The two flags go out as bit parameters, so true and false reach the procedure as
                // 1 and 0.
                command.Parameters.Add(NewInputParameter("@p_bPlaneado", SqlDbType.Bit, dto.bPlaneado));
                command.Parameters.Add(NewInputParameter("@p_bAutomatico", SqlDbType.Bit, dto.bAutomatico));

                // This string is never executed; it only reproduces the call for the error log.
                // ToShortDateString follows the current culture and drops the time part, a missing
                // start or end date is written as the word null (for example "@p_dFechaInicio =
                // null"), and bool.ToString() writes True or False.
                query = "usp_Pca_GenerarConcentradoRaciones  @p_dFechaCreacion = " + dto.dFechaCreacion.ToShortDateString() +
                    ", @p_dFechaInicio = " + (!dto.dFechaInicio.HasValue ? "null" : dto.dFechaInicio.Value.ToShortDateString()) + 
                    ", @p_dFechaFin = " + (!dto.dFechaFin.HasValue ? "null" : dto.dFechaFin.Value.ToShortDateString()) +
                    ", @p_bPlaneado = " + dto.bPlaneado.ToString() +
                    ", @p_bAutomatico = " + dto.bAutomatico.ToString();

                // ExecuteScalar returns the first column of the first row the procedure yields,
                // taken as the key of the new record. With no row at all it returns null and
                // Convert.ToInt32(null) gives 0; a DBNull value instead throws
                // InvalidCastException, which is not a SqlException and so bypasses the logging
                // catch.
                int iCveConcentradoRaciones = System.Convert.ToInt32(command.ExecuteScalar());

                return iCveConcentradoRaciones;
            } catch (SqlException e) {
                // The log line is tagged INSERT_EJECUCION_CONCENTRADO, so that is the text to
                // search for when tracing failures of this insert.
                CommonLogger.EscribeLog("ConcentradoRacionesDao - INSERT_EJECUCION_CONCENTRADO : " + query + " | Error: " + e.Message);
                // Wrapping in System.Exception with e.ToString() keeps the SQL error message and
                // stack trace as text but drops the SqlException type, so callers can only catch
                // System.Exception here.
                throw new System.Exception(e.ToString());
            }
        }

        /// <summary>
        /// Realiza la consulta de la información de cada uno de los concentrados de raciones
        /// </summary>
        /// <returns>Lista con la información que concuerda con la búsqueda seleccionada</returns>
        public List<Pca_ConcentradoRacionesExtendedDto> SEARCH_CONCENTRADOS_RACIONES() {
            string query = "";
            // The list is created before the try so that an empty result set yields an empty list,
            // never null.
            List<Pca_ConcentradoRacionesExtendedDto> ListConcentradoBD = new List<Pca_ConcentradoRacionesExtendedDto>();

            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_CONCENTRADOS_RACIONES);
                command.CommandType = CommandType.StoredProcedure;

                // With no parameters, the logged call text is just the procedure name.
                query = SP_SEARCH_CONCENTRADOS_RACIONES;

                SqlDataReader reader = command.ExecuteReader();
                // Each row becomes one DTO; with no rows the loop body never runs and the empty
                // list is returned.
                while (reader.Read()) {
                    // i restarts at 0 for every row because columns are read by position, not by
                    // name; the procedure must return its eleven columns in exactly this order:
                    // key, three dates, two flags, three counts, then the first and last minuta
                    // dates.
                    int i = 0;
                    // Object initializer assignments run left to right, so i++ walks ordinals 0
                    // through 9 and the final field reads ordinal 10 without incrementing. Adding
                    // or reordering a column in the procedure shifts every later field; how a null
                    // column is turned into a value is decided inside the DBNullToNotNull helpers.
                    Pca_ConcentradoRacionesExtendedDto concentradoBD = new Pca_ConcentradoRacionesExtendedDto {
                        iCveConcentradoRaciones = DBNullToNotNull.GetInt(reader, i++),
                        dFechaCreacion = DBNullToNotNull.GetDateTime(reader, i++),
                        dFechaInicio = DBNullToNotNull.GetDateTime(reader, i++),
                        dFechaFin = DBNullToNotNull.GetDateTime(reader, i++),
                        bPlaneado = DBNullToNotNull.GetBool(reader, i++),
                        bAutomatico = DBNullToNotNull.GetBool(reader, i++),
                        iMinutasGeneradas = DBNullToNotNull.GetInt(reader, i++),
                        iNumeroPrimeraMinuta = DBNullToNotNull.GetInt(reader, i++),
                        iNumeroUltimaMinuta = DBNullToNotNull.GetInt(reader, i++),
                        dFechaPrimeraMinuta = DBNullToNotNull.GetDateTime(reader, i++),
                        dFechaUltimaMinuta = DBNullToNotNull.GetDateTime(reader, i)
                    };

                    // Rows are kept in the order the procedure returns them; no sorting or
                    // de-duplication happens here.
                    ListConcentradoBD.Add(concentradoBD);
                }
                // Closing the reader frees the connection for the next command; this line is
                // reached only when the loop finishes without throwing.
                reader.Close();

                return ListConcentradoBD;
            } catch (SqlException e) {
                // The log tag here matches the method name, so failures of this read are
                // searchable by it.
                CommonLogger.EscribeLog("ConcentradoRacionesDao - SEARCH_CONCENTRADOS_RACIONES  : " + query + " | Error: " + e.Message);
                throw new System.Exception(e.ToString());
            }
        }

        /// <summary>
        /// Realiza la consulta de la información de los conteos de a cada una les los usurios de PlaCA para el reporte de Concentrado de Raciones
        /// </summary>
        /// <returns>Lista con la información que concuerda con la búsqueda seleccionada</returns>
        public List<Pca_ConteosConcentradoRacionesDto> SEARCH_CONTEOS_CONCENTRADO_RACIONES_CENSO(System.DateTime dFechaInicio, System.DateTime dFechaFin) {
            string query = "";
            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_CONTEOS_CONCENTRADO);
                command.CommandType = CommandType.StoredProcedure;

                // These two parameters use the NewInputParameter overload without an explicit
                // SqlDbType, so their SQL type is left to that overload.
                command.Parameters.Add(NewInputParameter("@p_dFechaInicioCiclo", dFechaInicio));
                command.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", dFechaFin));

                // DateTime.ToString() is used here, so the logged dates include the time of day in
                // the current culture's format, unlike the short dates logged by the other
                // methods.
                query = "usp_Pca_ReadConteosConcentradoRaciones @p_dFechaInicioCiclo =" + dFechaInicio.ToString() + ", @p_dFechaFinCiclo=" + dFechaFin.ToString();

                // A CommandTimeout of 0 makes ADO.NET wait without limit instead of the default 30
                // seconds, so a slow count over a long date range blocks the caller rather than
                // failing with a timeout.
                command.CommandTimeout = 0;

                // The procedure is read as two result sets in sequence: per-day counts first, then
                // rows whose columns carry a Prom prefix and a week number; both are mapped to the
                // same DTO type and appended to one list.
                SqlDataReader reader = command.ExecuteReader();
                List<Pca_ConteosConcentradoRacionesDto> ListCenso = new List<Pca_ConteosConcentradoRacionesDto>();
                while (reader.Read()) {                    
                    // Columns are read by name, so their order in the procedure does not matter,
                    // but each name must exist or the indexer throws IndexOutOfRangeException.
                    // Convert.ToInt32 and Convert.ToDecimal throw InvalidCastException on DBNull,
                    // which is not caught by the SqlException handler, so every column must hold a
                    // value for the mapping to succeed. The bottle and gram totals per formula
                    // exist only in this first set.
                    Pca_ConteosConcentradoRacionesDto ConcentradoConteos = new Pca_ConteosConcentradoRacionesDto {
                        iCveConcentradoRacionesExtended = System.Convert.ToInt32(reader["Id"]),
                        dFechaConteo = System.Convert.ToDateTime(reader["FechaConteo"]),
                        iNumeroSemana = System.Convert.ToInt32(reader["NumeroSemana"]),
                        sDiaSemana = System.Convert.ToString(reader["DiaSemana"]),
                        iTotalBiberonesForMod = System.Convert.ToInt32(reader["TotalBiberones_ForMod"]),
                        nTotalGramosForMod = System.Convert.ToDecimal(reader["TotalGramos_ForMod"]),
                        iTotalBiberonesForSeg = System.Convert.ToInt32(reader["TotalBiberones_ForSeg"]),
                        nTotalGramosForSeg = System.Convert.ToDecimal(reader["TotalGramos_ForSeg"]),

                        // Alimentos Lactantes
                        iRacLact1_Tom1 = System.Convert.ToInt32(reader["Rac_Lact_I_Tom_I"]),
                        iRacLact1_Tom2 = System.Convert.ToInt32(reader["Rac_Lact_I_Tom_II"]),
                        iRacLact1_Hid1 = System.Convert.ToInt32(reader["Rac_Lact_I_Hid_I"]),
                        iRacLact1_Tom3 = System.Convert.ToInt32(reader["Rac_Lact_I_Tom_III"]),
                        iRacLact1_Tom4 = System.Convert.ToInt32(reader["Rac_Lact_I_Tom_IV"]),
                        iRacLact1_Tom5 = System.Convert.ToInt32(reader["Rac_Lact_I_Tom_V"]),

                        iRacLact2_Tom1 = System.Convert.ToInt32(reader["Rac_Lact_II_Tom_I"]),
                        iRacLact2_Tom2 = System.Convert.ToInt32(reader["Rac_Lact_II_Tom_II"]),
                        iRacLact2_Hid1 = System.Convert.ToInt32(reader["Rac_Lact_II_Hid_I"]),
                        iRacLact2_Tom3 = System.Convert.ToInt32(reader["Rac_Lact_II_Tom_III"]),
                        iRacLact2_Tom4 = System.Convert.ToInt32(reader["Rac_Lact_II_Tom_IV"]),
                        iRacLact2_Tom5 = System.Convert.ToInt32(reader["Rac_Lact_II_Tom_V"]),

                        // Alimentos de Complemento
                        iRacComp1_Des = System.Convert.ToInt32(reader["Rac_Comp_I_Des"]),
                        iRacComp1_Tom1 = System.Convert.ToInt32(reader["Rac_Comp_I_Tom_I"]),
                        iRacComp1_Hid1 = System.Convert.ToInt32(reader["Rac_Comp_I_Hid_I"]),
                        iRacComp1_Com = System.Convert.ToInt32(reader["Rac_Comp_I_Com"]),
                        iRacComp1_Tom2 = System.Convert.ToInt32(reader["Rac_Comp_I_Tom_II"]),
                        iRacComp1_Hid2 = System.Convert.ToInt32(reader["Rac_Comp_I_Hid_II"]),
                        iRacComp1_Tom3 = System.Convert.ToInt32(reader["Rac_Comp_I_Tom_III"]),
                        iRacComp1_Tom4 = System.Convert.ToInt32(reader["Rac_Comp_I_Tom_IV"]),

                        iRacComp2_Des = System.Convert.ToInt32(reader["Rac_Comp_II_Des"]),
                        iRacComp2_Tom1 = System.Convert.ToInt32(reader["Rac_Comp_II_Tom_I"]),
                        iRacComp2_Hid1 = System.Convert.ToInt32(reader["Rac_Comp_II_Hid_I"]),
                        iRacComp2_Com = System.Convert.ToInt32(reader["Rac_Comp_II_Com"]),
                        iRacComp2_Tom2 = System.Convert.ToInt32(reader["Rac_Comp_II_Tom_II"]),
                        iRacComp2_Hid2 = System.Convert.ToInt32(reader["Rac_Comp_II_Hid_II"]),
                        iRacComp2_Mer = System.Convert.ToInt32(reader["Rac_Comp_II_Mer"]),
                        iRacComp2_Tom3 = System.Convert.ToInt32(reader["Rac_Comp_II_Tom_III"]),
                        iRacComp2_Tom4 = System.Convert.ToInt32(reader["Rac_Comp_II_Tom_IV"]),

                        iRacComp3_Des = System.Convert.ToInt32(reader["Rac_Comp_III_Des"]),
                        iRacComp3_Tom1 = System.Convert.ToInt32(reader["Rac_Comp_III_Tom_I"]),
                        iRacComp3_Hid1 = System.Convert.ToInt32(reader["Rac_Comp_III_Hid_I"]),
                        iRacComp3_Com = System.Convert.ToInt32(reader["Rac_Comp_III_Com"]),
                        iRacComp3_Tom2 = System.Convert.ToInt32(reader["Rac_Comp_III_Tom_II"]),
                        iRacComp3_Hid2 = System.Convert.ToInt32(reader["Rac_Comp_III_Hid_II"]),
                        iRacComp3_Mer = System.Convert.ToInt32(reader["Rac_Comp_III_Mer"]),
                        iRacComp3_Tom3 = System.Convert.ToInt32(reader["Rac_Comp_III_Tom_III"]),
                        iRacComp3_Tom4 = System.Convert.ToInt32(reader["Rac_Comp_III_Tom_IV"]),

                        // Alimentos de Transición
                        iRacTran1_Des = System.Convert.ToInt32(reader["Rac_Tran_I_Des"]),
                        iRacTran1_Tom1 = System.Convert.ToInt32(reader["Rac_Tran_I_Tom_I"]),
                        iRacTran1_Hid1 = System.Convert.ToInt32(reader["Rac_Tran_I_Hid_I"]),
                        iRacTran1_Com = System.Convert.ToInt32(reader["Rac_Tran_I_Com"]),
                        iRacTran1_Tom2 = System.Convert.ToInt32(reader["Rac_Tran_I_Tom_II"]),
                        iRacTran1_Hid2 = System.Convert.ToInt32(reader["Rac_Tran_I_Hid_II"]),
                        iRacTran1_ColRef1 = System.Convert.ToInt32(reader["Rac_Tran_I_ColRef_I"]),
                        iRacTran1_Mer = System.Convert.ToInt32(reader["Rac_Tran_I_Mer"]),
                        iRacTran1_Tom3 = System.Convert.ToInt32(reader["Rac_Tran_I_Tom_III"]),
                        iRacTran1_ColRef2 = System.Convert.ToInt32(reader["Rac_Tran_I_ColRef_II"]),

                        iRacTran2_Des = System.Convert.ToInt32(reader["Rac_Tran_II_Des"]),
                        iRacTran2_Tom1 = System.Convert.ToInt32(reader["Rac_Tran_II_Tom_I"]),
                        iRacTran2_Hid1 = System.Convert.ToInt32(reader["Rac_Tran_II_Hid_I"]),
                        iRacTran2_Com = System.Convert.ToInt32(reader["Rac_Tran_II_Com"]),
                        iRacTran2_Tom2 = System.Convert.ToInt32(reader["Rac_Tran_II_Tom_II"]),
                        iRacTran2_Hid2 = System.Convert.ToInt32(reader["Rac_Tran_II_Hid_II"]),
                        iRacTran2_ColRef1 = System.Convert.ToInt32(reader["Rac_Tran_II_ColRef_I"]),
                        iRacTran2_Mer = System.Convert.ToInt32(reader["Rac_Tran_II_Mer"]),
                        iRacTran2_Tom3 = System.Convert.ToInt32(reader["Rac_Tran_II_Tom_III"]),
                        iRacTran2_ColRef2 = System.Convert.ToInt32(reader["Rac_Tran_II_ColRef_II"]),

                        // Alimentos Normales
                        iRacNorm1_Des = System.Convert.ToInt32(reader["Rac_Norm_I_Des"]),
                        iRacNorm1_ColMat = System.Convert.ToInt32(reader["Rac_Norm_I_ColMat"]),
                        iRacNorm1_Com = System.Convert.ToInt32(reader["Rac_Norm_I_Com"]),
                        iRacNorm1_ColVes = System.Convert.ToInt32(reader["Rac_Norm_I_ColVes"]),
                        iRacNorm1_ColRef1 = System.Convert.ToInt32(reader["Rac_Norm_I_ColRef_I"]),
                        iRacNorm1_Mer = System.Convert.ToInt32(reader["Rac_Norm_I_Mer"]),
                        iRacNorm1_ColRef2 = System.Convert.ToInt32(reader["Rac_Norm_I_ColRef_II"])
                    };
                    // Daily rows are appended first, in the order the procedure returns them.
                    ListCenso.Add(ConcentradoConteos);
                }

                // NextResult moves the same reader on to the second result set; its return value
                // is not checked before reading.
                reader.NextResult();
                // Example: a two-week range that returns 14 daily rows and 2 weekly rows produces
                // a list of 16 items, the last 2 being the weekly entries.
                while (reader.Read()) {
                    // Weekly rows set only iNumeroSemana and the ration fields; the key, count
                    // date, weekday and bottle and gram totals keep their default values. The same
                    // fields thus hold a count on a daily item and the week's figure on a weekly
                    // one. If the procedure returns fractional figures, Convert.ToInt32 rounds to
                    // the nearest even integer, so 2.5 becomes 2 and 3.5 becomes 4.
                    Pca_ConteosConcentradoRacionesDto ConcentradoConteos = new Pca_ConteosConcentradoRacionesDto {
                        iNumeroSemana = System.Convert.ToInt32(reader["NumeroSemana"]),

                        // Alimentos Lactantes
                        iRacLact1_Tom1 = System.Convert.ToInt32(reader["PromRac_Lact_I_Tom_I"]),
                        iRacLact1_Tom2 = System.Convert.ToInt32(reader["PromRac_Lact_I_Tom_II"]),
                        iRacLact1_Hid1 = System.Convert.ToInt32(reader["PromRac_Lact_I_Hid_I"]),
                        iRacLact1_Tom3 = System.Convert.ToInt32(reader["PromRac_Lact_I_Tom_III"]),
                        iRacLact1_Tom4 = System.Convert.ToInt32(reader["PromRac_Lact_I_Tom_IV"]),
                        iRacLact1_Tom5 = System.Convert.ToInt32(reader["PromRac_Lact_I_Tom_V"]),

                        iRacLact2_Tom1 = System.Convert.ToInt32(reader["PromRac_Lact_II_Tom_I"]),
                        iRacLact2_Tom2 = System.Convert.ToInt32(reader["PromRac_Lact_II_Tom_II"]),
                        iRacLact2_Hid1 = System.Convert.ToInt32(reader["PromRac_Lact_II_Hid_I"]),
                        iRacLact2_Tom3 = System.Convert.ToInt32(reader["PromRac_Lact_II_Tom_III"]),
                        iRacLact2_Tom4 = System.Convert.ToInt32(reader["PromRac_Lact_II_Tom_IV"]),
                        iRacLact2_Tom5 = System.Convert.ToInt32(reader["PromRac_Lact_II_Tom_V"]),

                        // Alimentos de Complemento
                        iRacComp1_Des = System.Convert.ToInt32(reader["PromRac_Comp_I_Des"]),
                        iRacComp1_Tom1 = System.Convert.ToInt32(reader["PromRac_Comp_I_Tom_I"]),
                        iRacComp1_Hid1 = System.Convert.ToInt32(reader["PromRac_Comp_I_Hid_I"]),
                        iRacComp1_Com = System.Convert.ToInt32(reader["PromRac_Comp_I_Com"]),
                        iRacComp1_Tom2 = System.Convert.ToInt32(reader["PromRac_Comp_I_Tom_II"]),
                        iRacComp1_Hid2 = System.Convert.ToInt32(reader["PromRac_Comp_I_Hid_II"]),
                        iRacComp1_Tom3 = System.Convert.ToInt32(reader["PormRac_Comp_I_Tom_III"]),
                        iRacComp1_Tom4 = System.Convert.ToInt32(reader["PormRac_Comp_I_Tom_IV"]),

                        iRacComp2_Des = System.Convert.ToInt32(reader["PromRac_Comp_II_Des"]),
                        iRacComp2_Tom1 = System.Convert.ToInt32(reader["PromRac_Comp_II_Tom_I"]),
                        iRacComp2_Hid1 = System.Convert.ToInt32(reader["PromRac_Comp_II_Hid_I"]),
                        iRacComp2_Com = System.Convert.ToInt32(reader["PromRac_Comp_II_Com"]),
                        iRacComp2_Tom2 = System.Convert.ToInt32(reader["PromRac_Comp_II_Tom_II"]),
                        iRacComp2_Hid2 = System.Convert.ToInt32(reader["PromRac_Comp_II_Hid_II"]),
                        iRacComp2_Mer = System.Convert.ToInt32(reader["PromRac_Comp_II_Mer"]),
                        iRacComp2_Tom3 = System.Convert.ToInt32(reader["PromRac_Comp_II_Tom_III"]),
                        iRacComp2_Tom4 = System.Convert.ToInt32(reader["PromRac_Comp_II_Tom_IV"]),

                        iRacComp3_Des = System.Convert.ToInt32(reader["PromRac_Comp_III_Des"]),
                        iRacComp3_Tom1 = System.Convert.ToInt32(reader["PromRac_Comp_III_Tom_I"]),
                        iRacComp3_Hid1 = System.Convert.ToInt32(reader["PromRac_Comp_III_Hid_I"]),
                        iRacComp3_Com = System.Convert.ToInt32(reader["PromRac_Comp_III_Com"]),
                        iRacComp3_Tom2 = System.Convert.ToInt32(reader["PromRac_Comp_III_Tom_II"]),
                        iRacComp3_Hid2 = System.Convert.ToInt32(reader["PromRac_Comp_III_Hid_II"]),
                        iRacComp3_Mer = System.Convert.ToInt32(reader["PromRac_Comp_III_Mer"]),
                        iRacComp3_Tom3 = System.Convert.ToInt32(reader["PromRac_Comp_III_Tom_III"]),
                        iRacComp3_Tom4 = System.Convert.ToInt32(reader["PromRac_Comp_III_Tom_IV"]),

                        // Alimentos de Transición
                        iRacTran1_Des = System.Convert.ToInt32(reader["PromRac_Tran_I_Des"]),
                        iRacTran1_Tom1 = System.Convert.ToInt32(reader["PromRac_Tran_I_Tom_I"]),
                        iRacTran1_Hid1 = System.Convert.ToInt32(reader["PromRac_Tran_I_Hid_I"]),
                        iRacTran1_Com = System.Convert.ToInt32(reader["PromRac_Tran_I_Com"]),
                        iRacTran1_Tom2 = System.Convert.ToInt32(reader["PromRac_Tran_I_Tom_II"]),
                        iRacTran1_Hid2 = System.Convert.ToInt32(reader["PromRac_Tran_I_Hid_II"]),
                        iRacTran1_ColRef1 = System.Convert.ToInt32(reader["PromRac_Tran_I_ColRef_I"]),
                        iRacTran1_Mer = System.Convert.ToInt32(reader["PromRac_Tran_I_Mer"]),
                        iRacTran1_Tom3 = System.Convert.ToInt32(reader["PromRac_Tran_I_Tom_III"]),
                        iRacTran1_ColRef2 = System.Convert.ToInt32(reader["PromRac_Tran_I_ColRef_II"]),

                        iRacTran2_Des = System.Convert.ToInt32(reader["PromRac_Tran_II_Des"]),
                        iRacTran2_Tom1 = System.Convert.ToInt32(reader["PromRac_Tran_II_Tom_I"]),
                        iRacTran2_Hid1 = System.Convert.ToInt32(reader["PromRac_Tran_II_Hid_I"]),
                        iRacTran2_Com = System.Convert.ToInt32(reader["PromRac_Tran_II_Com"]),
                        iRacTran2_Tom2 = System.Convert.ToInt32(reader["PromRac_Tran_II_Tom_II"]),
                        iRacTran2_Hid2 = System.Convert.ToInt32(reader["PromRac_Tran_II_Hid_II"]),
                        iRacTran2_ColRef1 = System.Convert.ToInt32(reader["PromRac_Tran_II_ColRef_I"]),
                        iRacTran2_Mer = System.Convert.ToInt32(reader["PromRac_Tran_II_Mer"]),
                        iRacTran2_Tom3 = System.Convert.ToInt32(reader["PromRac_Tran_II_Tom_III"]),
                        iRacTran2_ColRef2 = System.Convert.ToInt32(reader["PromRac_Tran_II_ColRef_II"]),

                        // Alimentos Normales
                        iRacNorm1_Des = System.Convert.ToInt32(reader["PromRac_Norm_I_Des"]),
                        iRacNorm1_ColMat = System.Convert.ToInt32(reader["PromRac_Norm_I_ColMat"]),
                        iRacNorm1_Com = System.Convert.ToInt32(reader["PromRac_Norm_I_Com"]),
                        iRacNorm1_ColVes = System.Convert.ToInt32(reader["PromRac_Norm_I_ColVes"]),
                        iRacNorm1_ColRef1 = System.Convert.ToInt32(reader["PromRac_Norm_I_ColRef_I"]),
                        iRacNorm1_Mer = System.Convert.ToInt32(reader["PromRac_Norm_I_Mer"]),
                        iRacNorm1_ColRef2 = System.Convert.ToInt32(reader["PromRac_Norm_I_ColRef_II"])
                    };
                    // Weekly rows are appended after all daily rows, so position in the list
                    // separates the two kinds.
                    ListCenso.Add(ConcentradoConteos);
                }
                // The reader is closed only after both result sets have been consumed.
                reader.Close();

                return ListCenso;
            } catch (SqlException e) {
                // The log tag is Genera_Conteo, not the method name, which is the text to search
                // for when tracing failures of this count.
                CommonLogger.EscribeLog("ConcentradoRacionesDao - Genera_Conteo : " + query + " | Error: " + e.Message);
                // Here only e.Message goes into the new exception, so its text lacks the stack
                // trace and extra details that e.ToString() carries in the other methods.
                throw new System.Exception(e.Message);
            }
        }

        /// <summary>
        /// Función para validar si hay al menos una asistencia en el periodo marcado
        /// </summary>
        /// <param name="fechaInicio">Fecha de inicio de la busqueda</param>
        /// <param name="fechaFin">Fecha de finalizacion de la busqueda</param>
        /// <returns>Un valor booleano indicando si hay al menos una asistencia en el periodo especificado</returns>
        public bool EXIST_ANY_ASISTENCIA(System.DateTime fechaInicio, System.DateTime fechaFin) {
            string query = "";
            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_ASISTENCIAS);
                command.CommandType = CommandType.StoredProcedure;

                // The range is sent as DateTime values with any time part intact; whether the end
                // date is inclusive is decided inside the procedure.
                command.Parameters.Add(NewInputParameter("@p_dFechaInicioCiclo", SqlDbType.DateTime, fechaInicio));
                command.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, fechaFin));

                query = "usp_Pca_ReadConteosConcentradoRaciones @p_dFechaInicioCiclo = " 
                    + fechaInicio.ToShortDateString() + ", @p_dFechaFinCiclo=" + fechaFin.ToShortDateString();

                // Any row returned counts as an attendance; no column of it is read.
                SqlDataReader reader = command.ExecuteReader();
                bool isAnyAsistencia = false;
                // Every row is read even though the first already settles the answer: zero rows
                // give false, while one row or five hundred give true.
                while (reader.Read()) {
                    isAnyAsistencia = true;
                }
                // Closing after the loop frees the connection before the result is returned.
                reader.Close();
                return isAnyAsistencia;
            } catch (SqlException e) {
                // This log tag is the same one used by INSERT_CONCENTRADO_RACIONES, so log entries
                // carrying it can come from either method.
                CommonLogger.EscribeLog("ConcentradoRacionesDao - INSERT_EJECUCION_CONCENTRADO : " + query + " | Error: " + e.Message);
                throw new System.Exception(e.ToString());
            }
        }

        /// <summary>
        /// Permite consultar la infromacion relacionada a PlaCA
        /// </summary>
        /// <returns>La información relacionada a PlaCA se encuentra contenida en un DTO</returns>
        public Pca_MinutaDesarrolladaExtendedDto READ_INFORMATION_BASE_PLACA() {
            string query = "";
            try {
                SqlCommand command = GetNewCommand(SP_READ_INFORMATION_BASE_PLACA);
                command.CommandType = CommandType.StoredProcedure;

                // With no parameters, the logged call text is just the procedure name.
                query = SP_READ_INFORMATION_BASE_PLACA;

                SqlDataReader reader = command.ExecuteReader();
                // The DTO is created before reading, so with no rows the method still returns an
                // object whose fields keep their default values rather than null.
                Pca_MinutaDesarrolladaExtendedDto minutaDesarrolladaDBPlaCA = new Pca_MinutaDesarrolladaExtendedDto();
                // Each row overwrites the same three fields, so if several rows come back the
                // values of the last one win.
                while (reader.Read()) {
                    // The pivot date is converted without a DBNull check, so a null there throws
                    // InvalidCastException, which the SqlException handler does not catch.
                    minutaDesarrolladaDBPlaCA.dFechaPivoteMinutas = System.Convert.ToDateTime(reader["FechaPivotePlaCA"]);
                    // DBNull.Value.Equals is true only when the column holds DBNull; the last
                    // minuta's number and date then become null on the nullable fields instead of
                    // throwing.
                    minutaDesarrolladaDBPlaCA.iNumeroMinuta = System.DBNull.Value.Equals(reader["NumeroMinutaUltimaMinuta"])
                        ? (int?)null : System.Convert.ToInt32(reader["NumeroMinutaUltimaMinuta"]);
                    minutaDesarrolladaDBPlaCA.dFechaAplicacion = System.DBNull.Value.Equals(reader["FechaAplicacionUltimaMinuta"])
                        ? (System.DateTime?)null : System.Convert.ToDateTime(reader["FechaAplicacionUltimaMinuta"]);
                }

                // Closing the reader releases the connection for whatever command the caller runs
                // next.
                reader.Close();

                return minutaDesarrolladaDBPlaCA;
            } catch (SqlException e) {
                CommonLogger.EscribeLog("ConcentradoRacionesDao - SP_READ_INFORMATION_BASE_PLACA  : " + query + " | Error: " + e.Message);
                throw new System.Exception(e.ToString());
            }
        }

        /// <summary>
        /// Permite consultar la información de las asistencias de los grupos planeados manualmente
        /// </summary>
        /// <param name="iCveConcentradoRaciones">Clave del concentrado de raciones</param>
        /// <returns>Lista con la información de las asistencias por régimen alimenticio</returns>
        public List<tbl_Pca_CatRegimenAlimenticioExtendedDto> READ_ASISTENCIAS_PLANEACION_MANUAL(int iCveConcentradoRaciones) {
            string query = "";
            try {
                SqlCommand command = GetNewCommand(SP_READ_ASISTENCIAS_PLANEACION_MANUAL);
                command.CommandType = CommandType.StoredProcedure;

                // The concentrado key is sent as an int parameter; which rows belong to it is
                // decided by the procedure.
                command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", SqlDbType.Int, iCveConcentradoRaciones));

                query = "usp_Pca_ReadAsistenciaPlaneacionManual @p_iCveConcentradoRaciones = " + iCveConcentradoRaciones;

                SqlDataReader reader = command.ExecuteReader();
                List<tbl_Pca_CatRegimenAlimenticioExtendedDto> asistenciasPlaneadasManual = new List<tbl_Pca_CatRegimenAlimenticioExtendedDto>();
                // Each row yields one DTO pairing a régimen alimenticio key with its manual
                // attendee count; an empty result gives an empty list.
                while (reader.Read()) {

                    // iCveCatRegimenAlimenticio, iAsistentes
                    tbl_Pca_CatRegimenAlimenticioExtendedDto regimenAlimenticio = new tbl_Pca_CatRegimenAlimenticioExtendedDto {
                        iCveCatRegimenAlimenticio = System.Convert.ToInt16(reader["iCveCatRegimenAlimenticio"]),
                        iAsistenciasManual = System.Convert.ToInt32(reader["iAsistentes"])
                    };

                    // Rows keep the procedure's order, and a régimen returned twice yields two
                    // entries.
                    asistenciasPlaneadasManual.Add(regimenAlimenticio);
                }
                reader.Close();

                return asistenciasPlaneadasManual;
            } catch (SqlException e) {
                CommonLogger.EscribeLog("ConcentradoRacionesDao - READ_ASISTENCIAS_PLANEACION_MANUAL  : " + query + " | Error: " + e.Message);
                throw new System.Exception(e.ToString());
            }
        }

        /// <summary>
        /// Permite comprobar si en la actualidad se está usando la nueva versión de la guardería
        /// </summary>
        /// <returns>Un valor booleano indicando si en la actualidad se está usando la nueva version de la guardería</returns>
        public bool VERIFY_IS_GUARDERIA_NUEVA() {
            string query = "";
            try {
                SqlCommand command = GetNewCommand(SP_VERIFY_IS_GUARDERIA_NUEVA);
                command.CommandType = CommandType.StoredProcedure;

                // With no parameters, the logged call text is just the procedure name.
                query = SP_VERIFY_IS_GUARDERIA_NUEVA;

                SqlDataReader reader = command.ExecuteReader();
                // Starts as false, which is also the answer when the procedure returns no rows.
                bool IsGuarderíaNueva = false;
                while (reader.Read()) {
                    // Only the first column is read, by position, and with several rows the last
                    // row's value is returned. Convert.ToBoolean maps a bit column directly,
                    // treats any nonzero number as true, parses the strings True or False
                    // regardless of case, and throws InvalidCastException on DBNull.
                    IsGuarderíaNueva = System.Convert.ToBoolean(reader[0]);
                }
                // The reader is closed before returning so the shared connection can run the next
                // command.
                reader.Close();

                return IsGuarderíaNueva;
            } catch (SqlException e) {
                // The log tag matches the method name, so failures of this check are searchable by
                // it.
                CommonLogger.EscribeLog("ConcentradoRacionesDao - VERIFY_IS_GUARDERIA_NUEVA : " + query + " | Error: " + e.Message);
                throw new System.Exception(e.ToString());
            }
        }
    }
}
