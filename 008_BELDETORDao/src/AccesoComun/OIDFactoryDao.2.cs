/*
 * Asks a stored procedure for a new identifier and returns the scalar it selects as a string. Any
 * SqlException is logged with the procedure name and rethrown.
 */
using BELDETOR.Dto;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
namespace BELDETOR.Dao.AccesoComun
{
    public class OIDFactoryDao : AbstractDao
    {
        private const string SP_CREATE_OIDFactory = "usp_CreateOIDFactory";
         
        public OIDFactoryDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) {}

        public string CREATE_OIDFactory()
        {
            string sQuery = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand(SP_CREATE_OIDFactory);
                newCommand.CommandType = CommandType.StoredProcedure;


                string oid = ""; 
                sQuery = SP_CREATE_OIDFactory;

                // If the procedure returns no rows, ExecuteScalar yields null and ToString throws
                // NullReferenceException. The SqlException handler does not log that exception.
                oid = newCommand.ExecuteScalar().ToString();

                return oid;
                
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OIDFactoryDao - CREATE_OIDFactory : " + sQuery +
                                                            " | Error: " + ex.Message);
                throw ex;
            }
        }

    }
}
