/*
 * Reads and writes a child's weight and height measurement records through stored procedures,
 * sharing the connection and transaction passed to the constructor. Every method follows the same
 * path: it asks AbstractDao for a command, sets it to StoredProcedure, adds input parameters taken
 * from a DTO, and builds a text copy of the call that is used only in the error log. Read methods
 * then map each row into a NinoTallaPesoDto or NinoTallaPesoExtendedDto, either by column position
 * or by column name, so the columns each procedure returns must keep the order or aliases used
 * here. Write methods return true once ExecuteNonQuery returns without throwing. On a SqlException
 * each method logs the call text and the message through CommonLogger before rethrowing.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Clase que implementa los metodos de acceso a datos de la clase NinoTallaPesoDto
    /// </summary>
    public class NinoTallaPesoDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names, one per public method. Each is passed to GetNewCommand and also
        /// becomes the first word of that method's log text.
        /// </summary>
        private const string SP_SEARCH_NINO_TALLA_PESO_POR_CURP = "usp_ReadNinoTallaPeso";
        private const string SP_SEARCH_REPORTE_CONTROL_PESO = "usp_ReadNinoTallaPesoNino";
        private const string SP_GET_FECHA_MEDICION = "usp_ReadNinosTallaPesoFechaMedicion";
        private const string SP_DELETE_NINO_TALLA_PESO = "usp_DeleteNinoTallaPeso";
        private const string SP_INSERT_NINO_TALLA_PESO = "usp_CreateNinoTallaPeso";
        private const string SP_UPDATE_NINO_TALLA_PESO = "usp_UpdateNinoTallaPeso";
        private const string SP_SEARCH_NINO_TALLA_PESO_POR_MES = "usp_ReadNinosByMes";
        private const string SP_REPORTE_ALTERACION_PESO = "usp_ReadAlteracionPeso";
        private const string SP_SEARCH_ALARMA_PESO_TALLA = "usp_ReadAlarmaPesoyTalla2";

       

        private const string SP_SEARCH_RELACION_MEN_MEDICION = "usp_ReadAlarmaPTRepM";
        private const string SP_SEARCH_RELACION_SEM_ALT = "usp_ReadAlarmaPTRepS";
        private const string SP_SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006 = "usp_ReadEvaluacionCatPesoTallaOMSPeso";
        private const string SP_READ_RELACION_MEN_REVALORACION_MES = "usp_ReadRelMenRevaloracionMed";
        #region SYNC
        /// <summary>
        /// Procedure names for the sync pair: the first reads rows to synchronize and the second
        /// marks one of them, identified by CURP and measurement date.
        /// </summary>
        private const string SP_SEARCH_NINO_TALLA_PESO_SYNC = "usp_ReadSyncNinosTallaPeso";
        private const string SP_UPDATE_NINO_TALLA_PESO_SYNC = "usp_UpdateSyncNinosTallaPeso";
        #endregion
        #region PUBLIC_METHODS

        /// <summary>
        /// Constructor de la clase NinoTallaPesoDao
        /// </summary>
        /// <param name="sqlConnection">conexion sql</param>
        /// <param name="sqlTransaction">Transaccion</param>
        public NinoTallaPesoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        /// <summary>
        /// Método que consulta la información de las tablas de Nino_TallaPeso que no están sincronizadas. 
        /// </summary>
        public List<NinoTallaPesoDto> SEARCH_NINO_TALLA_PESO_SYNC()
        {

            // Holds the text written to the log on failure. It is set right after the command is
            // created, so any logged error from executing the reader names this procedure.
            String sql = "";

            // The command is created before the try block, so an error raised while creating it is
            // not logged by this method's catch.
            SqlCommand comm = base.GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_SYNC);
            comm.CommandType = CommandType.StoredProcedure;
            sql = SP_SEARCH_NINO_TALLA_PESO_SYNC;

            int count = 0;

            // Declared outside the try so the finally block can still see it and close it when
            // mapping a row throws.
            SqlDataReader reader = null;
            try
            {
                reader = comm.ExecuteReader();

                List<NinoTallaPesoDto> lista = new List<NinoTallaPesoDto>();

                while (reader.Read())
                {
                    NinoTallaPesoDto ninoTallaPeso;
                    // Position counter that walks the columns 0 through 10. The procedure must
                    // return these eleven columns in exactly this order; moving one shifts every
                    // later field onto the wrong column or type.
                    int index = 0;
                    ninoTallaPeso = new NinoTallaPesoDto();
                    ninoTallaPeso.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    ninoTallaPeso.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    ninoTallaPeso.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    ninoTallaPeso.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, index++);
                    ninoTallaPeso.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    ninoTallaPeso.sAcciones = DBNullToNotNull.GetString(reader, index++);
                    ninoTallaPeso.iTallaPeso = DBNullToNotNull.GetInt(reader, index++);
                    ninoTallaPeso.iTipoTalla = DBNullToNotNull.GetInt(reader, index++);
                    // The two indicator keys are read with GetInt16, so positions 8 and 9 must
                    // come back as 16-bit values to match these calls.
                    ninoTallaPeso.iCveIndPeso = DBNullToNotNull.GetInt16(reader, index++);
                    ninoTallaPeso.iCveIndTalla = DBNullToNotNull.GetInt16(reader, index++);
                    // Position 10 fills nPC; this is the only read in the class that gets nPC
                    // through the positional GetDecimal helper instead of testing the PC column
                    // for DBNull by name.
                    ninoTallaPeso.nPC = DBNullToNotNull.GetDecimal(reader, index++);
                    
                    lista.Add(ninoTallaPeso);
                    count++;
                }

                return lista;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_SYNC : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Runs on both success and failure. The IsClosed check skips the call when the
                // reader is already closed, and the null check covers the case where ExecuteReader
                // itself threw.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }
        /// <summary>
        /// Consume el SP: usp_UpdateSyncNinosTallaPeso, para actualizar la bandera de la tabla SINC_Nino_TallaPeso. 
        /// </summary>
        /// <param name="dto">Parámetros a actualizar.</param>
        /// <returns>Indica si el método se ejecutó correctamente.</returns>
        public bool UPDATE_NINO_TALLA_PESO_SYNC(NinoTallaPesoDto dto)
        {
            String sqlParams = "";

            try
            {
                // Unlike the sync read, the command is created inside the try here, so a
                // SqlException raised while creating it is also caught and logged.
                SqlCommand comm = base.GetNewCommand(SP_UPDATE_NINO_TALLA_PESO_SYNC);
                comm.CommandType = CommandType.StoredProcedure;

                // The CURP is sent as SqlDbType.Char, a fixed-length type, while the other methods
                // in this class send it as VarChar.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_CURPNino", SqlDbType.Char, dto.sCURPNino));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_FechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));

                // Only the short date is written to the log, so two calls whose dFechaMedicion
                // differs only in time of day look identical in the log, even though the full
                // DateTime is sent to the parameter.
                sqlParams = "usp_UpdateSyncNinosTallaPeso  @p_CURPNino = " + dto.sCURPNino +
                    " @p_FechaMedicion = " + dto.dFechaMedicion.ToShortDateString();

                Boolean resp = false;

                // The affected-row count is not examined, so the method returns true even when no
                // row matched the CURP and date. The result only means the procedure ran without a
                // SqlException.
                int count = comm.ExecuteNonQuery();

                resp = true;

                return resp;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - UPDATE_NINO_TALLA_PESO_SYNC : " + sqlParams + " | Error: " + ex.Message);
                // Unlike the other methods, this one wraps the error in a plain Exception carrying
                // the same text. A caller that filters on SqlException will not catch errors from
                // this method.
                throw new Exception("NinoTallaPesoDao - UPDATE_NINO_TALLA_PESO_SYNC : " + sqlParams + " | Error: " + ex.Message);
            }
        }
                /// <summary>
        /// Obtiene una listado de résultados basados en el curp de un niño.
        /// </summary>
        /// <param name="dto">Curp del nino</param>
        /// <returns>Listado de resultados.</returns>
        public List<NinoTallaPesoDto> SEARCH_NINO_TALLA_PESO_POR_CURP(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_POR_CURP);
                comm.CommandType = CommandType.StoredProcedure;

                // The CURP is the only filter. When it is null the log text shows the word null,
                // while the parameter receives whatever NewInputParameter produces for a null
                // value.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                sql = SP_SEARCH_NINO_TALLA_PESO_POR_CURP + " @p_cCurpNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoDto> resultados = new List<NinoTallaPesoDto>();

                // Eight positional columns, 0 through 7. nPC, observations beyond position 4, and
                // the indicator keys are not read here, so they keep the DTO's defaults.
                while (reader.Read())
                {
                    NinoTallaPesoDto result;
                    int index = 0;
                    result = new NinoTallaPesoDto();
                    result.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    result.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, index++);
                    result.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    result.sAcciones = DBNullToNotNull.GetString(reader, index++);
                    result.iTallaPeso = DBNullToNotNull.GetInt(reader, index++);
                    result.iTipoTalla = DBNullToNotNull.GetInt(reader, index++);

                    resultados.Add(result);
                }
                // Closed before returning. On a single connection an open reader blocks the next
                // command that runs through the same connection and transaction.
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_POR_CURP : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene el reporte de control de peso de un niño.
        /// </summary>
        public List<NinoTallaPesoExtendedDto> SEARCH_REPORTE_CONTROL_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_REPORTE_CONTROL_PESO);
                comm.CommandType = CommandType.StoredProcedure;

                // Same single CURP parameter as the plain search, but this procedure returns the
                // report columns read by alias below.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                sql = SP_SEARCH_REPORTE_CONTROL_PESO + " @p_cCurpNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                // Rows are mapped by column alias, not position, so the procedure can change
                // column order freely. Renaming an alias such as FECHA_M or EVAL_T would break the
                // matching read here.
                while (reader.Read())
                {
                    NinoTallaPesoExtendedDto result;
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                    result.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, "FECHA_M");
                    result.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, "FECHA_N");
                    result.sEdad = DBNullToNotNull.GetString(reader, "EDAD");
                    result.sMesesCumplidos = DBNullToNotNull.GetString(reader, "MESES");
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, "PESO");
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, "TALLA");
                    result.nImc = DBNullToNotNull.GetDecimal(reader, "IMC");
                    // PC is tested for DBNull directly so a missing head-circumference value stays
                    // null instead of becoming a number. A row with PC NULL yields nPC == null,
                    // and a row with PC 34.5 yields 34.5.
                    result.nPC = (DBNull.Value.Equals(reader["PC"]) == true) ? (Decimal?)null : Convert.ToDecimal(reader["PC"]);
                    // The evaluation columns EVAL_P and EVAL_T are text and go into the string
                    // fields sPeso and sTalla, not the numeric nPeso and nTalla.
                    result.sPeso = DBNullToNotNull.GetString(reader, "EVAL_P");
                    result.sTalla = DBNullToNotNull.GetString(reader, "EVAL_T");
                    result.sAcciones = DBNullToNotNull.GetString(reader, "ACCIONES");
                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_REPORTE_CONTROL_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Método que obtiene la medición de un nino en una fecha.
        /// </summary>
        public NinoTallaPesoDto GET_FECHA_MEDICION(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {
                // Stays null unless exactly one row comes back. This method never returns a partly
                // filled DTO for zero rows.
                NinoTallaPesoDto result = null;

                SqlCommand comm = base.GetNewCommand(SP_GET_FECHA_MEDICION);
                comm.CommandType = CommandType.StoredProcedure;

                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // The CURP and the full measurement DateTime select the record. The time part is
                // sent as well, even though only the short date appears in the log text.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));

                sql = SP_GET_FECHA_MEDICION + " @p_cCurpNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString();

                int count = 0;

                SqlDataReader reader = comm.ExecuteReader();
                // One DTO is reused for every row, so each row overwrites the previous values. The
                // count below decides whether that object is returned at all.
                NinoTallaPesoDto resultado = new NinoTallaPesoDto();

                while (reader.Read())
                {
                    int index = 0;
                    resultado.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    resultado.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    resultado.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    resultado.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, index++);
                    resultado.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    resultado.sAcciones = DBNullToNotNull.GetString(reader, index++);
                    resultado.iTallaPeso = DBNullToNotNull.GetInt(reader, index++);
                    resultado.iTipoTalla = DBNullToNotNull.GetInt(reader, index++);
                    // After eight positional columns, PC is read by name and kept nullable, so the
                    // result set must contain a column named PC.
                    resultado.nPC = (DBNull.Value.Equals(reader["PC"]) == true) ? (decimal?)null : Convert.ToDecimal(reader["PC"]);
                    count++;
                }
                reader.Close();
                // Exactly one row is required. With zero rows, or with two rows for the same CURP
                // and date, count is 0 or 2 and the method returns null, even though in the second
                // case resultado holds the last row's values.
                if (count == 1)
                {
                    result = resultado;
                }
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - GET_FECHA_MEDICION : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Elimna la información en la tabla Nino_Talla_Peso
        /// </summary>
        public bool DELETE_NINO_TALLA_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_DELETE_NINO_TALLA_PESO);
                comm.CommandType = CommandType.StoredProcedure;

                // The child's CURP and the measurement DateTime are the two values the delete
                // procedure receives to pick the record.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar,
                    dto.sCURPNino));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime,
                    dto.dFechaMedicion));

                sql = SP_DELETE_NINO_TALLA_PESO + " @p_cCurpNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString();
                Boolean resp = false;

                // The affected-row count is not examined. Deleting a record that does not exist
                // still returns true, as long as the procedure raises no error.
                int count = comm.ExecuteNonQuery();

                resp = true;


                return resp;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - DELETE_NINO_TALLA_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserta la información en la tabla Nino_Talla_Peso
        /// </summary>
        /// <param name="dto">Datos de la medición</param>
        public bool INSERT_NINO_TALLA_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_INSERT_NINO_TALLA_PESO);
                comm.CommandType = CommandType.StoredProcedure;

                // Nine input parameters are sent. Note that @p_iTipoPeso is bound from iTallaPeso
                // and @p_iTipoTalla from iTipoTalla, so the weight-type code travels in the field
                // named iTallaPeso.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar,
                    dto.sCURPNino));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_nPeso", SqlDbType.Decimal,
                    dto.nPeso));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_nTalla", SqlDbType.Decimal,
                    dto.nTalla));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime,
                    dto.dFechaMedicion));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar,
                    dto.sObservaciones));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cAcciones", SqlDbType.VarChar,
                    dto.sAcciones));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoPeso", SqlDbType.Int,
                    dto.iTallaPeso));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoTalla", SqlDbType.Int,
                    dto.iTipoTalla));
                // nPC may be null here. It is passed to NewInputParameter as is, and the procedure
                // decides how a null head circumference is stored.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_nPC", SqlDbType.Decimal,
                    dto.nPC));

                // Log text only. A null nPC prints as an empty string after @p_nPC because
                // Nullable ToString returns "" when there is no value, and a null sAcciones also
                // concatenates as empty. A null CURP or sObservaciones prints the word null
                // instead.
                sql = SP_INSERT_NINO_TALLA_PESO + " @p_cCurpNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_nPeso = " + dto.nPeso.ToString() +
                    ", @p_nTalla = " + dto.nTalla.ToString() +
                    ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString() +
                    ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) +
                    ", @p_cAcciones = " + dto.sAcciones +
                    ", @p_iTipoPeso = " + dto.iTallaPeso.ToString() +
                    ", @p_iTipoTalla = " + dto.iTipoTalla.ToString() +
                    ", @p_nPC = " + dto.nPC.ToString();
                // Executed after the log text is built, so a SqlException from the insert is
                // logged with every parameter value.
                int count = comm.ExecuteNonQuery();
                Boolean resp = false;
                resp = true;
                return resp;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - INSERT_NINO_TALLA_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Actualiza la información en la tabla Nino_Talla_Peso
        /// </summary>
        public bool UPDATE_NINO_TALLA_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {

                SqlCommand comm = base.GetNewCommand(SP_UPDATE_NINO_TALLA_PESO);
                comm.CommandType = CommandType.StoredProcedure;

                // Sends the same nine parameters, bound from the same DTO fields, as the insert.
                // Which of them locate the existing row is decided inside the procedure.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar,
                    dto.sCURPNino));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_nPeso", SqlDbType.Decimal,
                    dto.nPeso));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_nTalla", SqlDbType.Decimal,
                    dto.nTalla));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime,
                    dto.dFechaMedicion));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar,
                    dto.sObservaciones));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cAcciones", SqlDbType.VarChar,
                    dto.sAcciones));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoPeso", SqlDbType.Int,
                    dto.iTallaPeso));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoTalla", SqlDbType.Int,
                    dto.iTipoTalla));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_nPC", SqlDbType.Decimal,
                    dto.nPC));

                sql = SP_UPDATE_NINO_TALLA_PESO + " @p_cCurpNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_nPeso = " + dto.nPeso.ToString() +
                    ", @p_nTalla = " + dto.nTalla.ToString() +
                    ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString() +
                    ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) +
                    ", @p_cAcciones = " + dto.sAcciones +
                    ", @p_iTipoPeso = " + dto.iTallaPeso.ToString() +
                    ", @p_iTipoTalla = " + dto.iTipoTalla.ToString() +
                    ", @p_nPC = " + dto.nPC.ToString();

                // As with the insert, the affected-row count is not examined, so true is returned
                // even when no row was updated.
                int count = comm.ExecuteNonQuery();

                Boolean resp = false;

                resp = true;

                return resp;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - UPDATE_NINO_TALLA_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Retorna una lista con los niños por mes y por un rango de fechas.
        /// </summary>
        /// <param name="dto">Parametros</param>
        /// <returns>Lista de resultados.</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_NINO_TALLA_PESO_POR_MES(NinoTallaPesoExtendedDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_POR_MES);
                comm.CommandType = CommandType.StoredProcedure;

                // Filters by a month value sent as text plus a start and end date taken from
                // dFechaInicio and dFechaFin.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cMes", SqlDbType.VarChar,
                    dto.sMes));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dInicioMes", SqlDbType.DateTime,
                    dto.dFechaInicio));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFinMes", SqlDbType.DateTime,
                    dto.dFechaFin));

                sql = SP_SEARCH_NINO_TALLA_PESO_POR_MES + " @p_cMes = " +
                    (dto.sMes == null ? "null" : dto.sMes) +
                    ", @p_dInicioMes = " + dto.dFechaInicio.ToShortDateString() +
                    ", @p_dFinMes = " + dto.dFechaFin.ToShortDateString();

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                // Mapped by alias. FEC_UM fills dFechaMedicion and FEC_P fills dFechaProgramada;
                // the _MA suffix columns fill the peso, talla and PC fields.
                while (reader.Read())
                {
                    NinoTallaPesoExtendedDto result;
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                    result.sCURPNino = DBNullToNotNull.GetString(reader, "CURPNINO");
                    result.sNombreNino = DBNullToNotNull.GetString(reader, "NOMBRE");
                    result.sSala = DBNullToNotNull.GetString(reader, "SALA");
                    result.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, "FEC_UM");
                    result.dFechaProgramada = DBNullToNotNull.GetDateTime(reader, "FEC_P");
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, "PESO_MA");
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, "TALLA_MA");
                    result.nImc = DBNullToNotNull.GetDecimal(reader, "IMC");
                    // Unlike the control report, a NULL PC_MA becomes Decimal.Zero here, not null.
                    // A child with no head-circumference value appears with nPC = 0, which a
                    // caller cannot tell apart from a measured zero.
                    result.nPC = (DBNull.Value.Equals(reader["PC_MA"]) == true) ? 
                        Decimal.Zero : Convert.ToDecimal(reader["PC_MA"]);


                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_POR_MES : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene el reporte de alteración de talla y peso entre fechas y por grupo de edad.
        /// </summary>
        /// <param name="dto">Objeto Nino Talla Peso Extended</param>
        /// <returns>Lista de Nino Talla Peso Extended</returns>
        public List<NinoTallaPesoExtendedDto> REPORTE_ALTERACION_PESO(NinoTallaPesoExtendedDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_REPORTE_ALTERACION_PESO);
                comm.CommandType = CommandType.StoredProcedure;

                // Parameters are added dates first and month last, the reverse of the per-month
                // search. For a stored procedure, SqlClient matches parameters by name, so the
                // order of the Add calls does not matter.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaInicial", SqlDbType.DateTime,
                    dto.dFechaInicio));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaFinal", SqlDbType.DateTime,
                    dto.dFechaFin));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar,
                    dto.sMes));

                sql = SP_REPORTE_ALTERACION_PESO + " @p_dFechaInicial = " +
                    dto.dFechaInicio.ToShortDateString() +
                    ", @p_dFechaFinal = " +
                    dto.dFechaFin.ToShortDateString() +
                    ", @p_cMesIngreso = " +
                    (dto.sMes == null ? "null" : dto.sMes);

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                // Eight positional columns. Talla comes at position 3 before peso at position 4,
                // and iTipoTalla at 6 before iTallaPeso at 7; this order differs from the other
                // reads, so copying a mapping block from another method would swap those values.
                while (reader.Read())
                {
                    NinoTallaPesoExtendedDto result;
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                    result.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    result.sSala = DBNullToNotNull.GetString(reader, index++);
                    // Position 2 fills nPesoPerinatal, a field no other method in this class
                    // reads.
                    result.nPesoPerinatal = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    result.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, index++);
                    result.iTipoTalla = DBNullToNotNull.GetInt(reader, index++);
                    result.iTallaPeso = DBNullToNotNull.GetInt(reader, index++);

                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - REPORTE_ALTERACION_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene las alarmas peso y talla en fecha actual.
        /// </summary>
        /// <returns>Lista de Nino Talla Peso Extended</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_ALARMA_PESO_TALLA()
        {
            String sql = "";
            try
            {
                // Takes no parameters. Any date the procedure filters on is chosen inside the
                // procedure, not by the caller.
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_ALARMA_PESO_TALLA);
                comm.CommandType = CommandType.StoredProcedure;

                sql = SP_SEARCH_ALARMA_PESO_TALLA;

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                while (reader.Read())
                {
                    NinoTallaPesoExtendedDto result;
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                    result.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    result.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    result.sSala = DBNullToNotNull.GetString(reader, index++);
                    // The last-measurement date is read by its alias FEC_UM and kept nullable, so
                    // a child with no measurement gets null instead of a default date.
                    result.dFechaUltimaMedicion = (DBNull.Value.Equals(reader["FEC_UM"]) == true) ? (DateTime?)null : Convert.ToDateTime(reader["FEC_UM"]);
                    // Moves the position counter past the date column so the next two reads land
                    // on positions 4 and 5. Without this step sPeso would be read from position 3,
                    // the date column.
                    index++;
                    result.sPeso = DBNullToNotNull.GetString(reader, index++);
                    // The peso and talla alarms arrive as text and fill the string fields sPeso
                    // and sTalla.
                    result.sTalla = DBNullToNotNull.GetString(reader, index++);


                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_ALARMA_PESO_TALLA : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene las alarmas mensuales de medición en fecha actual.
        /// </summary>
        /// <returns>Lista de Nino Talla Peso Extended</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_RELACION_MEN_MEDICION()
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_RELACION_MEN_MEDICION);
                comm.CommandType = CommandType.StoredProcedure;

                sql = SP_SEARCH_RELACION_MEN_MEDICION;

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                // This first instance is discarded as soon as a row is read. It is only the value
                // left in the variable when there are no rows, and it is never added to the list.
                NinoTallaPesoExtendedDto result = new NinoTallaPesoExtendedDto();

                while (reader.Read())
                {
                    int index = 0;
                    // A fresh object is needed for each row. The list stores references, so
                    // reusing one instance would make every entry show the last row's values.
                    result = new NinoTallaPesoExtendedDto();
                    // Seven positional columns, 0 through 6: name, room, last and scheduled dates,
                    // then weight, height and BMI.
                    result.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    result.sSala = DBNullToNotNull.GetString(reader, index++);
                    result.dFechaUltimaMedicion = DBNullToNotNull.GetDateTime(reader, index++);
                    result.dFechaProgramada = DBNullToNotNull.GetDateTime(reader, index++);
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nImc = DBNullToNotNull.GetDecimal(reader, index++);

                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_RELACION_MEN_MEDICION : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Obtiene una lista de alarmas semanales de medición.
        /// La diferencia es que se reciben fechas de periodo.
        /// </summary>
        /// <param name="dto">Objeto Nino Talla Peso Extendido</param>
        /// <returns>Lista de Nino Talla Peso Extendidos</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_RELACION_SEMANAL(NinoTallaPesoExtendedDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_RELACION_SEM_ALT);
                comm.CommandType = CommandType.StoredProcedure;

                // The start and end dates of the period are the only inputs; unlike the monthly
                // list, this procedure receives the range from the caller.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaInicial", SqlDbType.DateTime,
                    dto.dFechaInicio));
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaFinal", SqlDbType.DateTime,
                    dto.dFechaFin));

                sql = SP_SEARCH_RELACION_SEM_ALT + " @p_dFechaInicial = " +
                    dto.dFechaInicio.ToShortDateString() +
                    ", @p_dFechaFinal = " +
                    dto.dFechaFin.ToShortDateString();

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                // Ten positional columns, 0 through 9. The separate weight and height action texts
                // come at positions 7 and 8, and a bit column read as bool comes at position 9.
                while (reader.Read())
                {
                    NinoTallaPesoExtendedDto result;
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                    result.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    result.sSala = DBNullToNotNull.GetString(reader, index++);
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nImc = DBNullToNotNull.GetDecimal(reader, index++);
                    result.iTallaPeso = DBNullToNotNull.GetInt(reader, index++);
                    result.iTipoTalla = DBNullToNotNull.GetInt(reader, index++);
                    result.sAccionesP = DBNullToNotNull.GetString(reader, index++);
                    result.sAccionesT = DBNullToNotNull.GetString(reader, index++);
                    // The last column is read with GetBool, so the procedure must return a value
                    // the helper can read as a boolean at position 9.
                    result.bMayor2A = DBNullToNotNull.GetBool(reader, index++);

                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao -  SEARCH_RELACION_SEMANAL: " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene la relación de un mes que requieren revaloración.
        /// </summary>
        /// <param name="ninoDto">Nino Talla Peso Extended</param>
        /// <returns>Lista de Nino Talla Peso Extended</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_REL_MENSUAL_REVALORACION(NinoTallaPesoExtendedDto ninoDto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_READ_RELACION_MEN_REVALORACION_MES);
                comm.CommandType = CommandType.StoredProcedure;

                // The only filter is the scheduled date taken from dFechaProgramada; the other DTO
                // fields are ignored.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_dFec_Prog", SqlDbType.DateTime,
                    ninoDto.dFechaProgramada));

                sql = SP_READ_RELACION_MEN_REVALORACION_MES + " @p_dFec_Prog = " +
                    ninoDto.dFechaProgramada.ToShortDateString();

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto> resultados =
                    new List<NinoTallaPesoExtendedDto>();

                // Like the monthly measurement list, this initial object is replaced on the first
                // row and never added to the result.
                NinoTallaPesoExtendedDto result = new NinoTallaPesoExtendedDto();

                // Three positional columns per row: name, room, and scheduled date.
                while (reader.Read())
                {
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                    result.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    result.sSala = DBNullToNotNull.GetString(reader, index++);
                    result.dFechaProgramada = DBNullToNotNull.GetDateTime(reader, index++);

                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_REL_MENSUAL_REVALORACION : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene una listado de résultados basados en el curp de un niño.
        /// </summary>
        /// <param name="dto">Curp del nino</param>
        /// <returns>Listado de resultados.</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006(NinoTallaPesoDto dto)
        {
            String sql = "";

            try
            {
                SqlCommand comm = base.GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006);
                comm.CommandType = CommandType.StoredProcedure;

                // Same single CURP filter as the plain search, but the result type is the extended
                // DTO so the evaluation descriptions can be carried along.
                comm.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                sql = SP_SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006 + " @p_cCURPNino = " +
                    (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                SqlDataReader reader = comm.ExecuteReader();

                List<NinoTallaPesoExtendedDto>  resultados = new List<NinoTallaPesoExtendedDto>();


                // The first eight positions match SEARCH_NINO_TALLA_PESO_POR_CURP. Positions 8 and
                // 9 add the text descriptions of the weight and height evaluation.
                while (reader.Read())
                {
                    NinoTallaPesoExtendedDto result;
                    int index = 0;
                    result = new NinoTallaPesoExtendedDto();
                   
                    result.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    result.nPeso = DBNullToNotNull.GetDecimal(reader, index++);
                    result.nTalla = DBNullToNotNull.GetDecimal(reader, index++);
                    result.dFechaMedicion = DBNullToNotNull.GetDateTime(reader, index++);
                    result.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    result.sAcciones = DBNullToNotNull.GetString(reader, index++);
                    result.iTallaPeso = DBNullToNotNull.GetInt(reader, index++);
                    result.iTipoTalla = DBNullToNotNull.GetInt(reader, index++);
                    result.sDescripcionPeso =  DBNullToNotNull.GetString(reader, index++);
                    result.sDescripcionTalla = DBNullToNotNull.GetString(reader, index++);
                    // PC is read by name and kept nullable, as in the control report, so a NULL
                    // value stays null here instead of becoming zero.
                    result.nPC = (DBNull.Value.Equals(reader["PC"]) == true) ? (Decimal?)null : Convert.ToDecimal(reader["PC"]);

                    resultados.Add(result);
                }
                reader.Close();

                return resultados;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006 : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
    }
}
