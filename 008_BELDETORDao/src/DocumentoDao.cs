/*
 * Reads document lists for one sCURPNino value through four stored procedures.
 * SEARCH_DOCUMENTOS_ENTREGAR maps rows of usp_ReadDocumentoCurp into DocumentoDto objects by
 * column position. The four DS_ methods instead fill an untyped DataSet through SqlDataAdapter and
 * leave reading its shape to the caller. Each method builds a log-only call text in sql, and on
 * SqlException logs it with the error message and throws again.
 */
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Dao
{
    public class DocumentoDao : AbstractDao
    {
        #region Constantes
        /// <summary>
        /// Go by each string value when tracing which procedure a method runs. For example,
        /// SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR runs usp_ReadGrupoDocumentoDocumento, and
        /// SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS runs usp_ReadGrupoDocumentoCurp.
        /// </summary>
        private const string SP_SEARCH_DOCUMENTOS_ENTREGAR = "usp_ReadDocumentoCurp";
        private const string SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR = "usp_ReadGrupoDocumentoDocumento";

        private const string SP_DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS = "usp_ReadDocumentoNinoDocumento";
        private const string SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS = "usp_ReadGrupoDocumentoCurp";
        #endregion

        public DocumentoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Only the first three columns of each row are read: 0 sCveDocumento, 1
        /// sCveGrupoDocumento, 2 sDescripcion. Any further columns the procedure returns are
        /// ignored, and a result with no rows gives an empty list.
        /// </summary>
        public List<DocumentoDto> SEARCH_DOCUMENTOS_ENTREGAR(DocumentoExtendedDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_DOCUMENTOS_ENTREGAR);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_SEARCH_DOCUMENTOS_ENTREGAR + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // The reader must be closed before another command can use the same connection,
                // which is why Close follows the loop.
                SqlDataReader objRdr = objCmd.ExecuteReader();
                List<DocumentoDto> lstResultado = new List<DocumentoDto>();
                while (objRdr.Read())
                {
                    DocumentoDto objDto;
                    int i = 0;
                    objDto = new DocumentoDto
                    {
                        sCveDocumento = DBNullToNotNull.GetString(objRdr, i++),
                        sCveGrupoDocumento = DBNullToNotNull.GetString(objRdr, i++),
                        sDescripcion = DBNullToNotNull.GetString(objRdr, i++),
                    };
                    lstResultado.Add(objDto);
                }
                objRdr.Close();

                return lstResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - SEARCH_DOCUMENTOS_ENTREGAR : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs the same procedure with the same parameter as SEARCH_DOCUMENTOS_ENTREGAR, but keeps
        /// every column it returns. The adapter adds one DataTable per result set, so the first set
        /// is in ds.Tables[0] and column order no longer matters to this code.
        /// </summary>
        public DataSet DS_SEARCH_DOCUMENTOS_ENTREGAR(DocumentoExtendedDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_DOCUMENTOS_ENTREGAR);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_SEARCH_DOCUMENTOS_ENTREGAR + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                DataSet ds = new DataSet();
                // SqlDataAdapter.Fill opens the command's connection if it is closed and closes it
                // again afterwards, while an open connection stays open. No reader remains open
                // once Fill returns.
                SqlDataAdapter da = new SqlDataAdapter(objCmd);
                da.Fill(ds);

                return ds;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_DOCUMENTOS_ENTREGAR : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Follows the same steps as DS_SEARCH_DOCUMENTOS_ENTREGAR but runs
        /// usp_ReadGrupoDocumentoDocumento, with the same single key as its filter.
        /// </summary>
        public DataSet DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR(DocumentoExtendedDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                DataSet ds = new DataSet();
                SqlDataAdapter da = new SqlDataAdapter(objCmd);
                da.Fill(ds);

                return ds;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_GRUPO_DOCUMENTOS_ENTREGAR : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs usp_ReadDocumentoNinoDocumento with the same single parameter and returns its raw
        /// result sets. Any column mapping is left to the caller.
        /// </summary>
        public DataSet DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS(DocumentoExtendedDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS);
                objCmd.CommandType = CommandType.StoredProcedure;

                objCmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                DataSet ds = new DataSet();
                SqlDataAdapter da = new SqlDataAdapter(objCmd);
                da.Fill(ds);

                return ds;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_DOCUMENTOS_ENTREGAR_PADECIDAS : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        public DataSet DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS(DocumentoExtendedDto dto)
        {
            string sql = "";
            try
            {
                SqlCommand objCmd = GetNewCommand(SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS);
                objCmd.CommandType = CommandType.StoredProcedure;

                // This procedure receives @p_CurpNino, spelled differently from @p_cCURPNino in
                // the other methods. The name sent must match this procedure's own declaration.
                objCmd.Parameters.Add(NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sql = SP_DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS + " @p_CurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                DataSet ds = new DataSet();
                SqlDataAdapter da = new SqlDataAdapter(objCmd);
                // A result with no rows still yields a DataTable with zero rows, not a null
                // DataSet.
                da.Fill(ds);

                return ds;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentoDao - DS_SEARCH_DOCUMENTOS_GRUPO_ENTREGAR_PADECIDAS : " + sql +
                    " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
