/*
 * Wraps stored procedures that create and update PersonalSala rows, read the rows pending
 * synchronization and mark synced rows, plus a separate reader for the curricular document type
 * catalog. Every method gets its command from the base class's GetNewCommand and reads result
 * columns by position. On SqlException, each method writes a log line that includes the text in
 * queryString. SEARCH_PERSONALSALA_SYNC reads consecutivo, CURP and start date, the same three
 * values UPDATE_PERSONALSALA_SYNC sends. The insert and update methods return true once the
 * procedure completes; failures surface only as exceptions.
 */
using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Data access for PersonalSala. The connection and optional transaction are handed to
    /// AbstractDao for every command built here.
    /// </summary>
    public class PersonalSalaDao : AbstractDao
    {
        #region Stored Procedures
        private const string SP_INSERT_PERSONAL_SALA = "usp_IpeCreatePersonalSala";
        private const string SP_UPDATE_PERSONAL_SALA = "usp_IpeUpdatePersonalSala";
        private const string SP_SEARCH_PERSONAL_SYNC = "usp_ReadSyncPersonalSala";
        private const string SP_UPDATE_PERSONAL_SYNC = "usp_UpdateSyncPersonalSala";
        #endregion Stored Procedures

        #region Constructores

        /// <summary>
        /// Constructor del objeto de acceso a datos
        /// </summary>
        /// <param name="sqlConnection">Conexion a la bse de datos.</param>
        /// <param name="sqlTransaction">Transaccion a utilizar o null en caso de no usar alguna.</param>
        public PersonalSalaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion Constructores

        #region INSERT
        /// <summary>
        /// funcion para insertar registro en la tabla de PersonalSala
        /// </summary>
        /// <param name="dto">dto a insertar en la entidad de Personal Sala </param>
        public bool INSERT_PERSONAL_SALA(PersonalSalaDto dto)
        {
            string queryString = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_INSERT_PERSONAL_SALA);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                // The start date is sent as a full DateTime, even though the log text below keeps
                // only the short date.
                command.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaIncio));

                // This text is built only for the log line in the catch and is never executed. A
                // null CURP or sala prints as the word null, and ToShortDateString follows the
                // current culture and drops the time.
                queryString = "usp_IpeCreatePersonalSala" +
                    " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                    ", @p_dFechaInicio = " + dto.dFechaIncio.ToShortDateString();

                bool result = false;
                // Reaching the next line means the procedure ran; a SqlException skips to the
                // catch instead, so this method either returns true or throws.
                command.ExecuteNonQuery();

                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - INSERT_PERSONAL_SALA : " + queryString + " | Error: " + ex.Message);
                // The original SqlException is rethrown after logging, so callers see the same
                // exception type.
                throw ex;
            }
        }
        #endregion INSERT

        #region UPDATE
        /// <summary>
        /// funcion para Actualizar registro en la tabla de PersonalSala
        /// </summary>
        /// <param name="dto">dto a actualizar en la entidad de Personal Sala </param>
        public bool UPDATE_PERSONAL_SALA(PersonalSalaDto dto)
        {
            string queryString = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_PERSONAL_SALA);
                command.CommandType = CommandType.StoredProcedure;
                // Only the CURP is sent; which rows change, and how, is decided inside the
                // procedure.
                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                queryString = "usp_IpeUpdatePersonalSala" +
                    " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                bool result = false;
                int registrosActualizados = Convert.ToInt32(command.ExecuteNonQuery());

                // True only states that the call finished without a SqlException.
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONAL_SALA : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion UPDATE

        #region GET
        /// <summary>
        /// Funcion que obtiene un catalogo de personalSala pendiente de sincronizar
        /// </summary>
        /// <returns>Catalogo de personalSala a sincronizar</returns>
        public List<PersonalSalaDto> SEARCH_PERSONALSALA_SYNC()
        {
            string queryString = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_PERSONAL_SYNC);
                command.CommandType = CommandType.StoredProcedure;


                // No parameters are sent, so the log text is just the procedure name.
                queryString = SP_SEARCH_PERSONAL_SYNC;

                SqlDataReader responseReader = command.ExecuteReader();

                List<PersonalSalaDto> lstPersonalSala = new List<PersonalSalaDto>();

                // Columns map by position in this order: consecutivo, CURP, sala, start date, end
                // date and the enviar flag, so reordering the procedure's columns shifts every
                // field. No rows gives an empty list, never null.
                while (responseReader.Read())
                {
                    PersonalSalaDto dto;
                    int index = 0;

                    dto = new PersonalSalaDto();
                    dto.iConsecutivo = DBNullToNotNull.GetInt(responseReader, index++);
                    dto.sCurp = DBNullToNotNull.GetString(responseReader, index++);
                    dto.sCveNumeroSala = DBNullToNotNull.GetString(responseReader, index++);
                    dto.dFechaIncio = DBNullToNotNull.GetDateTime(responseReader, index++);
                    dto.dFechaFin = DBNullToNotNull.GetDateTime(responseReader, index++);
                    dto.bEnviar = DBNullToNotNull.GetBool(responseReader, index++);

                    lstPersonalSala.Add(dto);
                }
                responseReader.Close();

                return lstPersonalSala;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - SEARCH_PERSONALSALA_SYNC : " + queryString + " | Error: " + ex.Message);
                // Unlike the insert and update, the failure is rethrown as a plain Exception
                // carrying the log text, so a caller catching SqlException will not catch it.
                throw new Exception("PersonalSalaDao - SEARCH_PERSONALSALA_SYNC : " + queryString + " | Error: " + ex.Message);

            }
        }
        #endregion GET

        #region UPDATE SYNC
        /// <summary>
        /// funcion para Actualizar registro en la tabla de PersonalSala sincronizadas
        /// </summary>
        /// <param name="dto">dto a actualizar en la entidad de Personal Sala </param>
        public bool UPDATE_PERSONALSALA_SYNC(PersonalSalaDto dto)
        {
            string queryString = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_PERSONAL_SYNC);
                command.CommandType = CommandType.StoredProcedure;
                // These parameters match the columns SEARCH_PERSONALSALA_SYNC reads into a dto, so
                // a dto from that list carries all three.
                command.Parameters.Add(NewInputParameter("@piConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                command.Parameters.Add(NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));
                command.Parameters.Add(NewInputParameter("@pdFechaInicio", SqlDbType.DateTime, dto.dFechaIncio));

                // Each of the three parts tests sCurp for null. A dto with a null CURP therefore
                // logs all three as null even when consecutivo is, say, 5. The date uses the
                // culture's default ToString.
                queryString = "usp_UpdateSyncPersonalSala" +
                    " @piConsecutivo = " + (dto.sCurp == null ? "null" : dto.iConsecutivo.ToString()) +
                    ", @pcCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @pdFechaInicio = " + (dto.sCurp == null ? "null" : dto.dFechaIncio.ToString());

                bool result = false;
                int registrosActualizados = Convert.ToInt32(command.ExecuteNonQuery());

                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONALSALA_SYNC : " + queryString + " | Error: " + ex.Message);
                // The failure is wrapped in a plain Exception, as in the sync search, rather than
                // rethrown as SqlException.
                throw new Exception("PersonalSalaDao - UPDATE_PERSONALSALA_SYNC : " + queryString + " | Error: " + ex.Message);
            }
        }
        #endregion UPDATE SYNC
    }

    /// <summary>
    /// Reads the catalog of curricular document types through one parameterless procedure. It
    /// follows the same connection handling, positional reads and log-then-rethrow pattern as the
    /// insert and update in PersonalSalaDao.
    /// </summary>
    public class TipoDocumentoCurricularDao : AbstractDao
    {
        #region Stored Procedures
        private const string SP_SEARCH_TIPO_DOCUMENTO_CV = "usp_IpeReadTipoDoctoCV";
        #endregion Stored Procedures

        #region Constructores

        /// <summary>
        /// Constructor del objeto de acceso a datos
        /// </summary>
        /// <param name="sqlConnection">Conexion a la bse de datos.</param>
        /// <param name="sqlTransaction">Transaccion a utilizar o null en caso de no usar alguna.</param>
        public TipoDocumentoCurricularDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion Constructores

        #region GET
        /// <summary>
        /// Returns one dto per row, with the type key read as a 16-bit integer from column 0 and
        /// the description from column 1; an empty result gives an empty list.
        /// </summary>
        public List<TipoDocumentoCurricularDto> SEARCH_TIPO_DOCUMENTO_CV()
        {
            string queryString = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_TIPO_DOCUMENTO_CV);
                command.CommandType = CommandType.StoredProcedure;


                queryString = SP_SEARCH_TIPO_DOCUMENTO_CV;

                SqlDataReader responseReader = command.ExecuteReader();

                List<TipoDocumentoCurricularDto> lstTipoDocumento = new List<TipoDocumentoCurricularDto>();

                while (responseReader.Read())
                {
                    TipoDocumentoCurricularDto dto;
                    int index = 0;

                    dto = new TipoDocumentoCurricularDto();
                    dto.iCveTipoDocumento = DBNullToNotNull.GetInt16(responseReader, index++);
                    dto.sDescripcion = DBNullToNotNull.GetString(responseReader, index++);

                    lstTipoDocumento.Add(dto);
                }
                responseReader.Close();

                return lstTipoDocumento;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("TipoDocumentoCurricularDao - SEARCH_TIPO_DOCUMENTO_CV : " + queryString + " | Error: " + ex.Message);
                // The original SqlException is rethrown, in contrast with the plain Exception used
                // by the PersonalSala sync methods.
                throw ex;
            }
        }
        #endregion GET
    }
}
