/*
 * Runs four stored procedures on the connection and transaction handed to the constructor. One
 * asks whether a named database object exists, one lists version rows (version text, date, status
 * flag), and two create or update a row identified only by a version string. Each method gets its
 * command from the base class, adds parameters, and builds a readable copy of the call that is
 * written to the log only when a SqlException occurs; the exception is then rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class InstalacionServicioWinDao : AbstractDao
    {
        #region "Constantes"

        private const string SP_GET_EXITE_TABLA = "usp_ReadObject";
        private const string SP_SEARCH_OBTEN_ULTIMA_VERSION = "usp_ReadInstalacionServicioWinUltima";
        private const string SP_INSERT_INSTALACION_SER_WIN = "usp_CreateInstalacionServicioWin";
        private const string SP_UPDATE_INSTALACION_SER_WIN = "usp_UpdateInstalacionServicioWin";

        #endregion

        #region Constructor

        /// <summary>
        /// Both arguments go straight to AbstractDao; nothing in this class opens, commits or
        /// disposes them, so that stays with the caller.
        /// </summary>
        public InstalacionServicioWinDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion
        #region Metodos

        public bool GET_EXITE_TABLA(InstalacionServicioWinExtendedDto dto) 
        {
            string string_comand = "";
            try
            {
                
                SqlCommand cmd = this.GetNewCommand(SP_GET_EXITE_TABLA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cname", System.Data.SqlDbType.VarChar, dto.sTabla));

                // This text is only for the log; a null table name prints as the word null, so
                // sTabla = "Sala" logs "usp_ReadObject @p_cname = Sala".
                string_comand = "usp_ReadObject @p_cname = " + ((dto.sTabla == null) ? "null" : dto.sTabla);

                bool dtResult = false;
                // ExecuteScalar gives the first column of the first row, or null when no row comes
                // back; Convert.ToBoolean turns null into false and 1 or 0 into true or false, so
                // an empty result reads as "not found".
                dtResult = System.Convert.ToBoolean(cmd.ExecuteScalar());

                return dtResult;

            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - GET_EXITE_TABLA : " + string_comand + " | " + "Error: " + e.Message);
                throw e;
            }
        }

        public List<InstalacionServicioWinDto> SEARCH_OBTEN_ULTIMA_VERSION() 
        {
            string stores = "";
            try
            {
                

                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_OBTEN_ULTIMA_VERSION);

                cmd.CommandType = CommandType.StoredProcedure;
                
                stores = SP_SEARCH_OBTEN_ULTIMA_VERSION;

                // Columns are read by position (version, date, status), so the procedure's select
                // list must keep that order or values land in the wrong fields.
                SqlDataReader dr = cmd.ExecuteReader();
                List<InstalacionServicioWinDto> dtResult = new List<InstalacionServicioWinDto>();

                while (dr.Read())
                {
                    InstalacionServicioWinDto dto;
                    int i = 0;

                    dto = new InstalacionServicioWinDto();
                    dto.sVersion = DBNullToNotNull.GetString(dr, i++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(dr, i++);
                    dto.bEstatus = DBNullToNotNull.GetBool(dr, i++);
                    
                    dtResult.Add(dto);
                }
                // The reader is closed before returning because a SqlConnection allows only one
                // open reader at a time unless MARS is enabled, and later commands in the
                // transaction need it.
                dr.Close();

                return dtResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - SEARCH_OBTEN_ULTIMA_VERSION : " + stores + " | " + "Error: " + ex.Message);
                throw ex;
            }
        }

        public bool INSERT_INSTALACION_SER_WIN(InstalacionServicioWinExtendedDto dto) 
        {
            String stores = "";
            try
            {

                SqlCommand cmd = this.GetNewCommand(SP_INSERT_INSTALACION_SER_WIN);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cVersion", System.Data.SqlDbType.VarChar, dto.sVersion));
                
                stores = "usp_CreateInstalacionServicioWin @p_cVersion = " + ((dto.sVersion == null) ? "null" : dto.sVersion);
                
                bool dtResult = false;

                // The result is true whenever the procedure finishes without a SqlException; the
                // affected-row count is not looked at, so an insert that changed nothing still
                // reports true.
                cmd.ExecuteNonQuery();
                dtResult =  true;

                return dtResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - INSERT_INSTALACION_SER_WIN : " + stores + " | " + "Error: " + e.Message);
                throw e;
            }
        }

        public bool UPDATE_INSTALACION_SER_WIN(InstalacionServicioWinDto dto) 
        {
            String stores = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_INSTALACION_SER_WIN);
                cmd.CommandType = CommandType.StoredProcedure;

                // Only sVersion is sent, even though the method takes a whole
                // InstalacionServicioWinDto.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cVersion", System.Data.SqlDbType.VarChar, dto.sVersion));

                stores = "usp_UpdateInstalacionServicioWin @p_cVersion = " + ((dto.sVersion == null) ? "null" : dto.sVersion);

                bool dtResult = false;

                cmd.ExecuteNonQuery();
                dtResult = true;

                return dtResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("InstalacionServicioWinDao - UPDATE_INSTALACION_SER_WIN : " + stores + " | " + "Error: " + e.Message);
                throw e;
            }

        }
        #endregion
    }
}
