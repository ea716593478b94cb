/*
 * Wraps a set of SQL Server stored procedures that open, close, look up, count and compute periods
 * identified by period number, month and year. Every public method follows the same pattern. It
 * builds a command through the AbstractDao base, which shares the caller's connection and
 * transaction, then adds typed input parameters. It runs the command and maps the result columns
 * by position into DTOs, a bool or a count. A readable copy of the call is kept in a local string
 * so that a SqlException can be written to CommonLogger and then rethrown. No method commits,
 * rolls back or closes anything, so the caller owns the transaction lifetime and the order of
 * calls.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Data access class for period closings; each instance works on the connection and transaction
    /// it was built with and holds no other state.
    /// </summary>
    public class RRE_VigengiaDerechosCierresDao : AbstractDao
    { 
        /// <summary>
        /// Procedure names used by the methods below; several constant names do not echo their
        /// procedure, for example SP_VERIFICA_CIERRA_PERIODO runs usp_ReadVigencias and
        /// SP_CIERRA_PERIODO_ESPECIFICO runs conVigencias. Most log strings repeat the procedure
        /// name as a literal, so renaming a procedure here does not change the logged text.
        /// </summary>
        private const string SP_CIERRA_PERIODO_ANTERIOR = "usp_ReadRRE_VigengiaDerechosCierresCierraPeriodos";
        private const string SP_GET_PERIODO_VIGENTE = "usp_RRE_ReporteVigenciaDerechosActual";
        private const string SP_VERIFICA_CIERRA_PERIODO = "usp_ReadVigencias";
        private const string SP_SEARCH_CARGA_PERIODO = "usp_ReadRRE_VigengiaDerechosCierresCargaPeriodo";
        private const string SP_SEARCH_PERIODOS_ABIERTOS_MES = "usp_ReadRRE_VigengiaDerechosCierresPerabiertosmes";
        private const string SP_VERIFICA_MES = "usp_ReadRRE_VigengiaDerechoCierreCerrado";
        private const string SP_CIERRA_PERIODO_ESPECIFICO = "conVigencias";
        private const string SP_SEARCH_PERIODOS_CERRADOS_MES = "usp_ReadRRE_VigengiaDerechosCierresPerCerradosMes";
        private const string SP_VERIFICA_CIERRE_MES_ANTERIOR = "usp_ReadRREVigDerCierresPerAnt";
        private const string SP_SEARCH_PERIODO_POSTERIOR_FECHA_BAJA = "usp_ReadRREVigPerPostFechBaja";
        private const string SP_SEARCH_PERIODOS_ABIERTOS = "usp_ReadRRE_VigengiaDerechosCierresPerabiertos";
        private const string SP_UPDATE_NOTIFICACION_ENVIADA = "usp_UpdateRRE_VigengiaDerechosCierres";
        private const string SP_COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES = "usp_ReadRRE_VigengiaDerechosCierresCount";
        private const string SP_CALCULA_PERIODOS_CIERRE = "sp_RRE_CalculaPeriodosCierresVigenciaDerechos";
        private const string SP_GET_EXISTE_PERIODO = "usp_ReadPeriodoEstatus";
        private const string SP_SEARCH_PERIODO_POR_MES_ANIO = "usp_ReadRRE_VigengiaDerechosCierresMesAnio";
        private const string SP_GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA = "usp_ReadRRE_VigengiaDerechosCierresInicioFinVigencia";



        /// <summary>
        /// Takes a connection and transaction the caller has already opened and hands them to
        /// AbstractDao; commands created through GetNewCommand are built from there.
        /// </summary>
        public RRE_VigengiaDerechosCierresDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }
        /// <summary>
        /// Runs the period-closing procedure for one period, month and year. It returns true as
        /// soon as ExecuteNonQuery completes, even when zero rows were affected, because the
        /// affected-row count is never inspected. A database failure reaches the caller as a
        /// SqlException, never as false.
        /// </summary>
        public bool CIERRA_PERIODO_ANTERIOR(PRE_VigenciaDerechoCierreDto dto)
        {
            string lsQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_CIERRA_PERIODO_ANTERIOR);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                // This text is only written to the log on failure; the values actually reach SQL
                // Server through the parameters added above, not through this string.
                lsQuery = "usp_ReadRRE_VigengiaDerechosCierresCierraPeriodos @p_iPeriodo = "+ dto.iPeriodo + ", @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio + "";
                bool exec = false;
                int rowsAffected = cmd.ExecuteNonQuery();
                exec = true;
                return exec;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught here, logged with the call text and rethrown; any
                // other exception type passes up without a log entry.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - CIERRA_PERIODO_ANTERIOR : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Reads the current period as three integer columns (period, month, year) and returns a
        /// DTO only when the procedure yields exactly one row.
        /// </summary>
        public PeriodoVigenteDto GET_PERIODO_VIGENTE()
        {
            string lsQuery = "";
            try
            {
                PeriodoVigenteDto dto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_PERIODO_VIGENTE);
                cmd.CommandType = CommandType.StoredProcedure;
                lsQuery = SP_GET_PERIODO_VIGENTE;
                int cantResultados = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                // A single instance is reused for every row, so with several rows it ends up
                // holding the last one, but the count check below discards it anyway.
                PeriodoVigenteDto dtoTmp = new PeriodoVigenteDto();
                while (dr.Read())
                {
                    int i = 0;
                    dtoTmp.iPeriodo = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iMes = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iAnio = DBNullToNotNull.GetInt(dr, i++);
                    cantResultados++;
                }
                // The reader is closed before returning because a SqlConnection allows one open
                // reader at a time unless MARS is enabled, and later commands share this
                // connection.
                dr.Close();
                // Worked cases: zero rows gives null, one row gives the filled DTO, two or more
                // rows also give null. Callers must therefore treat null as either none or
                // ambiguous.
                if (cantResultados == 1)
                    dto = dtoTmp;
                else
                {
                    dto = null;
                }
                return dto;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_PERIODO_VIGENTE : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Looks up one period by period, month, year and the cerrado bit, and maps seven columns
        /// into a fresh DTO. Like GET_PERIODO_VIGENTE, it returns null unless exactly one row comes
        /// back.
        /// </summary>
        public PRE_VigenciaDerechoCierreDto GET_EXISTE_PERIODO(PRE_VigenciaDerechoCierreDto dto)
        {
            string lsQuery = "";
            try
            {
                PRE_VigenciaDerechoCierreDto dtoReturn = null;
                SqlCommand cmd = GetNewCommand(SP_GET_EXISTE_PERIODO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                cmd.Parameters.Add(NewInputParameter("@p_bCerrado", SqlDbType.Bit, dto.bCerrado));
                lsQuery = "usp_ReadPeriodoEstatus @p_iPeriodo = " + dto.iPeriodo + ", @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio + ", @p_bCerrado = " + dto.bCerrado + "";
                int cantResultados = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                PRE_VigenciaDerechoCierreDto dtoTmp = new PRE_VigenciaDerechoCierreDto();
                while (dr.Read())
                {
                    int i = 0;
                    // Columns are read by position in the order period, month, year, cerrado,
                    // start date, end date, notification flag. A change in the procedure's column
                    // order shifts every field.
                    dtoTmp.iPeriodo = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iMes = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iAnio = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.bCerrado = DBNullToNotNull.GetBool(dr, i++);
                    dtoTmp.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.bNotificacionEnviada = DBNullToNotNull.GetBool(dr, i++);
                    cantResultados++;
                }
                dr.Close();
                if (cantResultados == 1)
                    dtoReturn = dtoTmp;
                else
                {
                    dtoReturn = null;
                }
                return dtoReturn;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_EXISTE_PERIODO : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends seven filters taken from a VigenciaDto to usp_ReadVigencias, executed as a
        /// non-query.
        /// </summary>
        public bool VERIFICA_CIERRA_PERIODO(VigenciaDto dto)
        {

            bool esNino = true;
            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_VERIFICA_CIERRA_PERIODO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                // The month goes out as its plain ToString text, so iMes 3 is sent as "3",
                // unpadded. CIERRA_PERIODO_ESPECIFICO instead sends year plus a two-digit month.
                cmd.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                cmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                lsQuery = "usp_ReadVigencias @p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString()) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad) + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala) + ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) + ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString()) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + "";
                // Any call that completes returns true; the rows-affected count is not consulted.
                // On SqlException the method rethrows after logging, so no false value reaches the
                // caller.
                int cantResultados = cmd.ExecuteNonQuery();
                return esNino;
            }
            catch (SqlException ex)
            {
                esNino = false;
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_CIERRA_PERIODO : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the procedure's rows as value/description string pairs in result order. When
        /// there are no rows the result is an empty list, never null.
        /// </summary>
        public List<PeriodoVigenteDto> SEARCH_CARGA_PERIODO()
        {

            string lsQuery = "";

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_CARGA_PERIODO);
                cmd.CommandType = CommandType.StoredProcedure;
                lsQuery = SP_SEARCH_CARGA_PERIODO;
                SqlDataReader dr = cmd.ExecuteReader();
                List<PeriodoVigenteDto> listaDtos = new List<PeriodoVigenteDto>();
                while (dr.Read())
                {
                    PeriodoVigenteDto dto;
                    int i = 0;
                    dto = new PeriodoVigenteDto();
                    dto.sValor = DBNullToNotNull.GetString(dr, i++);
                    dto.sDescripcion = DBNullToNotNull.GetString(dr, i++);
                    listaDtos.Add(dto);
                }
                dr.Close();
                return listaDtos;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_CARGA_PERIODO : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every period row for the given month and year from the open-periods-by-month
        /// procedure, using the same seven-column layout as GET_EXISTE_PERIODO.
        /// </summary>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODOS_ABIERTOS_MES(VigenciaDto dto)
        {

            string lsQuery = "";

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERIODOS_ABIERTOS_MES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                lsQuery = "usp_ReadRRE_VigengiaDerechosCierresPerabiertosmes @p_iMes = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) + ", @p_iAnio = " + (dto.iAnio == null ? "null" : dto.iAnio.ToString()) + "";
                SqlDataReader dr = cmd.ExecuteReader();
                List<PRE_VigenciaDerechoCierreDto> listaDtos = new List<PRE_VigenciaDerechoCierreDto>();
                while (dr.Read())
                {
                    PRE_VigenciaDerechoCierreDto dtoTmp;
                    int i = 0;
                    // A new DTO is created per row, unlike the single-result methods, so each list
                    // entry is independent of the others.
                    dtoTmp = new PRE_VigenciaDerechoCierreDto();
                    dtoTmp.iPeriodo = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iMes = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iAnio = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.bCerrado = DBNullToNotNull.GetBool(dr, i++);
                    dtoTmp.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.bNotificacionEnviada = DBNullToNotNull.GetBool(dr, i++);


                    listaDtos.Add(dtoTmp);
                }
                dr.Close();
                // No rows yields an empty list rather than null; the list order is whatever order
                // the procedure returns.
                return listaDtos;


            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_PERIODOS_ABIERTOS_MES : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Checks a month and year through a non-query and turns the reported row count into a
        /// bool.
        /// </summary>
        public bool VERIFICA_MES(PRE_VigenciaDerechoCierreDto dto)
        {

            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_VERIFICA_MES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                lsQuery = "usp_ReadRRE_VigengiaDerechoCierreCerrado @p_iAnio = " + dto.iAnio + ", @p_iMes = " + dto.iMes + "";
                bool esNino = false;
                // Convert.ToBoolean on an int is true for any nonzero value. A count of 0 gives
                // false, while 1 or 5 give true. A count of -1, which ExecuteNonQuery reports when
                // no insert, update or delete row count is available, also gives true.
                esNino = Convert.ToBoolean(cmd.ExecuteNonQuery());
                return esNino;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_MES : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Closes a specific period through conVigencias with a fixed option value of 4. The
        /// delegation and unit keys come from the shared Constants rather than from the DTO, and
        /// sala and NSS are sent as null.
        /// </summary>
        public bool CIERRA_PERIODO_ESPECIFICO(PRE_VigenciaDerechoCierreDto dto)
        {
            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_CIERRA_PERIODO_ESPECIFICO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@Pi_Opcion", SqlDbType.TinyInt, 4));
                cmd.Parameters.Add(NewInputParameter("@Ps_CveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@Ps_CveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@Ps_CveNumeroSala", SqlDbType.VarChar, null));
                // The report month is the year followed by the month formatted with "0#", which
                // keeps two digits. For example, iAnio 1234 and iMes 3 give "123403", and iMes 11
                // gives "123411".
                cmd.Parameters.Add(NewInputParameter("@Ps_MesReporte", SqlDbType.VarChar, dto.iAnio.ToString() + dto.iMes.ToString("0#")));
                // The period is sent as TinyInt, so it must fit 0 to 255 even though the DTO field
                // is read elsewhere as an int.
                cmd.Parameters.Add(NewInputParameter("@Pi_Periodo", SqlDbType.TinyInt, dto.iPeriodo));
                cmd.Parameters.Add(NewInputParameter("@Ps_NSS", SqlDbType.VarChar, null));
                // Log-only text mirroring the parameters above; it is never executed.
                lsQuery = "conVigencias @Pi_Opcion = 4, @Ps_CveDelegacion = " + (Constants.gsCveDelegacion == null ? "null" : Constants.gsCveDelegacion.ToString()) + ", @Ps_CveNumeroUnidad = " + (Constants.gsCveNumeroUnidad == null ? "null" : Constants.gsCveNumeroUnidad.ToString()) + ", @Ps_CveNumeroSala = null, @Ps_MesReporte = " + (dto.iAnio.ToString() + dto.iMes.ToString("0#") == null ? "null" : dto.iAnio.ToString() + dto.iMes.ToString("0#") )+ ", @Pi_Periodo = " + dto.iPeriodo + ", @Ps_NSS = null, ";
                bool exec = false;
                int rowsAffected = cmd.ExecuteNonQuery();
                exec = true;
                return exec;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - CIERRA_PERIODO_ANTERIOR : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Same shape as SEARCH_PERIODOS_ABIERTOS_MES, but calls the closed-periods-by-month
        /// procedure; it returns an empty list when nothing matches.
        /// </summary>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODOS_CERRADOS_MES(VigenciaDto dto)
        {

            string lsQuery = "";

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERIODOS_CERRADOS_MES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                lsQuery = "usp_ReadRRE_VigengiaDerechosCierresPerCerradosMes @p_iMes = " + (dto.iMes == null ? "null" : dto.iMes.ToString()) + ", @p_iAnio = " + (dto.iAnio == null ? "null" : dto.iAnio.ToString()) + "";
                SqlDataReader dr = cmd.ExecuteReader();
                List<PRE_VigenciaDerechoCierreDto> listaDtos = new List<PRE_VigenciaDerechoCierreDto>();
                while (dr.Read())
                {
                    PRE_VigenciaDerechoCierreDto dtoTmp;
                    int i = 0;
                    dtoTmp = new PRE_VigenciaDerechoCierreDto();
                    dtoTmp.iPeriodo = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iMes = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iAnio = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.bCerrado = DBNullToNotNull.GetBool(dr, i++);
                    dtoTmp.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.bNotificacionEnviada = DBNullToNotNull.GetBool(dr, i++);


                    listaDtos.Add(dtoTmp);
                }
                dr.Close();
                return listaDtos;


            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_PERIODOS_CERRADOS_MES : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Asks the procedure about the month before the given month and year, and reports whether
        /// the first returned row carries a true flag.
        /// </summary>
        public bool VERIFICA_CIERRE_MES_ANTERIOR(PRE_VigenciaDerechoCierreDto dto)
        {

            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_VERIFICA_CIERRE_MES_ANTERIOR);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                lsQuery = "usp_ReadRREVigDerCierresPerAnt @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio + "";
                bool mesAnteriorCerrado = false;
                SqlDataReader dr = cmd.ExecuteReader();
                // Only the first row is looked at, and any further rows are ignored. With no rows
                // at all the method returns false, the same answer as a row whose flag is false.
                if (dr.Read())
                {
                    // The flag is read from the fourth column, index 3, so that column's position
                    // in the procedure's result must stay fixed.
                    if (DBNullToNotNull.GetBool(dr, 3))
                    {
                        mesAnteriorCerrado = true;
                    }
                }
                dr.Close();
                return mesAnteriorCerrado;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_CIERRE_MES_ANTERIOR : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Returns true when the procedure finds at least one row for the child's CURP, the entry
        /// month and the period, and false when it finds none.
        /// </summary>
        public bool VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA(VigenciaDto dto)
        {
            string lsQuery = "";
            bool esNinoValido = true;
            try
            {
                string lsMesIngreso;
                // Months below 10 are left-padded to two digits, so iMes 7 becomes "07" while iMes
                // 11 stays "11". This keeps the entry month a fixed-width year-plus-month string.
                if (dto.iMes < 10)
                    lsMesIngreso = dto.iMes.ToString().Trim().PadLeft(2, '0');
                else
                    lsMesIngreso = dto.iMes.ToString().Trim();
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERIODO_POSTERIOR_FECHA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCurp));
                // Adding a number to a string concatenates in C#, so iAnio 1234 with "07" sends
                // "123407", not a numeric sum.
                cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iAnio + lsMesIngreso));
                cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                lsQuery = "usp_ReadRREVigPerPostFechBaja @p_cCURPNino = " + dto.sCurp + ", @p_cMesIngreso = " + dto.iAnio + lsMesIngreso + ", @p_iPeriodo = " + dto.iPeriodo + "";
                SqlDataReader dr = cmd.ExecuteReader();
                int cantResultados = 0;
                // Rows are only counted; none of their columns are read.
                while (dr.Read())
                {
                    cantResultados++;
                }
                dr.Close();
                // Zero rows turns the default true into false; one or more rows leave it true.
                if (cantResultados == 0)
                {
                    esNinoValido = false;
                }
                return esNinoValido;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Runs the open-periods procedure with no parameters, so the VigenciaDto argument does not
        /// narrow the result; every row is mapped with the seven-column layout.
        /// </summary>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODOS_ABIERTOS(VigenciaDto dto)
        {

            string lsQuery = "";

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERIODOS_ABIERTOS);
                cmd.CommandType = CommandType.StoredProcedure;
                SqlDataReader dr = cmd.ExecuteReader();
                List<PRE_VigenciaDerechoCierreDto> listaDtos = new List<PRE_VigenciaDerechoCierreDto>();
                while (dr.Read())
                {
                    PRE_VigenciaDerechoCierreDto dtoTmp;
                    int i = 0;
                    dtoTmp = new PRE_VigenciaDerechoCierreDto();
                    dtoTmp.iPeriodo = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iMes = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iAnio = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.bCerrado = DBNullToNotNull.GetBool(dr, i++);
                    dtoTmp.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.bNotificacionEnviada = DBNullToNotNull.GetBool(dr, i++);


                    listaDtos.Add(dtoTmp);
                }
                dr.Close();
                return listaDtos;


            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_PERIODOS_ABIERTOS : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Sends all seven fields of the DTO to the update procedure, not only the notification
        /// flag. The DTO should therefore carry the period's current values, such as one read by
        /// GET_EXISTE_PERIODO.
        /// </summary>
        public bool UPDATE_NOTIFICACION_ENVIADA(PRE_VigenciaDerechoCierreDto dto)
        {
            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NOTIFICACION_ENVIADA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dto.dFechaFin));
                cmd.Parameters.Add(NewInputParameter("@p_lCerrado", SqlDbType.Bit, dto.bCerrado));
                cmd.Parameters.Add(NewInputParameter("@p_lNotificacionEnviada", SqlDbType.Bit, dto.bNotificacionEnviada));
                bool exec = false;
                // Returns true once the update runs, whether or not any row matched; a failure
                // surfaces as a rethrown SqlException.
                int rowsAffected = cmd.ExecuteNonQuery();
                exec = true;
                return exec;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - UPDATE_NOTIFICACION_ENVIADA : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Returns a single count produced by the count procedure.
        /// </summary>
        public long COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES()
        {
            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES);
                cmd.CommandType = CommandType.StoredProcedure;
                long count = 0;
                // ExecuteScalar yields the first column of the first row. If no row comes back it
                // yields null, which Convert.ToInt64 turns into 0.
                count = Convert.ToInt64(cmd.ExecuteScalar());
                return count;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool CALCULA_PERIODOS_CIERRE(UnidadDto dto)
        {
            string lsQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_CALCULA_PERIODOS_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@FechaInicioGuarderia", SqlDbType.DateTime, dto.dFechaInicio));
                bool exec = false;
                // Returns true when the procedure finishes; the affected-row count plays no part
                // in the result.
                int rowsAffected = cmd.ExecuteNonQuery();
                exec = true;
                return exec;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - CALCULA_PERIODOS_CIERRE : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns all period rows for a month and year in the seven-column layout, as a list that
        /// is empty when nothing matches.
        /// </summary>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODO_POR_MES_ANIO(VigenciaDto dto)
        {

            string lsQuery = "";

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERIODO_POR_MES_ANIO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                SqlDataReader dr = cmd.ExecuteReader();
                List<PRE_VigenciaDerechoCierreDto> listaDtos = new List<PRE_VigenciaDerechoCierreDto>();
                while (dr.Read())
                {
                    PRE_VigenciaDerechoCierreDto dtoTmp;
                    int i = 0;
                    dtoTmp = new PRE_VigenciaDerechoCierreDto();
                    dtoTmp.iPeriodo = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iMes = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.iAnio = DBNullToNotNull.GetInt(dr, i++);
                    dtoTmp.bCerrado = DBNullToNotNull.GetBool(dr, i++);
                    dtoTmp.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.bNotificacionEnviada = DBNullToNotNull.GetBool(dr, i++);


                    listaDtos.Add(dtoTmp);
                }
                dr.Close();
                return listaDtos;


            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SP_SEARCH_PERIODO_POR_MES_ANIO : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Reads a start and an end date for the given period, month and year. Exactly one row is
        /// needed for a result; otherwise it returns null.
        /// </summary>
        public PRE_VigenciaDerechoCierreDto GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA(PRE_VigenciaDerechoCierreDto dto)
        {
            string lsQuery = "";
            try
            {
                PRE_VigenciaDerechoCierreDto dtoReturn = null;
                SqlCommand cmd = GetNewCommand(SP_GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                lsQuery = "EXEC usp_ReadRRE_VigengiaDerechosCierresInicioFinVigencia @p_iPeriodo = " + dto.iPeriodo + ", @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio + "";
                int cantResultados = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                // Only the two dates are filled on this instance; period, month, year and the
                // flags keep their defaults and are not copied from the input DTO.
                PRE_VigenciaDerechoCierreDto dtoTmp = new PRE_VigenciaDerechoCierreDto();
                while (dr.Read())
                {
                    int i = 0;
                    dtoTmp.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dtoTmp.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    cantResultados++;
                }
                dr.Close();
                // Example: one row returns the dates, while zero or two rows return null, the same
                // rule as GET_EXISTE_PERIODO.
                if (cantResultados == 1)
                    dtoReturn = dtoTmp;
                else
                {
                    dtoReturn = null;
                }
                return dtoReturn;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA : " + lsQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Método que obtiene la fecha del primer periodo de la primera y últimasa vigencias
        /// </summary>
        /// <returns></returns>
        public PRE_VigenciaDerechoCierreDto GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA()
        {
            // Parameterless overload: it calls the same procedure as the overload above but adds
            // no parameters at all.
            String sQuery = "";

            try
            {
                PRE_VigenciaDerechoCierreDto registroResultado = null;

                SqlCommand seqc = GetNewCommand(SP_GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA);
                seqc.CommandType = CommandType.StoredProcedure;
                
                sQuery = "EXEC usp_ReadRRE_VigengiaDerechosCierresInicioFinVigencia";

                Int32 iContador = 0;

                // The reader maps only the first two columns, start date and end date, on every
                // row it reads.
                SqlDataReader sdr = seqc.ExecuteReader();
                PRE_VigenciaDerechoCierreDto registro = new PRE_VigenciaDerechoCierreDto();
                while (sdr.Read())
                {
                    Int32 i = 0;
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);

                    iContador++;
                }
                sdr.Close();
                // The one-row rule applies here as well: any count other than 1 returns null, so
                // callers must check for null before using the dates.
                if (iContador == 1)
                    registroResultado = registro;
                else
                    registroResultado = null;

                return registroResultado;
            }
            catch (SqlException ex)
            {
                // Logs through the imported CommonLogger, the same logger the other methods reach
                // by its fully qualified name, and then rethrows.
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
