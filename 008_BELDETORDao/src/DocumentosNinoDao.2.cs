/*
 * Wraps four stored procedures over child-document rows, each row identified by the same three
 * values: document key, document group key and CURP. Insert, existence check and delete read those
 * three fields from a DocumentosNinosDto and bind them as VarChar input parameters on a command
 * taken from the base class. The sync read takes no input and builds one DTO per returned row.
 * Before running, each method builds a readable text copy of the call in sentencia, so a
 * SqlException can be logged with the arguments that caused it and then rethrown to the caller.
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
    /// <summary>
    /// Holds no state of its own beyond what the constructor passes to AbstractDao, and each method
    /// asks GetNewCommand for a fresh command.
    /// </summary>
    public class DocumentosNinoDao : AbstractDao
    {
        /// <summary>
        /// The first three procedure names are typed out again inside the sentencia strings, so a
        /// rename has to change both places to keep the logs accurate.
        /// </summary>
        private const string SP_INSERT_DOCUMENTOS_NINO = "usp_CreateDocumentoNino";
        private const string SP_GET_EXISTE_DOCUMENTO_NINO = "usp_ReadDocumentoNinoCount";
        private const string SP_DELETE_DOCUMENTOS_NINO = "usp_DeleteDocumentoNino";
        private const string SP_GET_DOCUMENTOS_NINO_SYNC = "usp_ReadSyncDocumentosNino";

        public DocumentosNinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public bool INSERT_DOCUMENTOS_NINO(DocumentosNinosDto dto)
        {
            string sentencia = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_INSERT_DOCUMENTOS_NINO);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCveDocumento", SqlDbType.VarChar, dto.sCveDocumento));
                command.Parameters.Add(NewInputParameter("@p_cCveGrupoDocumento", SqlDbType.VarChar, dto.sCveGrupoDocumento));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                

                // Used only for logging, and a null field prints as the word null. For example,
                // key A1, group null and CURP X give "usp_CreateDocumentoNino @p_cCveDocumento =
                // A1, @p_cCveGrupoDocumento = null, @p_cCURPNino = X".
                sentencia = "usp_CreateDocumentoNino @p_cCveDocumento = " + (dto.sCveDocumento == null ? "null" : dto.sCveDocumento) + ", @p_cCveGrupoDocumento = " + (dto.sCveGrupoDocumento == null ? "null" : dto.sCveGrupoDocumento) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);


                 
                bool registerOk = false;

                // The result becomes true once the procedure runs without throwing. The
                // affected-row count is not read, so a failure reaches the caller only as an
                // exception.
                command.ExecuteNonQuery();
                registerOk = true;

                return registerOk;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentosNinoDao - INSERT_DOCUMENTOS_NINO : " + sentencia + " | Error: " + ex.Message);
                // Only SqlException is logged here; any other exception type passes to the caller
                // without a log entry.
                throw ex;
            }
        }
        /// <summary>
        /// Returns the scalar result of the count procedure as text. If no row comes back,
        /// ExecuteScalar yields null and Convert.ToString turns it into an empty string, so callers
        /// may get "" as well as a number such as "0".
        /// </summary>
        public string GET_EXISTE_DOCUMENTO_NINO(DocumentosNinosDto dto)
        {
            string sentencia = "";
            try
            {
                string retorno = "";
                SqlCommand command = this.GetNewCommand(SP_GET_EXISTE_DOCUMENTO_NINO);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCveDocumento", SqlDbType.VarChar, dto.sCveDocumento));
                command.Parameters.Add(NewInputParameter("@p_cCveGrupoDocumento", SqlDbType.VarChar, dto.sCveGrupoDocumento));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));


                sentencia = "usp_ReadDocumentoNinoCount @p_cCveDocumento = " + (dto.sCveDocumento == null ? "null" : dto.sCveDocumento) + ", @p_cCveGrupoDocumento = " + (dto.sCveGrupoDocumento == null ? "null" : dto.sCveGrupoDocumento) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                retorno = Convert.ToString(command.ExecuteScalar());

                return retorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentosNinoDao - GET_EXISTE_DOCUMENTO_NINO : " + sentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        public bool DELETE_DOCUMENTOS_NINO(DocumentosNinosDto dto)
        {
            string sentencia = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_DELETE_DOCUMENTOS_NINO);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCveDocumento", SqlDbType.VarChar, dto.sCveDocumento));
                command.Parameters.Add(NewInputParameter("@p_cCveGrupoDocumento", SqlDbType.VarChar, dto.sCveGrupoDocumento));
                command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));


                sentencia = "usp_DeleteDocumentoNino @p_cCveDocumento = " + (dto.sCveDocumento == null ? "null" : dto.sCveDocumento) + ", @p_cCveGrupoDocumento = " + (dto.sCveGrupoDocumento == null ? "null" : dto.sCveGrupoDocumento) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                
                // The row count in retorno is not used. The method reports true whenever the
                // procedure does not throw, including when no row matched.
                var retorno = command.ExecuteNonQuery();
                var ok = (true);

                return ok;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DocumentosNinoDao - DELETE_DOCUMENTOS_NINO : " + sentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Reads every row the sync procedure returns and maps columns by position: 0 to
        /// sCveDocumento, 1 to sCveGrupoDocumento, 2 to sCURPNino. The procedure must keep that
        /// column order. An empty result gives an empty list, not null.
        /// </summary>
        public List<DocumentosNinosDto> ObtenerDocumentosNinosSync()
        {
            string sentencia = "";
            // The command is created outside the try, so an exception thrown while creating it
            // skips the logging below.
            SqlCommand command = this.GetNewCommand(SP_GET_DOCUMENTOS_NINO_SYNC);
            command.CommandType = System.Data.CommandType.StoredProcedure;
            sentencia = SP_GET_DOCUMENTOS_NINO_SYNC;
            SqlDataReader reader = null;
            try
            {
                reader = command.ExecuteReader();
                List<DocumentosNinosDto> editList = new List<DocumentosNinosDto>();
                while (reader.Read())
                {
                    DocumentosNinosDto dto;
                    // indice restarts at 0 for each row and advances after each column read.
                    int indice = 0;
                    dto = new DocumentosNinosDto();
                    dto.sCveDocumento = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCveGrupoDocumento = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    editList.Add(dto);
                }
                return editList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_SYNC : " + sentencia + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The reader is closed on both success and failure. With SqlClient, an open reader
                // blocks further commands on the same connection unless MARS is enabled.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }
    }
}
