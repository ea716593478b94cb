#region Librerias
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
#endregion

namespace BELDETOR.Dao
{
    /// <summary>
    /// Reads and writes catalogue and sync versions through stored procedures on the shared
    /// connection and transaction.
    /// </summary>
    public class VersionDao : AbstractDao
    {
        public VersionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        #region Busqueda de Version de Sync
        /// <summary>
        /// Constante que obtiene los datos de Sync
        /// </summary>
        private const string SP_SEARCH_VERSION_SYNC = "usp_ReadSyncVersion";

        /// <summary>
        /// Procedimiento que actualiza una versión
        /// </summary>
        private const string SP_UPDATE_VERSION = "usp_UpdateVersion";

        /// <summary>
        /// Actualizar un registro de Sync en el siguiente objeto
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la busqueda</param>
        public bool UPDATE_VERSION(VersionDto dto)
        {
            string sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_VERSION);
                cmd.CommandType = CommandType.StoredProcedure;

                // The procedure takes no parameters, so the logged text is only its name and dto
                // is not used.
                sSQL = SP_UPDATE_VERSION;

                bool band = false;
                int regs = cmd.ExecuteNonQuery();
                // True only means no SqlException was raised; the affected row count in regs is
                // never checked, so zero rows updated still returns true.
                band = true;

                return band;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("VersionDao - UPDATE_VERSION : " + sSQL + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Datos de Version SYNC obtiene los el último Sync de los datos del catálogo y la base datos en el celular
        /// </summary>
        /// <returns>Retorna los valores obtenidos</returns>
        public List<VersionDto> SEARCH_VERSION_SYNC()
        {
            string cmdText = "";
            // The command is built outside the try, so errors raised while creating it are not
            // logged here.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_VERSION_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            
            cmdText = SP_SEARCH_VERSION_SYNC;
            int iContador = 0;
            SqlDataReader dr = null;
            try
            {
                dr = cmd.ExecuteReader();
                List<VersionDto> dResults = new List<VersionDto>();

                // Columns are read by position, so the procedure must return OID, description,
                // date and the current flag in that order.
                while (dr.Read())
                {
                    int iCol = 0;
                    VersionDto dResult = new VersionDto();
                    dResult.sOIDVersion = DBNullToNotNull.GetString(dr, iCol++);
                    dResult.sDescripcion = DBNullToNotNull.GetString(dr, iCol++);
                    dResult.dFecha = DBNullToNotNull.GetDateTime(dr, iCol++);
                    dResult.iActual = DBNullToNotNull.GetInt(dr, iCol++);

                    dResults.Add(dResult);
                    iContador++;
                }

                return dResults;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SYNC VERSION - SEARCH_VERSION_SYNC : " + cmdText + " | Error: " + sqlException.Message);
                throw sqlException;
            }
            finally
            {
                // Closing in finally frees the connection for the next command even when a read
                // throws.
                if (dr != null && !dr.IsClosed) { dr.Close(); }
            }
        }

        /// <summary>
        /// Procedimiento que actualiza una versión en la tabla tSyncVersion
        /// </summary>
        private const string SP_UPDATE_VERSION_SYNC = "usp_UpdateSyncVersion";
        /// <summary>
        /// Actualizar parámetros de Versión SYNC 
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la busqueda</param>
        public bool UPDATE_VERSION_SYNC(VersionDto dto)
        {
            string  sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_VERSION_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_OIDVersion", System.Data.SqlDbType.VarChar, dto.sOIDVersion));

                // Trim runs only for the log text, and it throws NullReferenceException when
                // sOIDVersion is null, before the command is executed; the parameter still gets
                // the untrimmed value.
                sSQL = "usp_UpdateSyncVersion" +
                    "  @p_OIDVersion = " + dto.sOIDVersion.Trim()
                    ;

                bool band = false;
                int regs = cmd.ExecuteNonQuery();
                band = true;

                return band;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SYNC VERSION - UPDATE_VERSION_SYNC : " + sSQL + " | Error: " + sqlException.Message);
                // Unlike the other methods, this one wraps the error in a plain Exception, so
                // callers catching SqlException will not see it and the original stack is lost.
                throw new Exception("SYNC VERSION - UPDATE_VERSION_SYNC : " + sSQL + " | Error: " + sqlException.Message);
            }
        }
        #endregion

        #region Verificar si el SYNC va iniciar el descargue de datos nuevos
        /// <summary>
        /// Procedimiento que verifica la versión Sync que se están recibiendo.
        /// </summary> 
        private const string SP_VERIFICA_VERSION_SYNC = "usp_VerificaSync";
        /// <summary>
        /// Verificar la versión del Sync a procesar
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la busqueda</param>
        public int VERIFICA_VERSION_SYNC(VersionDto dto)
        {
            string cmdText = "";

            SqlCommand cmd = GetNewCommand(SP_VERIFICA_VERSION_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_cOIDVersion", System.Data.SqlDbType.VarChar, dto.sOIDVersion));

            cmdText = SP_VERIFICA_VERSION_SYNC;
            try
            {
                // The procedure's RETURN value is the result of the check, so it is read from a
                // ReturnValue parameter and not from rows.
                SqlParameter paramVal = cmd.Parameters.Add("RetVal", System.Data.SqlDbType.Int);
                paramVal.Direction = ParameterDirection.ReturnValue;
                cmd.ExecuteNonQuery();
                // The cast needs the parameter to hold an int after execution; a null or DBNull
                // value would make it throw InvalidCastException.
                return (int)paramVal.Value;

            }
            catch (SqlException sqlException)
            {
                // The log tag names SEARCH_VERSION_SYNC even though this method is the verify
                // call.
                CommonLogger.EscribeLog("SYNC VERSION - SEARCH_VERSION_SYNC : " + cmdText + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion

        #region Insertar Master Versión
        /// <summary>
        /// Constante que obtiene el SP para crear una versión master
        /// </summary>
        private const string SP_INSERT_VERSION = "usp_CreateVersionOID";

        /// <summary>
        /// Insertar un registro en una versión master de Catalogo en el siguiente objeto
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la inserción</param>
        public bool INSERT_VERSION(VersionDto dto)
        {
            string sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_VERSION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cOIDVersion", System.Data.SqlDbType.VarChar, dto.sOIDVersion));
                cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", System.Data.SqlDbType.VarChar, dto.sDescripcion));
                cmd.Parameters.Add(NewInputParameter("@p_iActual", System.Data.SqlDbType.Int, dto.iActual));
                // Null values are written as the word null so the logged call can be read as it
                // was sent.
                sSQL = SP_INSERT_VERSION + " @p_cOIDVersion = " + (dto.sOIDVersion == null ? "null" : dto.sOIDVersion)
                    + ", @p_cDescripcion = " +
                    (dto.sDescripcion == null ? "null" : dto.sDescripcion)
                    + ", @p_iActual = " +
                    (dto.iActual == null ? "null" : dto.iActual.ToString())
                    ;

                bool band = false;
                // The result is true whenever the procedure runs without error, whether or not a
                // row was inserted.
                int regs = cmd.ExecuteNonQuery();
                band = true;

                return band;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("VersionDao - INSERT_VERSION : " + sSQL + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion
        #region Insertar Sync Version
        /// <summary>
        /// Constante que obtiene el SP para crear o actualizar un registro de la versión para Sync
        /// </summary>
        private const string SP_UPDATEINSERT_VERSION_SYNC = "usp_UpdateInsertSyncVersion";

        /// <summary>
        /// Inserta un registro en el version sync de Catalogo
        /// </summary>
        /// <param name="dto">DTO objeto que se ocupa como referencia para la inserción</param>
        public bool UPDATEINSERT_VERSION(VersionDto dto)
        {
            string sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATEINSERT_VERSION_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cOIDVersion", System.Data.SqlDbType.VarChar, dto.sOIDVersion));
                cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", System.Data.SqlDbType.VarChar, dto.sDescripcion));
                cmd.Parameters.Add(NewInputParameter("@p_iActual", System.Data.SqlDbType.Int, dto.iActual));
                // The procedure decides whether to insert or update; this method passes the same
                // three values either way.
                sSQL = SP_UPDATEINSERT_VERSION_SYNC + " @p_cOIDVersion = " + (dto.sOIDVersion == null ? "null" : dto.sOIDVersion)
                    + ", @p_cDescripcion = " +
                    (dto.sDescripcion == null ? "null" : dto.sDescripcion)
                    + ", @p_iActual = " +
                    (dto.iActual == null ? "null" : dto.iActual.ToString())
                    ;

                bool band = false;
                int regs = cmd.ExecuteNonQuery();
                band = true;

                return band;
            }
            catch (SqlException sqlException)
            {
                // The log tag reuses INSERT_VERSION, so entries from this method look like they
                // came from the insert.
                CommonLogger.EscribeLog("VersionDao - INSERT_VERSION : " + sSQL + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion
        #region Obtener el número de versiones
        /// <summary>
        /// Procedimiento que obtiene la cantidad de versiones existentes en la BD
        /// </summary>
        private const string SP_GET_COUNT_VERSIONES = "usp_ReadVersionCount";
        /// <summary>
        /// Obtener cantidad de versiones en Base de datos
        /// </summary>
        /// <returns></returns>
        public int GET_COUNT_VERSIONES()
        {
            string sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_COUNT_VERSIONES);
                cmd.CommandType = CommandType.StoredProcedure;

                sSQL = SP_GET_COUNT_VERSIONES;

                int regs = 0;
                // ExecuteScalar returns the first column of the first row; when there are no rows
                // it returns null, and Convert.ToInt32 turns that into 0.
                regs = System.Convert.ToInt32( cmd.ExecuteScalar());
                return regs;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("VersionDao - GET_COUNT_VERSIONES : " + sSQL + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion

    }
}
