/*
 * Runs a stored procedure for one CURP on the connection and transaction held by the base class
 * and returns its scalar result as an integer. A SqlException is logged with the call text and
 * rethrown.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class EsquemaVacunacionDao : AbstractDao
    {
        private const string SP_GET_ESQUEMA_VACUNACION = "usp_ExefnEsquemaVacunacion";
        
        public EsquemaVacunacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        public int GET_ESQUEMA_VACUNACION(String sCURPNino)
        {
            String prompt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_ESQUEMA_VACUNACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.VarChar,sCURPNino));
                // Built before execution so the log line shows which CURP was sent; a null CURP is
                // written as the text null.
                prompt = SP_GET_ESQUEMA_VACUNACION + " @p_cCurp = " + (sCURPNino == null ? "null" : sCURPNino);

                Int32 nVersion = 0;
                // ExecuteScalar takes the first column of the first row; with no rows it yields
                // null, which Convert.ToInt32 turns into 0.
                nVersion = Convert.ToInt32(cmd.ExecuteScalar());
                return nVersion;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("EsquemaVacunacionDao - GET_ESQUEMA_VACUNACION : " + prompt + " | Error: " + sqle.Message);
                throw sqle;
            }
        }
    }
}
