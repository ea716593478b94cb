/*
 * Loads the EntidadFederativa catalogue from a parameterless stored procedure. It maps ordinal 0
 * of each row to a small-integer key and ordinal 1 to a description.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class EntidadFederativaDao : AbstractDao
    {
        private const String SP_SEARCH_ENTIDAD_FEDERATIVA = "usp_ReadEntidadFederativa";
        /// <summary>
        /// Constructor Transaccional
        /// </summary>
        public EntidadFederativaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Returns a new DTO per row, in the order the procedure yields them; no rows give an empty
        /// list, never null. Only a SqlException is logged, with the procedure name as the query
        /// text, before it is rethrown.
        /// </summary>
        public List<EntidadFederativaDto> SEARCH_ENTIDAD_FEDERATIVA()
        {
            String query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ENTIDAD_FEDERATIVA);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                query = SP_SEARCH_ENTIDAD_FEDERATIVA;
                SqlDataReader reader = sqlCommand.ExecuteReader();
                List<EntidadFederativaDto> listaRetorno = new List<EntidadFederativaDto>();
                while (reader.Read())
                {
                    EntidadFederativaDto retorno;
                    int index = 0;
                    retorno = new EntidadFederativaDto();
                    // Columns are read by position, so the procedure must return the key first and
                    // the description second.
                    retorno.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, index++);
                    retorno.sDescripcion = DBNullToNotNull.GetString(reader, index++);
                    listaRetorno.Add(retorno);
                }
                // Closed before returning because an open SqlDataReader keeps its connection busy
                // for other commands.
                reader.Close();
                return listaRetorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EntidadFederativaDao - SEARCH_ENTIDAD_FEDERATIVA : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }
      
    }
}
