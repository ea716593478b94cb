/*
 * Data access for the table that tracks installed versions of the Windows service. It can check
 * whether a named database object exists, read the latest version rows, and insert or update a
 * version entry. Each method runs a stored procedure on the connection and transaction passed to
 * the constructor. It keeps a text copy of the call in sSql so that a SqlException can be logged
 * with that text and then rethrown. The write methods return true when the call completes, because
 * any failure is raised as an exception.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class InstalacionServicioWinDao : AbstractDao
    {
        #region SP:

        /// <summary>
        /// Stored procedure that answers whether a database object with the given name exists.
        /// </summary>
        private const string SP_GET_EXITE_TABLA = "usp_ReadObject";
        private const string SP_SEARCH_OBTEN_ULTIMA_VERSION = "usp_ReadInstalacionServicioWinUltima";
        private const string SP_INSERT_INSTALACION_SER_WIN = "usp_CreateInstalacionServicioWin";
        private const string SP_UPDATE_INSTALACION_SER_WIN = "usp_UpdateInstalacionServicioWin";

        #endregion SP:

        #region Constructores:

        /// <summary>
        /// The connection and transaction come from the caller, who must open, commit and dispose
        /// of them.
        /// </summary>
        public InstalacionServicioWinDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion Constructores:

        #region Metodos:

        /// <summary>
        /// Asks the database whether the table named in dto.sTabla exists. Callers can run this
        /// check before touching the version table.
        /// </summary>
        public bool GET_EXITE_TABLA(InstalacionServicioWinExtendedDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_GET_EXITE_TABLA);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cname", SqlDbType.VarChar, dto.sTabla));

                sSql = "usp_ReadObject @p_cname = " + (dto.sTabla != null ? dto.sTabla : "null");

                //Se ejecuta el SP:
                bool bRetorno = false;
                // ExecuteScalar returns the first column of the first row, or null when there are
                // no rows. Convert.ToBoolean turns null into false, 0 into false and 1 into true.
                // A DBNull result throws InvalidCastException, which the SqlException handler
                // below does not catch.
                bRetorno = Convert.ToBoolean(comando.ExecuteScalar());
                return bRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - GET_EXITE_TABLA : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Reads the rows the procedure reports as the latest versions, one DTO per row. The list
        /// is empty when no rows come back.
        /// </summary>
        public List<InstalacionServicioWinDto> SEARCH_OBTEN_ULTIMA_VERSION()
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_OBTEN_ULTIMA_VERSION);
                comando.CommandType = CommandType.StoredProcedure;

                // The procedure takes no parameters, so the log text is just its name.
                sSql = SP_SEARCH_OBTEN_ULTIMA_VERSION;

                //Se ejecuta el SP:
                SqlDataReader oReader = comando.ExecuteReader();
                List<InstalacionServicioWinDto> lstRetorno = new List<InstalacionServicioWinDto>();

                while (oReader.Read())
                {
                    InstalacionServicioWinDto dto;
                    int iCampo = 0;

                    dto = new InstalacionServicioWinDto();

                    // Columns are read by position: version, then date, then status. Changing the
                    // procedure's column order would put values into the wrong fields.
                    dto.sVersion = DBNullToNotNull.GetString(oReader, iCampo++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(oReader, iCampo++);
                    dto.bEstatus = DBNullToNotNull.GetBool(oReader, iCampo++);

                    lstRetorno.Add(dto);
                }

                // The reader is closed only on the success path. A failure inside the loop leaves
                // it to the caller's connection handling.
                oReader.Close();

                return lstRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - SEARCH_OBTEN_ULTIMA_VERSION : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Registers a version by sending only sVersion. The result is true when the call
        /// completes.
        /// </summary>
        public bool INSERT_INSTALACION_SER_WIN(InstalacionServicioWinExtendedDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_INSERT_INSTALACION_SER_WIN);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cVersion", SqlDbType.VarChar, dto.sVersion));

                // Log-only text; a null version is shown as the word null.
                sSql = "usp_CreateInstalacionServicioWin @p_cVersion = " + (dto.sVersion != null ? dto.sVersion : "null");

                bool bRetorno = false;

                comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - INSERT_INSTALACION_SER_WIN : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Takes the base DTO, while the insert takes the extended one. Like the insert, it sends
        /// only sVersion.
        /// </summary>
        public bool UPDATE_INSTALACION_SER_WIN(InstalacionServicioWinDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_INSTALACION_SER_WIN);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cVersion", SqlDbType.VarChar, dto.sVersion));

                sSql = "usp_UpdateInstalacionServicioWin @p_cVersion = " + (dto.sVersion != null ? dto.sVersion : "null");

                bool bRetorno = false;

                // The affected-row count is not checked, so true does not prove that a row matched
                // the version.
                comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - UPDATE_INSTALACION_SER_WIN : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion Metodos:
    }
}
