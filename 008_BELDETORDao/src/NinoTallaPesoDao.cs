/*
 * Reads and writes a child's weight and height measurements through SQL Server stored procedures,
 * with one public method per procedure. Each method follows the same path: GetNewCommand builds a
 * command from a procedure-name constant, input parameters are copied from a DTO, and the command
 * runs. For queries, each result row is then mapped by column position into a new DTO that is
 * appended to a list. A separate text version of the call is built only so it can be logged when a
 * SqlException is caught, after which the error is rethrown. All methods share the connection and
 * transaction given to the constructor, and on success each reader is closed before returning, so
 * calls can follow one another on that connection.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Clase encargada de las consultas de la TABLA: NinoTallaPeso.
    /// </summary>
    /// <remarks>
    /// Clase encargada de realizar el acceso a base de datos de la tabla NinoTallaPeso.
    /// Cada metodo realiza la invocacion a StoredProcedures creados para este proposito
    /// y que se encuentran en la Bd del proyecto.
    /// </remarks>
    public class NinoTallaPesoDao : AbstractDao
    {
        //Definicion StoreProcedures cadenas (nombres)
        private const string SP_SEARCH_NINO_TALLA_PESO_POR_CURP = "usp_ReadNinoTallaPeso";
        /// <summary>
        /// Each constant in this block is passed to GetNewCommand as the command text and run with
        /// CommandType.StoredProcedure, so it must match a procedure name in the database exactly.
        /// Several methods also hard-code the same name in their log text, so renaming a procedure
        /// means updating both places.
        /// </summary>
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
        /// <summary>
        /// This read procedure and the update below it are used as a pair by
        /// SEARCH_NINO_TALLA_PESO_SYNC and UPDATE_NINO_TALLA_PESO_SYNC.
        /// </summary>
        private const string SP_SEARCH_NINO_TALLA_PESO_SYNC = "usp_ReadSyncNinosTallaPeso";
        private const string SP_UPDATE_NINO_TALLA_PESO_SYNC = "usp_UpdateSyncNinosTallaPeso";

        /// <summary>
        /// Constructor de la clase NinoTallaPesoDao.
        /// </summary>
        /// <param name="sqlConnection">Conexion a la Base de datos.</param>
        /// <param name="sqlTransaction">Transaccion a utilizar.</param>
        public NinoTallaPesoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Search del stored procedure 'usp_ReadSyncNinosTallaPeso'
        /// </summary>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoDto> SEARCH_NINO_TALLA_PESO_SYNC()
        {
            // The call text starts empty so the catch block can always concatenate it. It is
            // assigned before anything runs against the database, so a failure from the procedure
            // is logged with the full call text.
            String sql = "";
            try
            {
                // The command is obtained from the base class, which received the constructor's
                // connection and transaction. Nothing in this class opens, commits or closes
                // either of them.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_SYNC);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                // This procedure takes no parameters, so the logged call text is just its name.
                sql = SP_SEARCH_NINO_TALLA_PESO_SYNC;

                int occurs = 0;

                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoDto> daoList = new List<NinoTallaPesoDto>();

                // Each row read creates one DTO. A procedure that returns no rows leaves the list
                // empty rather than null.
                while (sqlReader.Read())
                {
                    NinoTallaPesoDto dao = null;
                    // Columns are read by position, and the index restarts at zero for every row.
                    // The procedure must return, in order: CURP, weight, height, measurement date,
                    // observations, actions, iTallaPeso, iTipoTalla, and the two indicator keys.
                    // If a column were inserted after weight, height would receive that new column
                    // and every later field would shift by one.
                    int index = 0;
                    dao = new NinoTallaPesoDto();
                    dao.sCURPNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.sObservaciones = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sAcciones = DBNullToNotNull.GetString(sqlReader, index++);
					dao.iTallaPeso = DBNullToNotNull.GetInt(sqlReader, index++);
                    dao.iTipoTalla = DBNullToNotNull.GetInt(sqlReader, index++);
                    // The last two columns are read through the Int16 getter rather than GetInt,
                    // so their result types must suit that getter.
                    dao.iCveIndPeso = DBNullToNotNull.GetInt16(sqlReader, index++);
                    dao.iCveIndTalla = DBNullToNotNull.GetInt16(sqlReader, index++);

                    daoList.Add(dao);
                    occurs++;
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // On the success path the reader has been closed before this point. That matters
                // because, without MARS, ADO.NET allows only one open reader per connection, and
                // the next call on the shared connection needs it free.
                return daoList;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught here. Any other exception passes to the caller
                // without a log entry. The entry combines the method name, the call text and the
                // database message.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_SYNC : " + sql + " | Error: " + ex.Message);
                // The same SqlException object is rethrown, so callers can still catch it by that
                // type.
                throw ex;
            }
        }
        /// <summary>
        /// Update del stored procedure 'usp_UpdateSyncNinosTallaPeso'
        /// </summary>
        /// <param name="dto">Dto con los valores por actualizar</param>
        /// <returns>True si se actualizo correctamente</returns>
        public bool UPDATE_NINO_TALLA_PESO_SYNC(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // Only the CURP and the measurement date are sent. Together they identify the
                // measurement row the procedure updates, and no measured values travel with this
                // call.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_TALLA_PESO_SYNC);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CURPNino", SqlDbType.Char, dto.sCURPNino));
				// The parameter carries the full DateTime including its time part. The log text
				// below uses ToShortDateString, so the logged date shows no time and depends on
				// the current culture's date format.
				cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_FechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));
                // This text exists only for the log. The procedure name is written out here rather
                // than taken from the constant.
                sql = "usp_UpdateSyncNinosTallaPeso " +
					" @p_CURPNino = " + dto.sCURPNino +
					" @p_FechaMedicion = " + dto.dFechaMedicion.ToShortDateString();


                // The result is set to true as soon as ExecuteNonQuery returns. It therefore means
                // only that no exception occurred: a call that matched zero rows still returns
                // true.
                bool daoFlag = false;
                int rows = cmd.ExecuteNonQuery();
                daoFlag = true;


                //Retorno booleano correcto
                return daoFlag;
            }
            catch (SqlException ex)
            {
                // The log entry has the same layout as the other methods' entries, so all of them
                // can be searched by method name.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - UPDATE_NINO_TALLA_PESO_SYNC : " + sql + " | Error: " + ex.Message);
                // Unlike the other methods, this one throws a plain Exception carrying the message
                // text instead of rethrowing the SqlException. Callers must catch Exception here
                // to handle a database failure.
                throw new Exception("NinoTallaPesoDao - UPDATE_NINO_TALLA_PESO_SYNC : " + sql + " | Error: " + ex.Message);
            }
        }
        /// <summary>
        /// Search del stored procedure 'usp_ReadNinoTallaPeso'
        /// </summary>
        /// <param name="dto">Dto con el codigo por el cual se buscara la NinoTallaPeso</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoDto> SEARCH_NINO_TALLA_PESO_POR_CURP(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // The DTO supplies only its CURP. Every other field is ignored for this query.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_POR_CURP);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametro de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                // A null CURP is written as the word null in the log. The parameter itself still
                // receives whatever value the DTO holds.
                sql = "usp_ReadNinoTallaPeso @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoDto> daoList = new List<NinoTallaPesoDto>();
                // One DTO is added per measurement row returned for the child. An unknown CURP
                // simply yields an empty list.
                while (sqlReader.Read())
                {
                    NinoTallaPesoDto dao = null;
                    // The positional order matches the first eight columns read by the sync
                    // search: CURP, weight, height, date, observations, actions, iTallaPeso,
                    // iTipoTalla. This procedure returns no indicator-key columns.
                    int index = 0;
                    dao = new NinoTallaPesoDto();
                    dao.sCURPNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.sObservaciones = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sAcciones = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.iTallaPeso = DBNullToNotNull.GetInt(sqlReader, index++);
                    dao.iTipoTalla = DBNullToNotNull.GetInt(sqlReader, index++);

                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // The caller receives rows in whatever order the procedure returns them. No
                // sorting happens here.
                return daoList;
            }
            catch (SqlException ex)
            {
                // This is logged and rethrown the same way as in the other search methods.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_POR_CURP : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Search del stored procedure 'usp_ReadNinoTallaPesoNino'
        /// </summary>
        /// <param name="dto">Dto con el codigo por el cual se buscara la NinoTallaPeso</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_REPORTE_CONTROL_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // The input is a plain NinoTallaPesoDto and only its CURP is used, while each
                // output row is an extended DTO carrying report fields.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_REPORTE_CONTROL_PESO);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametro de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // The call text is for the log only. A null CURP appears as the word null.
                sql = "usp_ReadNinoTallaPesoNino @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                while (sqlReader.Read())
                {
                    NinoTallaPesoExtendedDto dao = null;
                    int index = 0;
                    dao = new NinoTallaPesoExtendedDto();
                    // This procedure's column order starts with the measurement date, then birth
                    // date, age text, completed-months text, weight, height, and the body-mass
                    // value. It ends with weight text, height text and actions. Any change to that
                    // order on the database side must be mirrored here.
                    dao.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.dFechaNacimiento = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.sEdad = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sMesesCumplidos = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nImc = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    // The weight and height text columns are stored separately from the numeric
                    // nPeso and nTalla read just above. Both forms arrive in the same row.
                    dao.sPeso = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sTalla = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sAcciones = DBNullToNotNull.GetString(sqlReader, index++);
                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                return daoList;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_REPORTE_CONTROL_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Search del stored procedure 'usp_ReadNinosTallaPesoFechaMedicion'
        /// </summary>
        /// <param name="dto">Dto con el codigo por el cual se buscara la NinoTallaPeso</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public NinoTallaPesoDto GET_FECHA_MEDICION(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // The result stays null unless the procedure returns exactly one row.
                NinoTallaPesoDto daoFlag = null;

                SqlCommand cmd = GetNewCommand(SP_GET_FECHA_MEDICION);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametro de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // Both the CURP and the full measurement DateTime are sent, so the lookup targets
                // a single measurement of a single child.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));


                // This call text is for the log only. The date is shortened, so it hides the time
                // part that the parameter actually carries.
                sql = "usp_ReadNinosTallaPesoFechaMedicion" +
                    " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                     ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString();
                // The counter is what decides the result below. It is not used for indexing.
                int occurs = 0;
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                // A single DTO is created before the loop and reused, so each row read overwrites
                // the previous row's values.
                NinoTallaPesoDto ninoTallaPesoDto = new NinoTallaPesoDto();
                while (sqlReader.Read())
                {
                    int index = 0;
                    // After the loop, the DTO holds the values of the last row read, if any row
                    // was read.
                    ninoTallaPesoDto.sCURPNino = DBNullToNotNull.GetString(sqlReader, index++);
                    ninoTallaPesoDto.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    ninoTallaPesoDto.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    ninoTallaPesoDto.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    ninoTallaPesoDto.sObservaciones = DBNullToNotNull.GetString(sqlReader, index++);
                    ninoTallaPesoDto.sAcciones = DBNullToNotNull.GetString(sqlReader, index++);
                    ninoTallaPesoDto.iTallaPeso = DBNullToNotNull.GetInt(sqlReader, index++);
                    ninoTallaPesoDto.iTipoTalla = DBNullToNotNull.GetInt(sqlReader, index++);

                    // Every row increments the counter, including rows whose values are later
                    // overwritten.
                    occurs++;

                }
                //Cierre de SQLReader
                sqlReader.Close();
                // Only exactly one row is accepted. With zero rows, the result is null. With two
                // rows, occurs is 2 and the result is also null, even though the DTO was filled
                // from the second row. Callers therefore cannot tell "not found" from "ambiguous".
                if (occurs == 1)
                    daoFlag = ninoTallaPesoDto;
                else
                {
                    daoFlag = null;
                }
                // A null return can mean no match or several matches, and callers must handle both
                // before using the result.
                return daoFlag;
            }
            catch (SqlException ex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - GET_FECHA_MEDICION : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Delete del stored procedure 'usp_DeleteNinoTallaPeso'
        /// </summary>
        /// <param name="dto">Dto con el codigo por el cual se borrara la NinoTallaPeso</param>
        /// <returns>Boleano true si se efectuo la eliminacion del catalogo.</returns>
        public bool DELETE_NINO_TALLA_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // The CURP and the measurement DateTime are the only values sent. They identify
                // which measurement to remove.
                SqlCommand cmd = GetNewCommand(SP_DELETE_NINO_TALLA_PESO);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // The full DateTime is passed, so a stored time part must match exactly for the
                // procedure to find the row.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));

                // The log text shows only the short date, so two measurements taken on the same
                // day look the same in the log.
                sql = "usp_DeleteNinoTallaPeso @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString();

                // The flag becomes true once ExecuteNonQuery returns. A delete that matched no row
                // is still reported as true.
                bool daoFlag = false;
                int rows = cmd.ExecuteNonQuery();
                daoFlag = true;

                //Retorno booleano correcto
                return daoFlag;
            }
            catch (SqlException ex)
            {
                // Logged with the call text, then the original SqlException is rethrown.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - DELETE_NINO_TALLA_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        
        /// <summary>
        /// INSERT del stored procedure 'usp_CreateNinoTallaPeso'
        /// </summary>
        /// <param name="dto">DTO con los valores a Insertar</param>
        /// <returns>True si se realizo correctamente</returns>
        public Boolean INSERT_NINO_TALLA_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // All eight DTO fields are sent, so the caller must fill every one of them before
                // inserting.
                SqlCommand cmd = GetNewCommand(SP_INSERT_NINO_TALLA_PESO);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // Weight and height go in as SqlDbType.Decimal. How precision and scale are set
                // depends on NewInputParameter in the base class.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_nPeso", SqlDbType.Decimal, dto.nPeso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_nTalla", SqlDbType.Decimal, dto.nTalla));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cAcciones", SqlDbType.VarChar, dto.sAcciones));
                // The DTO field iTallaPeso feeds the procedure parameter @p_iTipoPeso. The UPDATE
                // method uses the same pairing, and both must agree with the procedure's own
                // parameter names.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoPeso", SqlDbType.Int, dto.iTallaPeso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoTalla", SqlDbType.Int, dto.iTipoTalla));
                // This call text is for the log only. The numbers come from ToString, so their
                // decimal separator follows the current culture and may differ from how SQL would
                // write them.
                sql = "usp_CreateNinoTallaPeso" +
                    " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_nPeso = " + dto.nPeso.ToString() +
                    ", @p_nTalla = " + dto.nTalla.ToString() +
                    ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString() +
                    ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) +
                    ", @p_cAcciones = " + (dto.sAcciones == null ? "null" : dto.sAcciones) +
                    ", @p_iTipoPeso = " + dto.iTallaPeso.ToString() +
                    ", @p_iTipoTalla = " + dto.iTipoTalla.ToString();
                // Executes the insert. A duplicate or constraint violation raised by the procedure
                // surfaces as a SqlException and goes to the catch below.
                int rows = cmd.ExecuteNonQuery();
                Boolean daoFlag = false;
                // True here means the insert call completed without an exception. The affected row
                // count plays no part in it.
                daoFlag = true;

                return daoFlag;
            }
            catch (SqlException ex)
            {
                // This is logged the same way as the other methods, and the SqlException is
                // rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - INSERT_NINO_TALLA_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// UPDATE del stored procedure 'usp_UpdateNinoTallaPeso'
        /// </summary>
        /// <param name="dto">Dto con los valores por actualizar</param>
        /// <returns>True si se actualizo correctamente</returns>
        public Boolean UPDATE_NINO_TALLA_PESO(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // The update takes the same eight values as the insert. The procedure decides
                // which row to change, presumably using the CURP and measurement date among them.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_TALLA_PESO);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoPeso", SqlDbType.Int, dto.iTallaPeso));
                // As in the insert, the field carrying iTipoTalla is bound by parameter name.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iTipoTalla", SqlDbType.Int, dto.iTipoTalla));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaMedicion", SqlDbType.DateTime, dto.dFechaMedicion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_nPeso", SqlDbType.Decimal, dto.nPeso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_nTalla", SqlDbType.Decimal, dto.nTalla));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cAcciones", SqlDbType.VarChar, dto.sAcciones));
                // The CURP is added last here but first in the insert. With a stored procedure
                // command, SqlClient matches parameters by name, so the order of the collection
                // has no effect.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                // The log text lists the parameters in the same order they were added, which helps
                // when comparing a logged call against this code.
                sql = "usp_UpdateNinoTallaPeso" +
                    " @p_iTipoPeso = " + dto.iTallaPeso.ToString() +
                      ", @p_iTipoTalla = " + dto.iTipoTalla.ToString() +
                      ", @p_dFechaMedicion = " + dto.dFechaMedicion.ToShortDateString() +
                      ", @p_nPeso = " + dto.nPeso.ToString() +
                      ", @p_nTalla = " + dto.nTalla.ToString() +
                      ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) +
                      ", @p_cAcciones = " + (dto.sAcciones == null ? "null" : dto.sAcciones) +
                      ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);


                // Executes the update. As with the insert, the affected row count does not change
                // the result.
                int rows = cmd.ExecuteNonQuery();
                Boolean daoFlag = false;
                // A true result only says that no exception was raised. An update that matched no
                // row still returns true.
                daoFlag = true;

                return daoFlag;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - UPDATE_NINO_TALLA_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Search del stored procedure 'usp_ReadNinosByMes'
        /// </summary>
        /// <param name="dto">Dto con el mes y el rago de fechas por el cual se buscaran 
        /// los Bebes nacidos en el mes corresondiente</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_NINO_TALLA_PESO_POR_MES(NinoTallaPesoExtendedDto dto)
        {
            String sql = "";
            try
            {
                // This method uses three fields of the extended DTO: the month text and the start
                // and end dates of the range.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_POR_MES);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMes", SqlDbType.VarChar, dto.sMes));
                // dFechaInicio and dFechaFin are sent as full DateTime values. Whether the range
                // includes its endpoints is decided inside the procedure.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dInicioMes", SqlDbType.DateTime, dto.dFechaInicio));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFinMes", SqlDbType.DateTime, dto.dFechaFin));

                // This call text is for the log only. A null month is written as the word null.
                sql = "usp_ReadNinosByMes " +
                    "@p_cMes = " + (dto.sMes == null ? "null" : dto.sMes) +
                     ", @p_dInicioMes = " + dto.dFechaInicio.ToShortDateString() +
                     ", @p_dFinMes = " + dto.dFechaFin.ToShortDateString();
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                // Each row becomes a new extended DTO. An empty result yields an empty list.
                while (sqlReader.Read())
                {
                    int index = 0;
                    NinoTallaPesoExtendedDto dao = new NinoTallaPesoExtendedDto();
                    // The expected column order is CURP, name, room, measurement date, scheduled
                    // date, weight, height, and then the body-mass value.
                    dao.sCURPNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sNombreNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sSala = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nImc = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // The reader was closed just above, which frees the shared connection for the next
                // command.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged with the month and dates, then rethrown.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_POR_MES : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Search del stored procedure 'usp_ReadAlteracionPeso'
        /// </summary>
        /// <param name="dto">Dto con el rago de fechas y el IdIngreso por el cual se buscaran
        /// las alteraciones de Peso de los Niños</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> REPORTE_ALTERACION_PESO(NinoTallaPesoExtendedDto dto)
        {
            String sql = "";
            try
            {
                // The same three DTO fields as the month search are used, but here they are sent
                // under different parameter names.
                SqlCommand cmd = GetNewCommand(SP_REPORTE_ALTERACION_PESO);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaInicial", SqlDbType.DateTime, dto.dFechaInicio));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaFinal", SqlDbType.DateTime, dto.dFechaFin));
                // The month text sMes is sent as @p_cMesIngreso in this procedure, not as @p_cMes.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMes));
                // This text mirrors the parameters for the log only.
                sql = "usp_ReadAlteracionPeso" +
                    " @p_dFechaInicial = " + dto.dFechaInicio.ToShortDateString() +
                     ", @p_dFechaFinal = " + dto.dFechaFin.ToShortDateString() +
                     ", @p_cMesIngreso = " + (dto.sMes == null ? "null" : dto.sMes);
                 

                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                while (sqlReader.Read())
                {
                    int index = 0;
                    NinoTallaPesoExtendedDto dao = new NinoTallaPesoExtendedDto();
                    // This result has no CURP column. Rows are identified only by name and room,
                    // so two children with the same name in one room cannot be told apart here.
                    dao.sNombreNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sSala = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.nPesoPerinatal = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    // The order here is perinatal weight, then height, then current weight. Height
                    // comes before weight, the reverse of the other methods, so the two numeric
                    // columns must not be swapped by mistake.
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    // iTipoTalla is read before iTallaPeso in this result, which is the opposite
                    // of the order used by the CURP-based searches.
                    dao.iTipoTalla = DBNullToNotNull.GetInt(sqlReader, index++);
                    dao.iTallaPeso = DBNullToNotNull.GetInt(sqlReader, index++);

                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // The list may be empty when no measurement in the range matches.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - REPORTE_ALTERACION_PESO : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Search del stored procedure 'usp_ReadAlarmaPesoyTalla2'
        /// </summary>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_ALARMA_PESO_TALLA()
        {
            String sql = "";
            try
            {
                // This procedure takes no parameters, so the result depends only on data already
                // in the database.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ALARMA_PESO_TALLA);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                // Without parameters, the logged call text is just the procedure name.
                sql = SP_SEARCH_ALARMA_PESO_TALLA;
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                while (sqlReader.Read())
                {
                    NinoTallaPesoExtendedDto dao = null;
                    int index = 0;
                    dao = new NinoTallaPesoExtendedDto();
                    // Each row carries CURP, name, room, last measurement date, and weight and
                    // height texts. There are no numeric measurements in this result.
                    dao.sCURPNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sNombreNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sSala = DBNullToNotNull.GetString(sqlReader, index++);
                    // The date goes into dFechaUltimaMedicion, not dFechaMedicion, which tells the
                    // caller it is the latest measurement rather than a specific one.
                    dao.dFechaUltimaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.sPeso = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sTalla = DBNullToNotNull.GetString(sqlReader, index++);
                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // Rows are returned in the procedure's order.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_ALARMA_PESO_TALLA : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Search del stored procedure 'usp_ReadAlarmaPTRepM'
        /// </summary>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_RELACION_MEN_MEDICION()
        {
            String sql = "";
            try
            {
                // This procedure is also parameterless. The month it reports on is chosen inside
                // the database.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_RELACION_MEN_MEDICION);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                sql = SP_SEARCH_RELACION_MEN_MEDICION;
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                // The instance created here is replaced at the start of the first iteration, so it
                // never reaches the list.
                NinoTallaPesoExtendedDto dao = new NinoTallaPesoExtendedDto();
                while (sqlReader.Read())
                {
                    int index = 0;
                    // A new instance is created per row. Without this, every list entry would be
                    // the same object, and all of them would show the last row's values.
                    dao = new NinoTallaPesoExtendedDto();
                    // The expected columns are name, room, last measurement date, scheduled date,
                    // weight, height and the body-mass value.
                    dao.sNombreNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sSala = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.dFechaUltimaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nImc = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // The list may be empty when no row matches.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_RELACION_MEN_MEDICION : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Search del stored procedure 'usp_ReadAlarmaPTRepS'
        /// </summary>
        /// <param name="dto">Dto con el rago de fechas y el IdIngreso por el cual se buscaran
        /// las alteraciones de Peso y Talla Semanal de los Niños</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_RELACION_SEMANAL(NinoTallaPesoExtendedDto dto)
        {
            String sql = "";
            try
            {
                // Only the date range from the DTO is used. Its month field is not sent to this
                // procedure.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_RELACION_SEM_ALT);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;
                
                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaInicial", SqlDbType.DateTime, dto.dFechaInicio));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaFinal", SqlDbType.DateTime, dto.dFechaFin));

                // This call text is for the log only. Both dates are shortened, so their time
                // parts do not appear.
                sql = "usp_ReadAlarmaPTRepS @p_dFechaInicial = " + dto.dFechaInicio.ToShortDateString() + ", @p_dFechaFinal = " + dto.dFechaFin.ToShortDateString();
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                while (sqlReader.Read())
                {
                    int index = 0;
                    NinoTallaPesoExtendedDto dao = new NinoTallaPesoExtendedDto();
                    // This result has ten positional columns. The read order must match them
                    // exactly, or every later field receives the wrong column.
                    dao.sNombreNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sSala = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nImc = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    // iTallaPeso is read before iTipoTalla here, following the same order as the
                    // CURP-based searches.
                    dao.iTallaPeso = DBNullToNotNull.GetInt(sqlReader, index++);
                    dao.iTipoTalla = DBNullToNotNull.GetInt(sqlReader, index++);
                    // The weight and height actions arrive as two separate text columns, not as
                    // the single sAcciones field.
                    dao.sAccionesP = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sAccionesT = DBNullToNotNull.GetString(sqlReader, index++);
                    // The final column is read as a boolean through GetBool, so the procedure must
                    // return it last.
                    dao.bMayor2A = DBNullToNotNull.GetBool(sqlReader, index++);
                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // The list may be empty when the range matches nothing.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao -  SEARCH_RELACION_SEMANAL: " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Search del stored procedure 'usp_ReadRelMenRevaloracionMed'
        /// </summary>
        /// <param name="ninoDto">dto con la fecha programada de la relación que se desea realizar</param>
        /// <returns>Dto con los datos de la NinoTallaPeso</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_REL_MENSUAL_REVALORACION(NinoTallaPesoExtendedDto ninoDto)
        {
            String sql = "";
            try
            {
                // The only input is the DTO's scheduled date, which the procedure receives as
                // @p_dFec_Prog.
                SqlCommand cmd = GetNewCommand(SP_READ_RELACION_MEN_REVALORACION_MES);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametros de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFec_Prog", SqlDbType.DateTime, ninoDto.dFechaProgramada));

                // The logged call shows the scheduled date without its time part.
                sql = "usp_ReadRelMenRevaloracionMed @p_dFec_Prog = " + ninoDto.dFechaProgramada.ToShortDateString();
                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                // This starting instance is discarded in the first iteration. Each row gets its
                // own object, created inside the loop.
                NinoTallaPesoExtendedDto dao = new NinoTallaPesoExtendedDto();
                while (sqlReader.Read())
                {
                    int index = 0;
                    dao = new NinoTallaPesoExtendedDto();
                    dao.sNombreNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sSala = DBNullToNotNull.GetString(sqlReader, index++);
                    // Each row carries only name, room and scheduled date.
                    dao.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    daoList.Add(dao);
                }
                //Cierre de SQLReader
                sqlReader.Close();
                // The list may be empty when nothing is scheduled for that date.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_REL_MENSUAL_REVALORACION : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Search del stored procedure 'usp_ReadEvaluacionCatPesoTallaOMSPeso'
        /// </summary>
        /// <param name="dto">Dto NinoTallaPeso</param>
        /// <returns>Objeto NinoTallaPesoDto con las propiedades llenadas</returns>
        public List<NinoTallaPesoExtendedDto> SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006(NinoTallaPesoDto dto)
        {
            String sql = "";
            try
            {
                // The input is a plain DTO, of which only the CURP is sent. Each row comes back as
                // an extended DTO with description texts.
                SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006);
                //Establece que es un sp
                cmd.CommandType = CommandType.StoredProcedure;

                //Parametro de entrada
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The parameter name is spelled @p_cCURPNino here, unlike @p_cCurpNino in the
                // other CURP queries. It must match this procedure's own declaration.
                sql = "usp_ReadEvaluacionCatPesoTallaOMSPeso @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                //Obtener el query retornado
                SqlDataReader sqlReader = cmd.ExecuteReader();

                List<NinoTallaPesoExtendedDto> daoList = new List<NinoTallaPesoExtendedDto>();
                while (sqlReader.Read())
                {
                    NinoTallaPesoExtendedDto dao = null;
                    int index = 0;
                    dao = new NinoTallaPesoExtendedDto();
                    // The first eight columns follow the same order as the CURP search. Two
                    // further text columns then carry the weight and height descriptions.
                    dao.sCURPNino = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.nPeso = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.nTalla = DBNullToNotNull.GetDecimal(sqlReader, index++);
                    dao.dFechaMedicion = DBNullToNotNull.GetDateTime(sqlReader, index++);
                    dao.sObservaciones = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sAcciones = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.iTallaPeso = DBNullToNotNull.GetInt(sqlReader, index++);
                    dao.iTipoTalla = DBNullToNotNull.GetInt(sqlReader, index++);
                    dao.sDescripcionPeso = DBNullToNotNull.GetString(sqlReader, index++);
                    dao.sDescripcionTalla = DBNullToNotNull.GetString(sqlReader, index++);
                    daoList.Add(dao);
                }
                // Closing the reader frees the shared connection before control returns to the
                // caller.
                sqlReader.Close();
                // The list may be empty when the CURP has no measurements.
                return daoList;
            }
            catch (SqlException ex)
            {
                // The SqlException is logged with the CURP and rethrown unchanged.
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("NinoTallaPesoDao - SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006 : " + sql + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
