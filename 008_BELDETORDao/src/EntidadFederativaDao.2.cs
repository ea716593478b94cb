/*
 * Loads the whole list of federal entities, each a smallint key plus a description, from one
 * stored procedure into EntidadFederativaDto objects.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class EntidadFederativaDao : AbstractDao
    {
        public EntidadFederativaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        private const string SP_SEARCH_ENTIDAD_FEDERATIVA = "usp_ReadEntidadFederativa";

        /// <summary>
        /// Columns are read by position: 0 is the smallint key and 1 is the description. An empty
        /// result returns an empty list, never null. The reader is closed before returning. A
        /// SqlException is logged with the procedure name and rethrown.
        /// </summary>
        public List<EntidadFederativaDto> SEARCH_ENTIDAD_FEDERATIVA()
        {
            string vsQuery = "";
            try
            {
                SqlCommand selectEntidadFederativaCmd = GetNewCommand(SP_SEARCH_ENTIDAD_FEDERATIVA);
                selectEntidadFederativaCmd.CommandType = CommandType.StoredProcedure;

                vsQuery = SP_SEARCH_ENTIDAD_FEDERATIVA;

                SqlDataReader SelectEntidadFederativaReader = selectEntidadFederativaCmd.ExecuteReader();
                List<EntidadFederativaDto> listaEntidadFederativaDto = new List<EntidadFederativaDto>();

                while (SelectEntidadFederativaReader.Read())
                {
                    EntidadFederativaDto dtoRet;
                    int i = 0;

                    dtoRet = new EntidadFederativaDto();
                    dtoRet.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(SelectEntidadFederativaReader, i++);
                    dtoRet.sDescripcion = DBNullToNotNull.GetString(SelectEntidadFederativaReader, i++);

                    listaEntidadFederativaDto.Add(dtoRet);
                }
                SelectEntidadFederativaReader.Close();

                return listaEntidadFederativaDto;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EntidadFederativaDao - SEARCH_ENTIDAD_FEDERATIVA : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }
    }
}
