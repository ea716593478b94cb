/*
 * Loads every group returned by a stored procedure into a list of GrupoDto, reading four string
 * columns by position. The command is created and configured before the try block, so only
 * execution and reading fall under the SqlException handler, which logs and rethrows. The finally
 * block closes the reader on both the success and the error path.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System.Data;

namespace BELDETOR.Dao
{
    public class GruposDao : AbstractDao
    {
        private const string SP_GET_GRUPOS_SYNC = "usp_ReadSyncGrupos";

        public GruposDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public List<GrupoDto> ObtenerGruposSync()
        {
            string query = "";
            SqlCommand cmd = GetNewCommand(SP_GET_GRUPOS_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            // Copies the procedure name into query so that a failure logged in the catch names it.
            query = SP_GET_GRUPOS_SYNC;
            // Declared outside the try so that the finally block can reach it. It stays null if
            // ExecuteReader throws.
            SqlDataReader reader = null;
            try
            {
                reader = cmd.ExecuteReader();
                List<GrupoDto> list = new List<GrupoDto>();
                while (reader.Read())
                {
                    GrupoDto grupoAux;
                    int indice = 0;
                    grupoAux = new GrupoDto();
                    // Ordinals follow the procedure's column order: 0 group id, 1 name, 2 razon
                    // social, 3 parent group id.
                    grupoAux.sOIDGrupo = DBNullToNotNull.GetString(reader, indice++);
                    grupoAux.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    grupoAux.sRazonSocial = DBNullToNotNull.GetString(reader, indice++);
                    grupoAux.sOIDGrupoPadre = DBNullToNotNull.GetString(reader, indice++);
                    list.Add(grupoAux);
                }
                // When the procedure returns no rows, the caller gets an empty list rather than
                // null.
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("GruposDao - SP_GET_GRUPOS_SYNC : " + query + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The null check covers a failed ExecuteReader. The IsClosed check skips a reader
                // that is already closed.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }
    }
}
