/*
 * Obtains a new identifier string by running one parameterless stored procedure and returning the
 * single value it yields. A SqlException is logged with the procedure name and rethrown to the
 * caller, while other exceptions pass through without being logged.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.AccesoComun
{
    public class OIDFactoryDao : AbstractDao
    {
        private const String SP_CREATE_OIDFactory = "usp_CreateOIDFactory";

        public OIDFactoryDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public String CREATE_OIDFactory() 
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_CREATE_OIDFactory);
                cmd.CommandType = CommandType.StoredProcedure;

                // sQuery feeds only the error log; it is set before execution so that a failure
                // names the procedure.
                sQuery = SP_CREATE_OIDFactory;

                String oid = "";

                oid = cmd.ExecuteScalar().ToString();
                return oid;


            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OIDFactoryDao - CREATE_OIDFactory : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }

        }


    }
}
