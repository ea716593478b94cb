/*
 * Runs a stored procedure that takes no parameters and turns each returned row into a status DTO
 * holding a key and a description. SQL errors are logged with the procedure name and then
 * rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao
{
    public class EvDEstatusExamenDao : AbstractDao
    {
        private const string SP_SEARCH_EVD_ESTATUS_EXAMEN = "usp_ReadEstatusExamen";

        public EvDEstatusExamenDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Builds the list row by row, so a procedure that returns no rows gives an empty list
        /// rather than null.
        /// </summary>
        public List<EvDEstatusExamenDto> SEARCH_EVD_ESTATUS_EXAMEN(EvDEstatusExamenDto dto)
        {
            string sSp = "";
            try
            {
                SqlCommand sqlComand = GetNewCommand(SP_SEARCH_EVD_ESTATUS_EXAMEN);
                sqlComand.CommandType = System.Data.CommandType.StoredProcedure;
                sSp = SP_SEARCH_EVD_ESTATUS_EXAMEN;

                SqlDataReader sqlReader = sqlComand.ExecuteReader();
                List<EvDEstatusExamenDto> lstEvDEstatus = new List<EvDEstatusExamenDto>();
                while (sqlReader.Read())
                {
                    // Columns are read by position, so the procedure must return the key first and
                    // the description second.
                    int x = 0;
                    EvDEstatusExamenDto evDEstatusExamen = new EvDEstatusExamenDto();
                    evDEstatusExamen.sCveEstatus = DBNullToNotNull.GetString(sqlReader, x++);
                    evDEstatusExamen.sDsEstatus = DBNullToNotNull.GetString(sqlReader, x++);
                    lstEvDEstatus.Add(evDEstatusExamen);
                }
                sqlReader.Close();
                return lstEvDEstatus;
            }
            catch (SqlException expSql)
            {
                // The log line names the class, the method, the procedure and the SQL message
                // before the exception goes back to the caller.
                Framework.Logger.CommonLogger.EscribeLog("EvDEstatusExamenDao - SEARCH_EVD_ESTATUS_EXAMEN : " + sSp + " | Error: " + expSql.Message);
                throw expSql;
            }
        }
    }
}
