/*
 * Runs usp_IpeReadIdiomas and returns one IdiomasDto per result row, with an Int16 code from
 * column 0 and a description from column 1. An empty result set yields an empty list, not null.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


namespace BELDETOR.Dao.Personal
{
    public class IdiomasDao: AbstractDao
    {

        private const string SP_SEARCH_IDIOMAS = "usp_IpeReadIdiomas";


        public IdiomasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public List<IdiomasDto> SEARCH_IDIOMAS()
        {
            string sqlTrace = "";

            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_IDIOMAS);
                command.CommandType = CommandType.StoredProcedure;

                sqlTrace = SP_SEARCH_IDIOMAS;

                SqlDataReader reader = command.ExecuteReader();
                List<IdiomasDto> list = new List<IdiomasDto>();

                while (reader.Read())
                {
                    IdiomasDto dto;                    
                    // Reads are positional, so a column added to the procedure before the
                    // description would land in the wrong field.
                    int i = 0;
                    dto = new IdiomasDto();
                    dto.siCveIdioma = DBNullToNotNull.GetInt16(reader, i++);
                    dto.sDescripcion = DBNullToNotNull.GetString(reader, i++);
                    
                    list.Add(dto);
                }

                reader.Close();
                return list;

            } catch (SqlException e) {
                // Only SqlException is caught; it is written to the common log with the procedure
                // name and then rethrown.
                CommonLogger.EscribeLog("IdiomasDao - SEARCH_IDIOMAS : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
        }




    }
}
