/*
 * Runs the usp_IpeReadCategorias stored procedure with no parameters and maps each returned row,
 * by column position, into a CategoriasExtendedDto holding a category code and description plus a
 * classification code and description. A SqlException is written to the common log with the
 * procedure name and rethrown to the caller.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    public class CategoriasDao : AbstractDao
    {

        private const string SP_SEARCH_CATEGORIAS = "usp_IpeReadCategorias";

        public CategoriasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public List<CategoriasExtendedDto> SEARCH_CATEGORIAS()
        {
            string sqlTrace = "";

            try {
                SqlCommand command = GetNewCommand(SP_SEARCH_CATEGORIAS);
                command.CommandType = CommandType.StoredProcedure;

                sqlTrace = SP_SEARCH_CATEGORIAS;
                
                SqlDataReader reader = command.ExecuteReader();
                List<CategoriasExtendedDto> list = new List<CategoriasExtendedDto>();

                while (reader.Read())
                {
                    CategoriasExtendedDto dto = new CategoriasExtendedDto();
                    // Columns are read by ordinal, so the procedure must return them in exactly
                    // this order: category code, category text, classification code,
                    // classification text. Reordering the result set would shift values between
                    // fields without any error.
                    int i = 0;
                    dto.siCveCategoria = DBNullToNotNull.GetInt16(reader, i++);
                    dto.sDescCategoria = DBNullToNotNull.GetString(reader, i++);
                    dto.siCveClasificacion = DBNullToNotNull.GetInt16(reader, i++);
                    dto.sDescClasificacion = DBNullToNotNull.GetString(reader, i++);

                    list.Add(dto);
                }
                reader.Close();

                return list;

            } catch (SqlException e) {
                CommonLogger.EscribeLog("CategoriasDao - SEARCH_CATEGORIAS : " + sqlTrace + " | Error: " + e.Message);
                throw e;
            }
        }


    }
}
