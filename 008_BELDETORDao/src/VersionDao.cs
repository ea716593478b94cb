/*
 * Reads and writes version records through stored procedures on the connection and transaction
 * given to the constructor. It counts versions, creates a version from an OID, a description and a
 * current flag, runs a parameterless version update, lists versions for synchronization and runs
 * the sync update for one OID. Each write reports true once its procedure returns without an
 * exception. Every method builds a call text for the log before executing; the sync update wraps
 * the database error in a plain Exception, while the other methods rethrow the SqlException.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class VersionDao : AbstractDao
    {
        private const String SP_SEARCH_VERSION_SYNC = "usp_ReadSyncVersion";
        private const String SP_UPDATE_VERSION_SYNC = "usp_UpdateSyncVersion";
        private const String SP_GET_COUNT_VERSIONES = "usp_ReadVersionCount";

        private const String SP_UPDATE_VERSION = "usp_UpdateVersion";
        private const String SP_INSERT_VERSION = "usp_CreateVersionOID";

        public VersionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns the first column of the first row as an int; ExecuteScalar gives null when there
        /// is no row, and Convert.ToInt32 turns that null into 0.
        /// </summary>
        public int GET_COUNT_VERSIONES()
        {
            String cadena = "";
            try
            {
                SqlCommand objCMD = base.GetNewCommand(SP_GET_COUNT_VERSIONES);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                cadena = SP_GET_COUNT_VERSIONES;
                int iResultado = 0;
                iResultado = Convert.ToInt32(objCMD.ExecuteScalar());
                return iResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("VersionDao - GET_COUNT_VERSIONES : " + cadena + " | Error: " + ex.Message);
                // Rethrows the SqlException after logging; here the call text is only the
                // procedure name, because no parameters are sent.
                throw ex;
            }
        }

        /// <summary>
        /// Runs the update procedure without sending any parameters and returns true once it
        /// completes.
        /// </summary>
        public bool UPDATE_VERSION(VersionDto dto)
        {
            String cadena = "";
            try
            {
                SqlCommand objCMD = base.GetNewCommand(SP_UPDATE_VERSION);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                cadena = SP_UPDATE_VERSION;
                bool blnResultado = false;
                int iRow = objCMD.ExecuteNonQuery();
                // True means only that no exception was thrown; the affected row count in iRow is
                // not checked.
                blnResultado = true;
                return blnResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("VersionDao - UPDATE_VERSION : " + cadena + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Creates a version row from sOIDVersion, sDescripcion and iActual, and returns true once
        /// the call completes, since a database failure throws instead.
        /// </summary>
        public bool INSERT_VERSION(VersionDto dto)
        {
            String cadena = "";
            try
            {
                SqlCommand objCMD = base.GetNewCommand(SP_INSERT_VERSION);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                objCMD.Parameters.Add(AbstractDao.NewInputParameter("@p_cOIDVersion", System.Data.SqlDbType.VarChar, dto.sOIDVersion));
                objCMD.Parameters.Add(AbstractDao.NewInputParameter("@p_cDescripcion", System.Data.SqlDbType.VarChar, dto.sDescripcion));
                objCMD.Parameters.Add(AbstractDao.NewInputParameter("@p_iActual", System.Data.SqlDbType.Int, dto.iActual));
                // Null strings print as null in the log text. For OID A1, a null description and
                // iActual 1, the text reads: usp_CreateVersionOID @p_cOIDVersion = A1,
                // @p_cDescripcion = null, @p_iActual = 1.
                cadena = "usp_CreateVersionOID @p_cOIDVersion = " + ((dto.sOIDVersion == null) ? "null" : dto.sOIDVersion) + ", @p_cDescripcion = " + ((dto.sDescripcion == null) ? "null" : dto.sDescripcion) + ", @p_iActual = " + dto.iActual.ToString();
                bool blnResultado = false;
                int iRow = objCMD.ExecuteNonQuery();
                blnResultado = true;
                return blnResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("VersionDao - INSERT_VERSION : " + cadena + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists every row the sync procedure returns, one new VersionDto per row, or an empty list
        /// when there are none.
        /// </summary>
        public List<VersionDto> SEARCH_VERSION_SYNC()
        {
            String cadena = "";
            try
            {
                SqlCommand objCMD = base.GetNewCommand(SP_SEARCH_VERSION_SYNC);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                cadena = SP_SEARCH_VERSION_SYNC;
                int iResultado = 0;
                SqlDataReader dataReader = objCMD.ExecuteReader();
                List<VersionDto> listResultado = new List<VersionDto>();
                while (dataReader.Read())
                {
                    int indice;
                    VersionDto dtoResultado;
                    indice = 0;
                    dtoResultado = new VersionDto();
                    // Columns are read by position in the order OID, description, date, current
                    // flag; reordering the procedure's output breaks this mapping.
                    dtoResultado.sOIDVersion = DBNullToNotNull.GetString(dataReader, indice++);
                    dtoResultado.sDescripcion = DBNullToNotNull.GetString(dataReader, indice++);
                    dtoResultado.dFecha = DBNullToNotNull.GetDateTime(dataReader, indice++);
                    dtoResultado.iActual = DBNullToNotNull.GetInt(dataReader, indice++);
                    listResultado.Add(dtoResultado);
                    iResultado++;
                }
                dataReader.Close();
                return listResultado;
            }
            catch (SqlException ex)
            {
                // This log prefix is SYNC VERSION rather than the class name used by the other
                // methods, so search the log for that text.
                CommonLogger.EscribeLog("SYNC VERSION - SEARCH_VERSION_SYNC : " + cadena + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the sync update for the OID in dto.sOIDVersion and returns true once it completes.
        /// </summary>
        public bool UPDATE_VERSION_SYNC(VersionDto dto)
        {
            String cadena = "";
            try
            {
                SqlCommand objCMD = base.GetNewCommand(SP_UPDATE_VERSION_SYNC);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                objCMD.Parameters.Add(AbstractDao.NewInputParameter("@p_OIDVersion", System.Data.SqlDbType.VarChar, dto.sOIDVersion));
                // The log text shows the trimmed OID, while the parameter carries it unchanged.
                // sOIDVersion must not be null, because Trim is called on it.
                cadena = "usp_UpdateSyncVersion  @p_OIDVersion = " + dto.sOIDVersion.Trim();
                bool blnResultado = false;
                int iRow = objCMD.ExecuteNonQuery();
                blnResultado = true;
                return blnResultado;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("SYNC VERSION - UPDATE_VERSION_SYNC : " + cadena + " | Error: " + sqlEx.Message);
                // Unlike the other methods, this throws a new plain Exception with the logged
                // text, so callers catching SqlException will not catch it, and the original
                // exception is not attached as its inner exception.
                throw new Exception("SYNC VERSION - UPDATE_VERSION_SYNC : " + cadena + " | Error: " + sqlEx.Message);
            }
        }
    }
}
