/*
 * Reads two kinship catalogs, each from its own parameterless stored procedure, into lists of key
 * and description pairs. Both methods build the command and read columns 0 and 1 by position into
 * a new ParentescoDto per row. They then close the reader and return the list. A SqlException is
 * logged with the call text and rethrown.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class ParentescoDao : AbstractDao
    {

        private const string SP_SEARCH_PARENTESCO = "usp_ReadParentescoAplicaAseg";

        private const string SP_SEARCH_PARENTESCO_PERSONA_AUTORIZADA = "usp_ReadParentescoAplicaAut";

        public ParentescoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Kinship options from usp_ReadParentescoAplicaAseg; a result with no rows gives an empty
        /// list rather than null.
        /// </summary>
        public List<ParentescoDto> SEARCH_PARENTESCO()
        {
            string sSQL = "";

            try
            {
                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadParentescoAplicaAseg");
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // Set before execution so the log line names the procedure if ExecuteReader fails.
                sSQL = "usp_ReadParentescoAplicaAseg";

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                List<ParentescoDto> list = new List<ParentescoDto>();

                while (dataReader.Read())
                {
                    ParentescoDto dtoT;
                    int offsetColumn = 0;

                    dtoT = new ParentescoDto();
                    // Column 0 is the key and column 1 the description; the procedure must return
                    // them in this order.
                    dtoT.sCveParentesco = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);

                    list.Add(dtoT);
                }

                dataReader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ParentescoDao - SEARCH_PARENTESCO : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
            
        }

        /// <summary>
        /// Same steps as SEARCH_PARENTESCO against usp_ReadParentescoAplicaAut, so the two lists
        /// share the DTO shape but can differ in content.
        /// </summary>
        public List<ParentescoDto> SEARCH_PARENTESCO_PERSONA_AUTORIZADA()
        {
            string sSQL = "";

            try
            {
                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadParentescoAplicaAut");
                sqlCommand.CommandType = CommandType.StoredProcedure;

                sSQL = "usp_ReadParentescoAplicaAut";

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                List<ParentescoDto> list = new List<ParentescoDto>();

                while (dataReader.Read())
                {
                    ParentescoDto dtoT;
                    int offsetColumn = 0;

                    dtoT = new ParentescoDto();
                    dtoT.sCveParentesco = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);

                    list.Add(dtoT);
                }

                dataReader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("ParentescoDao - SEARCH_PARENTESCO_PERSONA_AUTORIZADA : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }
    }
}
