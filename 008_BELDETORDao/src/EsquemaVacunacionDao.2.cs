/*
 * Runs one stored procedure for a child's CURP and returns its single scalar result as an int.
 */
using BELDETOR.Framework.Logger;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class EsquemaVacunacionDao : AbstractDao
    {
        public EsquemaVacunacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        private const string SP_GET_ESQUEMA_VACUNACION = "usp_ExefnEsquemaVacunacion";

        /// <summary>
        /// ExecuteScalar returns the first column of the first row. With no rows it returns null,
        /// which Convert.ToInt32 turns into 0. A database NULL value instead makes Convert.ToInt32
        /// throw InvalidCastException, which the SqlException handler does not log. What the number
        /// means is decided by the procedure.
        /// </summary>
        public int GET_ESQUEMA_VACUNACION(string sCURPNino)
        {
            string vsQuery = "";
            try
            {
                SqlCommand selectEsquemaVacCmd = GetNewCommand(SP_GET_ESQUEMA_VACUNACION);
                selectEsquemaVacCmd.CommandType = CommandType.StoredProcedure;

                selectEsquemaVacCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.VarChar, sCURPNino));

                vsQuery = SP_GET_ESQUEMA_VACUNACION + " @p_cCurp = " + (sCURPNino == null ? "null" : sCURPNino);

                int iRet = 0;
                iRet = Convert.ToInt32(selectEsquemaVacCmd.ExecuteScalar());

                return iRet;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EsquemaVacunacionDao - GET_ESQUEMA_VACUNACION : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }
    }
}
