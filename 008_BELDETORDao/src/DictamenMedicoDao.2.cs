/*
 * Stores and reads medical records keyed by a CURP value and a review date. Each record carries
 * the iCveIndTalla and iCveIndPeso keys, observations, a re-evaluation flag and an optional
 * re-evaluation date. The insert sends seven parameters to usp_CreateDictamenMedico, and
 * EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO returns a count from a scalar call.
 * GET_DIC_MEDICO_MENOR_FECHA returns a single DTO only when exactly one row matches, and
 * ObtenerDictamenMedicoSync returns every row of the sync procedure as a list. All four run on the
 * connection and transaction given to the constructor, and each catches a SqlException, logs it,
 * then rethrows.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class DictamenMedicoDao : AbstractDao
    {
        #region Constantes
        private const string SP_INSERT_DICTAMEN_MEDICO = "usp_CreateDictamenMedico";
        private const string SP_EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO = "usp_ReadDictamenMedicoExisteDia";
        private const string SP_GET_DIC_MEDICO_MENOR_FECHA = "usp_ReadDictamenMedicoCURPFecRevision";
        private const string SP_GET_DIC_MEDICO_SYNC = "usp_ReadSyncDictamenMedico";
        #endregion

        #region Constructor
        /// <summary>
        /// Constructor de la clase.
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public DictamenMedicoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { 
        }

        #endregion

        #region Métodos CRUD

        /// <summary>
        /// Registra el dictamen medico del niño
        /// con los datos enviados como parametros.
        /// Almacenado(SP_INSERT_DICTAMEN_MEDICO);
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool INSERT_DICTAMEN_MEDICO(DictamenMedicoDto dto)
        {
            string _querylog = "";
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_INSERT_DICTAMEN_MEDICO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRevisionMedica", SqlDbType.DateTime, dto.dFechaRevisionMedica));
                // Both indicator keys are sent as SmallInt, so their values must fit a 16-bit
                // integer.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIndTalla", SqlDbType.SmallInt, dto.iCveIndTalla));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveIndPeso", SqlDbType.SmallInt, dto.iCveIndPeso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cObservacion", SqlDbType.VarChar, dto.sObservaciones));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bRequiereRevaloracion", SqlDbType.Bit, dto.bRequiereRevaloracion));
                // dFechaRevaloracion is a nullable DateTime and is passed as it is.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRevaloracion", SqlDbType.DateTime, dto.dFechaRevaloracion));

                // The log text uses the current culture's short date format, and prints null for
                // missing strings and for a re-evaluation date that has no value. This lets a
                // failed insert be matched to its input.
                _querylog = "usp_CreateDictamenMedico @p_sCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_dFechaRevisionMedica = " + dto.dFechaRevisionMedica.ToShortDateString()
                    + ", @p_iCveIndTalla = " + dto.iCveIndTalla.ToString()
                    + ", @p_iCveIndPeso = " + dto.iCveIndPeso.ToString()
                    + ", @p_cObservacion = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones)
                    + ", @p_bRequiereRevaloracion = " + dto.bRequiereRevaloracion.ToString()
                    + ", @p_dFechaRevaloracion = " + (dto.dFechaRevaloracion == null ? "null" : dto.dFechaRevaloracion.Value.ToShortDateString());

                // Returns true whenever ExecuteNonQuery completes; the affected-row count is not
                // checked, and failures arrive only as exceptions.
                bool bResult = false;
                sqlCommand.ExecuteNonQuery();
                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DictamenMedicoDao - INSERT_DICTAMEN_MEDICO : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the scalar that the procedure produces for the CURP value and review date.
        /// </summary>
        public long EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO(DictamenMedicoDto dto)
        {
            string _querylog = "";
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add( NewInputParameter( "@p_dFechaRevisionMedica", SqlDbType.DateTime, dto.dFechaRevisionMedica ) );

                // Only the procedure name goes into the log text, without the CURP or date values.
                _querylog = SP_EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO;

                long res = 0;
                // A null scalar, as when no rows come back, converts to 0, the same value as a
                // zero count.
                res = Convert.ToInt64( sqlCommand.ExecuteScalar() );
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DictamenMedicoDao - EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns null when zero rows or several rows come back; only a single-row result is
        /// returned.
        /// </summary>
        public DictamenMedicoDto GET_DIC_MEDICO_MENOR_FECHA(DictamenMedicoDto dto)
        {
            string _querylog = "";
            try
            {
                DictamenMedicoDto responsecontainer = null;
                SqlCommand sqlCommand = base.GetNewCommand( SP_GET_DIC_MEDICO_MENOR_FECHA );
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add( NewInputParameter( "@p_sCURPNino", SqlDbType.VarChar, dto.sCURPNino ) );
                sqlCommand.Parameters.Add( NewInputParameter( "@p_dFechaRevisionMedica", SqlDbType.DateTime, dto.dFechaRevisionMedica ) );
                int numres = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // One DTO is filled repeatedly. With two rows, it ends up holding the second row
                // while numres is 2, so null is returned.
                DictamenMedicoDto reportediccionmedica= new DictamenMedicoDto();
                while (sqlDataReader.Read())
                {
                    int nIndice = 0;
                    reportediccionmedica.sCURPNino = DBNullToNotNull.GetString( sqlDataReader, nIndice++ );
                    reportediccionmedica.dFechaRevisionMedica = DBNullToNotNull.GetDateTime( sqlDataReader, nIndice++ );
                    // Here the indicator keys are read with GetSmallInt, while the sync method
                    // uses GetInt16 for the same two columns.
                    reportediccionmedica.iCveIndTalla = DBNullToNotNull.GetSmallInt( sqlDataReader, nIndice++ );
                    reportediccionmedica.iCveIndPeso = DBNullToNotNull.GetSmallInt( sqlDataReader, nIndice++ ); 
                    reportediccionmedica.sObservaciones = DBNullToNotNull.GetString( sqlDataReader, nIndice++ );
                    reportediccionmedica.bRequiereRevaloracion = DBNullToNotNull.GetBool( sqlDataReader, nIndice++ );
                    // A database null is checked by position here and comes back as null, like the
                    // name-based check in the sync method.
                    reportediccionmedica.dFechaRevaloracion = sqlDataReader.IsDBNull( nIndice ) ? (DateTime?)null : DBNullToNotNull.GetDateTime( sqlDataReader, nIndice );
                    numres++;
                }
                sqlDataReader.Close();
                if (numres == 1)
                    responsecontainer = reportediccionmedica;
                else
                {
                    responsecontainer = null;
                }
                return responsecontainer;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DictamenMedicoDao - SEARCH_DIC_MEDICO_MENOR_FECHA : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// The reader is opened inside try, so finally closes it after success and after a
        /// SqlException alike. An empty result gives an empty list.
        /// </summary>
        public List<DictamenMedicoDto> ObtenerDictamenMedicoSync()
        {
            string _querylog = "";
            SqlCommand sqlCommand = base.GetNewCommand(SP_GET_DIC_MEDICO_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            _querylog = SP_GET_DIC_MEDICO_SYNC;
            SqlDataReader sqlDataReader = null;

            try
            {
                sqlDataReader = sqlCommand.ExecuteReader();
                List<DictamenMedicoDto> listDicMedicAux = new List<DictamenMedicoDto>();

                while (sqlDataReader.Read())
                {
                    DictamenMedicoDto dictaMedicAux;
                    // Columns are read by position in the same order the insert sends them, until
                    // the last field.
                    int nIndice = 0;

                    dictaMedicAux = new DictamenMedicoDto();
                    dictaMedicAux.sCURPNino = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    dictaMedicAux.dFechaRevisionMedica = DBNullToNotNull.GetDateTime(sqlDataReader, nIndice++);
                    dictaMedicAux.iCveIndTalla = DBNullToNotNull.GetInt16(sqlDataReader, nIndice++);
                    dictaMedicAux.iCveIndPeso = DBNullToNotNull.GetInt16(sqlDataReader, nIndice++);
                    dictaMedicAux.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, nIndice++);
                    dictaMedicAux.bRequiereRevaloracion = DBNullToNotNull.GetBool(sqlDataReader, nIndice++);
                    // This column is fetched by name, so the procedure must expose a column called
                    // dFechaRevaloracion. A DBNull value turns into an empty string and therefore
                    // into null; any other value is cast directly to DateTime.
                    dictaMedicAux.dFechaRevaloracion = !string.IsNullOrEmpty(sqlDataReader["dFechaRevaloracion"].ToString()) ? (DateTime?)sqlDataReader["dFechaRevaloracion"] : null;

                    listDicMedicAux.Add(dictaMedicAux);
                }

                return listDicMedicAux;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DictamentMedicoDao - SP_GET_DIC_MEDICO_SYNC : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Close runs only if ExecuteReader succeeded and the reader is still open.
                if (sqlDataReader != null && sqlDataReader.IsClosed == false)
                {
                    sqlDataReader.Close();
                }
            }
        }
        #endregion
    }
}
