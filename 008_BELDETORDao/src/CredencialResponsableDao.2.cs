/*
 * Reads and writes rows that link a folio, a CURP value and an authorized-person key, using two
 * stored procedures on the connection and transaction passed to the constructor. The insert sends
 * the three DTO fields as input parameters and reports success by returning true. The sync read
 * maps each result row, by column position, into a CredencialResponsableDto and collects the rows
 * in a list. Both methods build a text form of the call beforehand, so a SqlException can be
 * logged with it before being rethrown.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class CredencialResponsableDao : AbstractDao
    {
        #region Constantes
        private const string SP_INSERT_CREDENCIAL_RESPONSABLE = "usp_CreateCredencialResponsable";
        private const string SP_READ_CREDENCIALRESPONSABLE_SYNC = "usp_ReadSyncCredencialResponsable";
        #endregion

        #region Constructor
        /// <summary>
        /// Constructor de la Entidad.
        /// </summary>
        /// <param name="sqlConnection">Conexión de BD.</param>
        /// <param name="sqlTransaction">Transacción de BD.</param>
        public CredencialResponsableDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion

        #region Métodos CRUD
        /// <summary>
        /// Returns true whenever ExecuteNonQuery completes and never returns false. The
        /// affected-row count is not looked at, so a failed insert reaches the caller only as an
        /// exception.
        /// </summary>
        public bool INSERT_CREDENCIAL_RESPONSABLE(CredencialResponsableDto dto)
        {
            string _querylog = "";
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(CredencialResponsableDao.SP_INSERT_CREDENCIAL_RESPONSABLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.Int, dto.siFolio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                
                // The log text is built before execution, so a failure in ExecuteNonQuery is
                // logged with the values sent. Null strings are written as the word null: folio 12
                // with no CURP gives "usp_CreateCredencialResponsable @p_iFolio = 12, @p_cCurpNino
                // = null, ...".
                _querylog = "usp_CreateCredencialResponsable @p_iFolio = " + dto.siFolio.ToString()
                    + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);

                bool bResult = false;
                sqlCommand.ExecuteNonQuery();
                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught here; other exception types pass through without
                // being logged.
                CommonLogger.EscribeLog("CredencialResponsableDao - INSERT_CREDENCIAL_RESPONSABLE : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// An empty result set yields an empty list, never null.
        /// </summary>
        public List<CredencialResponsableDto> ObtenerCredencialResponsableSync()
        {
            string _querylog = "";
            // The command and the log text are prepared outside the try, so a failure at this
            // point is not logged by this method.
            SqlCommand sqlCommand = base.GetNewCommand(CredencialResponsableDao.SP_READ_CREDENCIALRESPONSABLE_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            _querylog = CredencialResponsableDao.SP_READ_CREDENCIALRESPONSABLE_SYNC;
            SqlDataReader sqlDataReader = null;
            try
            {
                sqlDataReader = sqlCommand.ExecuteReader();
                List<CredencialResponsableDto> listCredencialResponsableDto = new List<CredencialResponsableDto>();
                while (sqlDataReader.Read())
                {
                    CredencialResponsableDto credencialResponsableDto;
                    // nIndice restarts at 0 for each row. The procedure must return folio, CURP
                    // and authorized-person key in that order, because columns are read by
                    // position.
                    int nIndice = 0;

                    credencialResponsableDto = new CredencialResponsableDto();
                    credencialResponsableDto.siFolio = DBNullToNotNull.GetInt16(sqlDataReader, nIndice++);
                    credencialResponsableDto.sCURPNino = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    credencialResponsableDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(sqlDataReader, nIndice++);

                    listCredencialResponsableDto.Add(credencialResponsableDto);
                }
                return listCredencialResponsableDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialResponsableDao - ObtenerCredencialResponsableSync : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The reader stays null if ExecuteReader itself threw. The IsClosed check keeps an
                // already closed reader from being closed again.
                if (sqlDataReader != null && sqlDataReader.IsClosed == false)
                {
                    sqlDataReader.Close();
                }
            }
        }
        #endregion
    }
}
