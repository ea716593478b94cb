/*
 * Inserts, counts and deletes document records identified by three keys: sCveDocumento,
 * sCveGrupoDocumento and sCURPNino. Each key is sent as a VarChar parameter to the operation's own
 * stored procedure. The insert and delete methods return true once ExecuteNonQuery completes,
 * while the lookup returns the procedure's scalar result as a string. A caller can check with
 * GET_EXISTE_DOCUMENTO_NINO before inserting or deleting, but nothing here enforces that order.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class DocumentosNinoDao : AbstractDao
    {
        #region Constantes
        private const string SP_INSERT_DOCUMENTOS_NINO = "usp_CreateDocumentoNino";
        private const string SP_GET_EXISTE_DOCUMENTO_NINO = "usp_ReadDocumentoNinoCount";
        private const string SP_DELETE_DOCUMENTOS_NINO = "usp_DeleteDocumentoNino";
        #endregion

        public DocumentosNinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns true whenever the insert procedure completes. Any failure reported by the
        /// database reaches the caller only as the SqlException thrown again below.
        /// </summary>
        public bool INSERT_DOCUMENTOS_NINO(DocumentosNinosDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_INSERT_DOCUMENTOS_NINO);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCveDocumento", SqlDbType.VarChar, dto.sCveDocumento));
                objCmd.Parameters.Add(NewInputParameter("@p_cCveGrupoDocumento", SqlDbType.VarChar, dto.sCveGrupoDocumento));
                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_INSERT_DOCUMENTOS_NINO + " @p_cCveDocumento = " + (dto.sCveDocumento == null ? "null" : dto.sCveDocumento) +
                    ", @p_cCveGrupoDocumento = " + (dto.sCveGrupoDocumento == null ? "null" : dto.sCveGrupoDocumento) +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool result = false;
                objCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentosNinoDao - INSERT_DOCUMENTOS_NINO : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the first column of the first row produced by usp_ReadDocumentoNinoCount,
        /// converted with Convert.ToString. A value of 2 comes back as "2", while no rows (null) or
        /// a database NULL (DBNull) come back as an empty string, so callers compare text rather
        /// than numbers.
        /// </summary>
        public string GET_EXISTE_DOCUMENTO_NINO(DocumentosNinosDto dto)
        {
            string sql = "";
            try
            {

                string result = "";
                SqlCommand objCmd = GetNewCommand(SP_GET_EXISTE_DOCUMENTO_NINO);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCveDocumento", SqlDbType.VarChar, dto.sCveDocumento));
                objCmd.Parameters.Add(NewInputParameter("@p_cCveGrupoDocumento", SqlDbType.VarChar, dto.sCveGrupoDocumento));
                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_GET_EXISTE_DOCUMENTO_NINO + " @p_cCveDocumento = " + (dto.sCveDocumento == null ? "null" : dto.sCveDocumento) +
                    ", @p_cCveGrupoDocumento = " + (dto.sCveGrupoDocumento == null ? "null" : dto.sCveGrupoDocumento) +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // Any further rows or columns the procedure returns are ignored by ExecuteScalar.
                result = Convert.ToString(objCmd.ExecuteScalar());
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentosNinoDao - GET_EXISTE_DOCUMENTO_NINO : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool DELETE_DOCUMENTOS_NINO(DocumentosNinosDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_DELETE_DOCUMENTOS_NINO);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCveDocumento", SqlDbType.VarChar, dto.sCveDocumento));
                objCmd.Parameters.Add(NewInputParameter("@p_cCveGrupoDocumento", SqlDbType.VarChar, dto.sCveGrupoDocumento));
                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_DELETE_DOCUMENTOS_NINO + " @p_cCveDocumento = " + (dto.sCveDocumento == null ? "null" : dto.sCveDocumento) +
                    ", @p_cCveGrupoDocumento = " + (dto.sCveGrupoDocumento == null ? "null" : dto.sCveGrupoDocumento) +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // The affected-row count is stored but not used, so deleting zero rows still
                // returns true.
                int result = objCmd.ExecuteNonQuery();
                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentosNinoDao - DELETE_DOCUMENTOS_NINO : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
