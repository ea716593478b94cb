/*
 * Reads and updates the records of closing periods for rights validity ("vigencia de derechos") by
 * running SQL Server stored procedures over the connection and transaction given to the base
 * class. Each public method follows one path: it gets a command for a procedure name, marks it as
 * a stored procedure, binds typed input parameters by name, executes it, and maps result columns
 * by position into DTOs or a boolean. The single-record readers return an object only when exactly
 * one row comes back, and the list readers return an empty list when there are no rows. Each
 * method also builds a readable text of the call that is used only when a SqlException is logged
 * and then rethrown. No method depends on another being called first.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Framework.Logger;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Clase que realiza operaciones de consulta/insert/update/delete en la base de datos
    /// referentes a RRE_VigengiaDerechosCierres
    /// </summary>
    public class RRE_VigengiaDerechosCierresDao : AbstractDao
    {
        /// <summary>
        /// Constructor para crear la instancia del objeto del tipo RRE_VigengiaDerechosCierresDao
        /// </summary>
        /// <param name="sqlConnection">Conexion de la base de datos</param>
        /// <param name="sqlTransaction">transaccion de la base de datos</param>
        public RRE_VigengiaDerechosCierresDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        
        /// <summary>
        /// Método para cerrar los periodos anteriores - SP_CIERRA_PERIODO_ANTERIOR
        /// </summary>
        private const String SP_CIERRA_PERIODO_ANTERIOR = "usp_ReadRRE_VigengiaDerechosCierresCierraPeriodos";
        /// <summary>
        /// Método para obtener el periodo vigente - SP_GET_PERIODO_VIGENTE
        /// </summary>
        /// <returns></returns>
        private const String SP_GET_PERIODO_VIGENTE = "usp_RRE_ReporteVigenciaDerechosActual";
        /// <summary>
        /// Método para verificar que se está cerrando el periodo solicitado - SP_VERIFICA_CIERRA_PERIODO
        /// </summary>
        /// <returns></returns>
        private const String SP_VERIFICA_CIERRA_PERIODO = "usp_ReadVigencias";
        /// <summary>
        /// Método para buscar los periodos - SP_SEARCH_CARGA_PERIODO
        /// </summary>
        /// <returns></returns>
        private const String SP_SEARCH_CARGA_PERIODO = "usp_ReadRRE_VigengiaDerechosCierresCargaPeriodo";
        /// <summary>
        /// Método que busca los periodos abiertos del mes solicitado - SP_SEARCH_PERIODOS_ABIERTOS_MES
        /// </summary>
        /// <returns></returns>
        private const String SP_SEARCH_PERIODOS_ABIERTOS_MES = "usp_ReadRRE_VigengiaDerechosCierresPerabiertosmes";
        /// <summary>
        /// Método que consulta el estado del mes indicado - SP_VERIFICA_MES
        /// </summary>
        /// <returns></returns>
        private const String SP_VERIFICA_MES = "usp_ReadRRE_VigengiaDerechoCierreCerrado";
        /// <summary>
        /// Método para cerrar el periodo especifico - SP_CIERRA_PERIODO_ESPECIFICO
        /// </summary>
        /// <returns></returns>
        private const String SP_CIERRA_PERIODO_ESPECIFICO = "conVigencias";
        /// <summary>
        /// Método que busca los periodos cerrados del mes solicitado - SP_SEARCH_PERIODOS_CERRADOS_MES
        /// </summary>
        /// <returns></returns>
        private const String SP_SEARCH_PERIODOS_CERRADOS_MES = "usp_ReadRRE_VigengiaDerechosCierresPerCerradosMes";
        /// <summary>
        /// Método que verifica que el mes anterior se encuentre cerrado - SP_VERIFICA_CIERRE_MES_ANTERIOR
        /// </summary>
        /// <returns></returns>
        private const String SP_VERIFICA_CIERRE_MES_ANTERIOR = "usp_ReadRREVigDerCierresPerAnt";
        /// <summary>
        /// Método que verifica si el periodo solicitado es posterior a la fecha de baja - SP_SEARCH_PERIODO_POSTERIOR_FECHA_BAJA
        /// </summary>
        /// <returns></returns>
        private const String SP_SEARCH_PERIODO_POSTERIOR_FECHA_BAJA = "usp_ReadRREVigPerPostFechBaja";
        /// <summary>
        /// Método que busca todos los periodos abiertos - SP_SEARCH_PERIODOS_ABIERTOS
        /// </summary>
        /// <returns></returns>
        private const String SP_SEARCH_PERIODOS_ABIERTOS = "usp_ReadRRE_VigengiaDerechosCierresPerabiertos";
        /// <summary>
        /// Método que actualiza el campo notificación enviada - SP_UPDATE_NOTIFICACION_ENVIADA
        /// </summary>
        /// <returns></returns>
        private const String SP_UPDATE_NOTIFICACION_ENVIADA = "usp_UpdateRRE_VigengiaDerechosCierres";
        /// <summary>
        /// Método que cuenta las registros de la tabla de la tabla que se mandó a llamar - SP_COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES
        /// </summary>
        /// <returns></returns>
        private const String SP_COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES = "usp_ReadRRE_VigengiaDerechosCierresCount";
        /// <summary>
        /// Método para ejecutar el SP que calcula los periodos de cierre de vigencia de derechos - SP_CALCULA_PERIODOS_CIERRE
        /// </summary>
        /// <returns></returns>
        private const String SP_CALCULA_PERIODOS_CIERRE = "sp_RRE_CalculaPeriodosCierresVigenciaDerechos";
        /// <summary>
        /// SP que sirve para obtener el estatus del periodo - SP_GET_EXISTE_PERIODO
        /// </summary>
        /// <returns></returns>
        private const String SP_GET_EXISTE_PERIODO = "usp_ReadPeriodoEstatus";
        /// <summary>
        /// Método para buscar el periodo por mes y año - SP_SEARCH_PERIODO_POR_MES_ANIO
        /// </summary>
        /// <returns></returns>
        private const String SP_SEARCH_PERIODO_POR_MES_ANIO = "usp_ReadRRE_VigengiaDerechosCierresMesAnio";
        /// <summary>
        /// Método para obtener la fecha del primer periodo de la primera y últimasa vigencias- SP_GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA
        /// </summary>
        /// <returns></returns>
        private const String SP_GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA = "usp_ReadRRE_VigengiaDerechosCierresInicioFinVigencia";


        /// <summary>
        /// Método que cierra los periodos anteriores
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase PRE_VigenciaDerechoCierreDto.</param>
        /// <returns>booleano de Verdadero si el alta fue exitosa, 
        /// falso en otro caso.</returns>
        public bool CIERRA_PERIODO_ANTERIOR(PRE_VigenciaDerechoCierreDto dto)
        {
            // Declared outside the try block so the catch block can write it to the log. It only
            // holds a readable rendering of the call; the server never receives this text.
            String sQuery = "";

            try
            {
                // The command text is the procedure name. Setting CommandType to StoredProcedure
                // makes ADO.NET call it as a procedure and pass the parameters below by name, not
                // build a SQL batch.
                SqlCommand seqc = GetNewCommand(SP_CIERRA_PERIODO_ANTERIOR);
                seqc.CommandType = CommandType.StoredProcedure;

                // Parameters bind by name, so their order here does not matter to SQL Server, but
                // each name must match one the procedure declares.
                seqc.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                // Built before the command runs, so an error raised while it executes is logged
                // with the full set of values that were sent.
                sQuery = SP_CIERRA_PERIODO_ANTERIOR + " @p_iPeriodo = " + dto.iPeriodo + ", @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio;

                bool bResultado = false;
                // The affected-row count is ignored. The method returns true whenever the call
                // completes, and a failure reaches the caller only as the rethrown SqlException,
                // so false is never returned.
                Int32 iResult = seqc.ExecuteNonQuery();
                bResultado = true;
                return bResultado;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught; any other exception type passes up without this log
                // entry. The entry holds the class and method name, the rendered call and the
                // server message, and the exception is then rethrown.
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - CIERRA_PERIODO_ANTERIOR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que obtiene el periodo vigente - SP_GET_PERIODO_VIGENTE
        /// </summary>
        /// <returns></returns>
        public PeriodoVigenteDto GET_PERIODO_VIGENTE()
        {
            String sQuery = "";

            try
            {
                // Stays null unless the exactly-one-row check below passes.
                PeriodoVigenteDto registroResultado = null;

                SqlCommand seqc = GetNewCommand(SP_GET_PERIODO_VIGENTE);
                seqc.CommandType = CommandType.StoredProcedure;

                // This procedure takes no parameters, so the log text is just its name.
                sQuery = SP_GET_PERIODO_VIGENTE;

                Int32 iContador = 0;

                SqlDataReader sdr = seqc.ExecuteReader();
                // A single DTO is created before the loop and reused, so each Read overwrites its
                // fields and after the loop it holds the last row read.
                PeriodoVigenteDto registro = new PeriodoVigenteDto();
                while (sdr.Read())
                {
                    Int32 i = 0;
                    // Columns are read by ordinal: 0 is the period, 1 the month, 2 the year. If
                    // the procedure's column order changes, these assignments silently take the
                    // wrong values.
                    registro.iPeriodo = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iMes = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iAnio = DBNullToNotNull.GetInt(sdr, i++);

                    // Counts rows so the check below can tell zero, one and several results apart.
                    iContador++;
                }
                // Closed before returning because a SqlConnection without MARS allows only one
                // open reader, and this DAO runs its next command on the same connection.
                sdr.Close();
                // Exactly one row is required. With zero rows the result is null. With two rows
                // iContador ends at 2, so the result is also null, even though the DTO holds the
                // second row's values.
                if (iContador == 1)
                    registroResultado = registro;
                else
                    registroResultado = null;

                return registroResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_PERIODO_VIGENTE : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que revisa si existe el periodo - SP_GET_EXISTE_PERIODO
        /// </summary>
        /// <returns></returns>
        public PRE_VigenciaDerechoCierreDto GET_EXISTE_PERIODO(PRE_VigenciaDerechoCierreDto dto)
        {
            String sQuery = "";

            try
            {
                // Null unless the procedure returns exactly one row.
                PRE_VigenciaDerechoCierreDto registroResultado = null;

                SqlCommand seqc = GetNewCommand(SP_GET_EXISTE_PERIODO);
                seqc.CommandType = CommandType.StoredProcedure;
                // Period, month and year identify the period. bCerrado is sent as a bit alongside
                // them, so the closed flag the caller sets is part of what the procedure receives.
                seqc.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                seqc.Parameters.Add(NewInputParameter("@p_bCerrado", SqlDbType.Bit, dto.bCerrado));

                // The boolean is rendered with .NET's True/False text, not as 1/0, so the logged
                // text shows the value as C# formats it.
                sQuery = SP_GET_EXISTE_PERIODO + " @p_iPeriodo = " + dto.iPeriodo + ", @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio + ", @p_bCerrado = " + dto.bCerrado;

                Int32 iContador = 0;

                SqlDataReader sdr = seqc.ExecuteReader();
                // One DTO is reused across rows, in the same way as GET_PERIODO_VIGENTE.
                PRE_VigenciaDerechoCierreDto registro = new PRE_VigenciaDerechoCierreDto();
                while (sdr.Read())
                {
                    Int32 i = 0;
                    // Seven columns are read in order: period, month, year, closed flag, start
                    // date, end date and notification-sent flag. The list searches below map the
                    // same seven-column layout.
                    registro.iPeriodo = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iMes = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iAnio = DBNullToNotNull.GetInt(sdr, i++);
                    registro.bCerrado = DBNullToNotNull.GetBool(sdr, i++);
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.bNotificacionEnviada = DBNullToNotNull.GetBool(sdr, i++);

                    iContador++;
                }
                sdr.Close();
                // Null means the procedure returned no rows or more than one; only a single match
                // is returned to the caller.
                if (iContador == 1)
                    registroResultado = registro;
                else
                    registroResultado = null;

                return registroResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_EXISTE_PERIODO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método qye verifica el cierre del periodo
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase VigenciaDto.</param>
        /// <returns>booleano de Verdadero si el alta fue exitosa, 
        /// falso en otro caso.</returns>
        public bool VERIFICA_CIERRA_PERIODO(VigenciaDto dto)
        {
            // Starts true and is returned unchanged when the procedure completes. The false set in
            // the catch block does not reach the caller because the exception is rethrown.
            bool iResultado = true; //Correcto la operación
            String sQuery = "";
            try
            {
                SqlCommand seqc = GetNewCommand(SP_VERIFICA_CIERRA_PERIODO);
                seqc.CommandType = CommandType.StoredProcedure;
                // Seven values from VigenciaDto are bound by name; the string keys go as VarChar.
                seqc.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                seqc.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                seqc.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                seqc.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                // The month goes as text from iMes.ToString() with no zero padding, so month 3 is
                // sent as "3". CIERRA_PERIODO_ESPECIFICO instead sends year plus a two-digit
                // month, such as the year digits followed by "03".
                seqc.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                seqc.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                seqc.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                // Each value is written into the log text, or the word null when the reference is
                // null, so a failed call shows exactly which keys were missing.
                sQuery = SP_VERIFICA_CIERRA_PERIODO + " @p_iOpcion = " + (dto.iOpcion != null ? dto.iOpcion.ToString() : "null")
                    + ", @p_cCveDelegacion = " + (dto.sCveDelegacion != null ? dto.sCveDelegacion : "null")
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad != null ? dto.sCveNumUnidad : "null")
                    + ", @p_cCveNumeroSala = " + (dto.sSala != null ? dto.sSala : "null")
                    + ", @p_cMesReporte = " + (dto.iMes != null ? dto.iMes.ToString() : "null")
                    + ", @p_iPeriodo = " + (dto.iPeriodo != null ? dto.iPeriodo.ToString() : "null")
                    + ", @p_cNSS = " + (dto.sNSS != null ? dto.sNSS : "null");
                // The row count is discarded; only completion without a SqlException matters for
                // the result.
                Int32 iResult = seqc.ExecuteNonQuery();

                return iResultado;
                
            }
            catch (SqlException ex)
            {
                iResultado = false;
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_CIERRA_PERIODO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que busca los periodos
        /// </summary>
        /// <returns></returns>
        public List<PeriodoVigenteDto> SEARCH_CARGA_PERIODO()
        {
            String sQuery = "";

            try
            {
                // Takes no parameters; the result is a list of value/description pairs.
                SqlCommand seqc = GetNewCommand(SP_SEARCH_CARGA_PERIODO);
                seqc.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_CARGA_PERIODO;

                SqlDataReader sdr = seqc.ExecuteReader();
                // Created before reading, so a procedure that returns no rows yields an empty
                // list, not null.
                List<PeriodoVigenteDto> lista = new List<PeriodoVigenteDto>();
                while (sdr.Read())
                {
                    // A new DTO is created for each row, so every list entry is independent. The
                    // single-record readers above reuse one object instead.
                    PeriodoVigenteDto registro;
                    Int32 i = 0;
                    registro = new PeriodoVigenteDto();
                    // Column 0 goes to sValor and column 1 to sDescripcion; both are read as
                    // strings.
                    registro.sValor = DBNullToNotNull.GetString(sdr, i++);
                    registro.sDescripcion = DBNullToNotNull.GetString(sdr, i++);

                    lista.Add(registro);
                }
                sdr.Close();
                // The reader is closed before the list is returned, which frees the connection for
                // the next command.
                return lista;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_CARGA_PERIODO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que busca los periodos abiertos del mes indicado
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase VigenciaDto.</param>
        /// <returns></returns>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODOS_ABIERTOS_MES(VigenciaDto dto)
        {
            String sQuery = "";

            try
            {
                SqlCommand seqc = GetNewCommand(SP_SEARCH_PERIODOS_ABIERTOS_MES);
                seqc.CommandType = CommandType.StoredProcedure;
                // Month and year go as Int parameters, so the procedure receives numbers, not
                // padded text.
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                // Rendered for the log only; the parameters above are what the procedure receives.
                sQuery = SP_SEARCH_PERIODOS_ABIERTOS_MES + " @p_iMes = " + (dto.iMes != null ? dto.iMes.ToString() : "null")
                    + ", @p_iAnio = " + (dto.iAnio != null ? dto.iAnio.ToString() : "null");


                SqlDataReader sdr = seqc.ExecuteReader();
                // Empty when the procedure returns no rows.
                List<PRE_VigenciaDerechoCierreDto> lista = new List<PRE_VigenciaDerechoCierreDto>();
                while (sdr.Read())
                {
                    PRE_VigenciaDerechoCierreDto registro;
                    Int32 i = 0;
                    // Fresh DTO per row, filled with the seven-column layout used by
                    // GET_EXISTE_PERIODO.
                    registro = new PRE_VigenciaDerechoCierreDto();
                    registro.iPeriodo = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iMes = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iAnio = DBNullToNotNull.GetInt(sdr, i++);
                    registro.bCerrado = DBNullToNotNull.GetBool(sdr, i++);
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.bNotificacionEnviada = DBNullToNotNull.GetBool(sdr, i++);

                    lista.Add(registro);
                }
                sdr.Close();
                // The caller receives every returned row, in the order the procedure produced
                // them.
                return lista;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_PERIODOS_ABIERTOS_MES : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que consulta el estado del mes indicado 
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase PRE_VigenciaDerechoCierreDto.</param>
        /// <returns></returns>
        public bool VERIFICA_MES(PRE_VigenciaDerechoCierreDto dto)
        {
            String sQuery = "";

            try
            {
                SqlCommand seqc = GetNewCommand(SP_VERIFICA_MES);
                seqc.CommandType = CommandType.StoredProcedure;
                // Year and month are the only inputs; no period number is sent.
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));

                sQuery = SP_VERIFICA_MES + " @p_iAnio = " + dto.iAnio + ", @p_iMes = " + dto.iMes;

                Boolean bResultado = false;
                
                 // The result comes from the count ExecuteNonQuery reports, not from a result set.
                 // Convert.ToBoolean turns any nonzero count into true, negative values included,
                 // and only zero gives false. A count of 1 returns true, and 0 returns false.
                 bResultado = Convert.ToBoolean(seqc.ExecuteNonQuery());
                
                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_MES : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método qye cierra los periodos específicos
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase PRE_VigenciaDerechoCierreDto.</param>
        /// <returns>booleano de Verdadero si el alta fue exitosa, 
        /// falso en otro caso.</returns>
        public bool CIERRA_PERIODO_ESPECIFICO(PRE_VigenciaDerechoCierreDto dto)
        {
            String sQuery = "";

            try
            {
                // Unlike the other methods, the procedure name here is not tied to this table's
                // naming; the procedure is driven by the option value sent below.
                SqlCommand seqc = GetNewCommand(SP_CIERRA_PERIODO_ESPECIFICO);
                seqc.CommandType = CommandType.StoredProcedure;

                // The option is fixed at 4 and sent as TinyInt. Delegation and unit keys come from
                // the shared Constants values, not from the DTO, so every call uses whatever those
                // globals hold at that moment.
                seqc.Parameters.Add(NewInputParameter("@Pi_Opcion", SqlDbType.TinyInt, 4));
                seqc.Parameters.Add(NewInputParameter("@Ps_CveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                seqc.Parameters.Add(NewInputParameter("@Ps_CveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                // The room and NSS parameters are sent as null; only the month and period vary
                // with the DTO.
                seqc.Parameters.Add(NewInputParameter("@Ps_CveNumeroSala", SqlDbType.VarChar, null));
                // Builds the report month as the year digits followed by a month formatted with
                // "0#": month 3 becomes "03" and month 11 stays "11", so a four-digit year gives a
                // six-character value.
                seqc.Parameters.Add(NewInputParameter("@Ps_MesReporte", SqlDbType.VarChar, dto.iAnio.ToString() + dto.iMes.ToString("0#")));
                // The period goes as TinyInt, so it must fit in 0 to 255 for the parameter to hold
                // it.
                seqc.Parameters.Add(NewInputParameter("@Pi_Periodo", SqlDbType.TinyInt, dto.iPeriodo));
                seqc.Parameters.Add(NewInputParameter("@Ps_NSS", SqlDbType.VarChar, null));

                // The log text names the procedure and option 4 directly, not through the
                // constant, and shows the same computed report month that was bound above.
                sQuery = "conVigencias @Pi_Opcion = 4, @Ps_CveDelegacion = " + (Constants.gsCveDelegacion != null ? Constants.gsCveDelegacion.ToString() : "null")
                    + ", @Ps_CveNumeroUnidad = " + (Constants.gsCveNumeroUnidad != null ? Constants.gsCveNumeroUnidad.ToString() : "null")
                    + ", @Ps_CveNumeroSala = null, @Ps_MesReporte = " + (dto.iAnio.ToString() + dto.iMes.ToString("0#") != null ? dto.iAnio.ToString() + dto.iMes.ToString("0#") : "null")
                    + ", @Pi_Periodo = " + dto.iPeriodo + ", @Ps_NSS = null, ";


                Boolean bResultado = false;
                // The row count is ignored; completing without an exception returns true.
                Int32 iResult = seqc.ExecuteNonQuery();
                bResultado = true;
                return bResultado;
            }
            catch (SqlException ex)
            {
                // Logs with the call text and rethrows, as in the other methods.
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - CIERRA_PERIODO_ANTERIOR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Método para buscar los periodos cerrados del mes indicado
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase VigenciaDto.</param>
        /// <returns></returns>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODOS_CERRADOS_MES(VigenciaDto dto)
        {
            String sQuery = "";

            try
            {
                // Same parameters and row mapping as SEARCH_PERIODOS_ABIERTOS_MES. Only the
                // procedure differs.
                SqlCommand seqc = GetNewCommand(SP_SEARCH_PERIODOS_CERRADOS_MES);
                seqc.CommandType = CommandType.StoredProcedure;
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                // Month and year are written into the log text, or null when absent.
                sQuery = SP_SEARCH_PERIODOS_CERRADOS_MES + " @p_iMes = " + (dto.iMes != null ? dto.iMes.ToString() : "null")
                    + ", @p_iAnio = " + (dto.iAnio != null ? dto.iAnio.ToString() : "null");


                SqlDataReader sdr = seqc.ExecuteReader();
                // Empty list when no rows match.
                List<PRE_VigenciaDerechoCierreDto> lista = new List<PRE_VigenciaDerechoCierreDto>();
                while (sdr.Read())
                {
                    PRE_VigenciaDerechoCierreDto registro;
                    Int32 i = 0;
                    // A new DTO per row, with columns read by ordinal 0 through 6.
                    registro = new PRE_VigenciaDerechoCierreDto();
                    registro.iPeriodo = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iMes = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iAnio = DBNullToNotNull.GetInt(sdr, i++);
                    registro.bCerrado = DBNullToNotNull.GetBool(sdr, i++);
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.bNotificacionEnviada = DBNullToNotNull.GetBool(sdr, i++);

                    lista.Add(registro);
                }
                sdr.Close();
                // The reader is closed before the list is returned.
                return lista;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_PERIODOS_CERRADOS_MES : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que verifica que el mes anterior se encuentre cerrado
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase PRE_VigenciaDerechoCierreDto.</param>
        /// <returns></returns>
        public bool VERIFICA_CIERRE_MES_ANTERIOR(PRE_VigenciaDerechoCierreDto dto)
        {
            String sQuery = "";

            try
            {
                // Month and year of the month being checked are sent as Int parameters.
                SqlCommand seqc = GetNewCommand(SP_VERIFICA_CIERRE_MES_ANTERIOR);
                seqc.CommandType = CommandType.StoredProcedure;
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                sQuery = SP_VERIFICA_CIERRE_MES_ANTERIOR + " @p_iMes = " + dto.iMes + ", @p_iAnio = " + dto.iAnio;

                // Stays false unless a row is found whose flag column is true.
                Boolean bResultado = false;

                SqlDataReader sdr = seqc.ExecuteReader();

                // Only the first row is examined; any further rows are left unread when the reader
                // closes.
                if (sdr.Read())
                {
                    // Reads column ordinal 3, the fourth column, as a boolean. With no rows, or a
                    // false value there, the method returns false.
                    if (DBNullToNotNull.GetBool(sdr, 3))//Si está cerrado
                        bResultado = true;

                }
                // Closed on the normal path before returning; the caller receives only the
                // boolean.
                sdr.Close();
                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_CIERRE_MES_ANTERIOR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que verifica si el periodo solicitado es posterior a la fecha de baja
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase VigenciaDto.</param>
        /// <returns></returns>
        public bool VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA(VigenciaDto dto)
        {
            String sQuery = "";
            // Starts true and becomes false only when the procedure returns no rows.
            Boolean bResultado = true;
            try
            {
                String mes;
                // Pads a one-digit month to two characters: month 7 becomes "07", while 10 to 12
                // are used as they are.
                if (dto.iMes < 10)
                    mes = dto.iMes.ToString().Trim().PadLeft(2, '0');
                else
                    mes = dto.iMes.ToString().Trim();

                SqlCommand seqc = GetNewCommand(SP_SEARCH_PERIODO_POSTERIOR_FECHA_BAJA);
                seqc.CommandType = CommandType.StoredProcedure;
                seqc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCurp));
                // dto.iAnio + mes concatenates an int and a string, so the result is the year
                // digits followed by the two-digit month, sent as VarChar.
                seqc.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iAnio + mes));
                // The period goes as an Int, unlike the TinyInt used by CIERRA_PERIODO_ESPECIFICO.
                seqc.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));

                // Calling ToString on sCurp means a null CURP raises NullReferenceException here.
                // That exception is not a SqlException, so the catch below neither logs it nor
                // handles it.
                sQuery = SP_SEARCH_PERIODO_POSTERIOR_FECHA_BAJA + " @p_cCURPNino = " + dto.sCurp.ToString()
                    + ", @p_cMesIngreso = " + dto.iAnio + mes
                    + ", @p_iPeriodo = " + dto.iPeriodo;

                SqlDataReader sdr = seqc.ExecuteReader();

                Int32 iContador = 0; ;
                // Only the number of rows matters; no column is read.
                while (sdr.Read())
                {
                    iContador++;
                }
                sdr.Close();
                // Any count of one or more keeps the result true, and zero turns it false. For
                // example, three rows returns true and no rows returns false.
                if (iContador == 0)
                    bResultado = false;

                return bResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que busca todos los periodos abiertos
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase VigenciaDto.</param>
        /// <returns></returns>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODOS_ABIERTOS(VigenciaDto dto)
        {
            String sQuery = "";

            try
            {
                // No parameters are bound, and sQuery is never assigned, so a logged failure shows
                // only the method name and the server message.
                SqlCommand seqc = GetNewCommand(SP_SEARCH_PERIODOS_ABIERTOS);
                seqc.CommandType = CommandType.StoredProcedure;

                SqlDataReader sdr = seqc.ExecuteReader();
                List<PRE_VigenciaDerechoCierreDto> lista = new List<PRE_VigenciaDerechoCierreDto>();
                // Maps each row with the same seven-column layout as the other period searches.
                while (sdr.Read())
                {
                    PRE_VigenciaDerechoCierreDto registro;
                    Int32 i = 0;
                    registro = new PRE_VigenciaDerechoCierreDto();
                    registro.iPeriodo = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iMes = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iAnio = DBNullToNotNull.GetInt(sdr, i++);
                    registro.bCerrado = DBNullToNotNull.GetBool(sdr, i++);
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.bNotificacionEnviada = DBNullToNotNull.GetBool(sdr, i++);

                    lista.Add(registro);
                }
                sdr.Close();
                // Empty list when there are no rows.
                return lista;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SEARCH_PERIODOS_ABIERTOS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que actualiza el campo notificación enviada
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase PRE_VigenciaDerechoCierreDto.</param>
        /// <returns>booleano de Verdadero si el alta fue exitosa, 
        /// falso en otro caso.</returns>
        public bool UPDATE_NOTIFICACION_ENVIADA(PRE_VigenciaDerechoCierreDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand seqc = GetNewCommand(SP_UPDATE_NOTIFICACION_ENVIADA);
                seqc.CommandType = CommandType.StoredProcedure;

                // All seven fields of the DTO are sent, not just the notification flag, so the
                // caller must pass a fully filled record. The procedure receives the dates and
                // closed flag as given.
                seqc.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
                // Dates go as DateTime parameters and the two flags as Bit.
                seqc.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                seqc.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dto.dFechaFin));
                seqc.Parameters.Add(NewInputParameter("@p_lCerrado", SqlDbType.Bit, dto.bCerrado));
                seqc.Parameters.Add(NewInputParameter("@p_lNotificacionEnviada", SqlDbType.Bit, dto.bNotificacionEnviada));

                Boolean bResultado = false;
                // The affected-row count is ignored, so the method returns true even when the
                // procedure changes no row.
                Int32 iResult = seqc.ExecuteNonQuery();
                bResultado = true;
                return bResultado;
            }
            catch (SqlException ex)
            {
                // sQuery is not assigned in this method, so the log entry carries only the method
                // name and error message.
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - UPDATE_NOTIFICACION_ENVIADA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que cuenta las registros de la tabla de la tabla que se mandó a llamar
        /// </summary>
        /// <returns></returns>
        public Int64 COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES()
        {
            String sQuery = "";
            try
            {
                SqlCommand seqc = GetNewCommand(SP_COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES);
                seqc.CommandType = CommandType.StoredProcedure;
                // Starts at zero before the scalar is converted.
                Int64 iResult = 0;

                // ExecuteScalar returns the first column of the first row. Convert.ToInt64 turns a
                // null reference, which ExecuteScalar returns when there are no rows, into 0, and
                // turns a numeric value such as 42 into 42L.
                iResult = Convert.ToInt64(seqc.ExecuteScalar());

                return iResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método para ejecutar el SP que calcula los periodos de cierre de vigencia de derechos
        /// </summary>
        /// <returns></returns>
        public bool CALCULA_PERIODOS_CIERRE(UnidadDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand seqc = GetNewCommand(SP_CALCULA_PERIODOS_CIERRE);
                seqc.CommandType = CommandType.StoredProcedure;
                // The only input is the start date taken from UnidadDto. Setting how many periods
                // to calculate is left to the procedure.
                seqc.Parameters.Add(NewInputParameter("@FechaInicioGuarderia", SqlDbType.DateTime, dto.dFechaInicio));

                Boolean bResultado = false;
                // The row count is discarded; the method returns true on completion and throws on
                // a SqlException.
                Int32 iResult = seqc.ExecuteNonQuery();
                bResultado = true;
                return bResultado;
            }
            catch (SqlException ex)
            {
                // sQuery is not assigned in this method, so the log holds the method name and the
                // server message.
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - CALCULA_PERIODOS_CIERRE : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Método para buscar los periodos por el anio y el mes
        /// </summary>
        /// <param name="dto">Objeto data transfer object de la clase VigenciaDto.</param>
        /// <returns></returns>
        public List<PRE_VigenciaDerechoCierreDto> SEARCH_PERIODO_POR_MES_ANIO(VigenciaDto dto)
        {
            String sQuery = "";

            try
            {
                // Month and year are sent as Int parameters. No log text is built, so a failure
                // logs an empty call string.
                SqlCommand seqc = GetNewCommand(SP_SEARCH_PERIODO_POR_MES_ANIO);
                seqc.CommandType = CommandType.StoredProcedure;
                seqc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                seqc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                SqlDataReader sdr = seqc.ExecuteReader();
                // Returns an empty list when no period matches the month and year.
                List<PRE_VigenciaDerechoCierreDto> lista = new List<PRE_VigenciaDerechoCierreDto>();
                while (sdr.Read())
                {
                    PRE_VigenciaDerechoCierreDto registro;
                    Int32 i = 0;
                    // One DTO per row, with columns read by ordinal in the seven-column order
                    // shared with the other searches.
                    registro = new PRE_VigenciaDerechoCierreDto();
                    registro.iPeriodo = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iMes = DBNullToNotNull.GetInt(sdr, i++);
                    registro.iAnio = DBNullToNotNull.GetInt(sdr, i++);
                    registro.bCerrado = DBNullToNotNull.GetBool(sdr, i++);
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.bNotificacionEnviada = DBNullToNotNull.GetBool(sdr, i++);


                    lista.Add(registro);
                }
                sdr.Close();
                // The reader is closed before returning, which leaves the connection free for
                // later commands.
                return lista;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - SP_SEARCH_PERIODO_POR_MES_ANIO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Método que obtiene la fecha del primer periodo de la primera y últimasa vigencias
        /// </summary>
        /// <returns></returns>
        public PRE_VigenciaDerechoCierreDto GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA()
        {
            String sQuery = "";

            try
            {
                // Null unless exactly one row is returned.
                PRE_VigenciaDerechoCierreDto registroResultado = null;

                SqlCommand seqc = GetNewCommand(SP_GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA);
                seqc.CommandType = CommandType.StoredProcedure;
                
                // The log text adds an EXEC prefix and repeats the procedure name as a literal;
                // the command itself uses the constant.
                sQuery = "EXEC usp_ReadRRE_VigengiaDerechosCierresInicioFinVigencia";

                Int32 iContador = 0;

                SqlDataReader sdr = seqc.ExecuteReader();
                // Reused across rows. Only the two date fields are set, so the other fields keep
                // the defaults of a new DTO.
                PRE_VigenciaDerechoCierreDto registro = new PRE_VigenciaDerechoCierreDto();
                while (sdr.Read())
                {
                    Int32 i = 0;
                    // Column 0 is the start date and column 1 the end date.
                    registro.dFechaInicio = DBNullToNotNull.GetDateTime(sdr, i++);
                    registro.dFechaFin = DBNullToNotNull.GetDateTime(sdr, i++);

                    iContador++;
                }
                sdr.Close();
                // Same exactly-one-row rule as the other single-record readers: no rows or several
                // rows give null.
                if (iContador == 1)
                    registroResultado = registro;
                else
                    registroResultado = null;

                return registroResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("RRE_VigengiaDerechosCierresDao - GET_FECHA_PRIMER_VIGENCIA_ULTIMA_VIGENCIA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
