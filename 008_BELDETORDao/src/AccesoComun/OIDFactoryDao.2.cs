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
            string ruta = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand("usp_CreateOIDFactory");
                newCommand.CommandType = CommandType.StoredProcedure;


                string num = ""; 
                ruta = "usp_CreateOIDFactory";

                num = newCommand.ExecuteScalar().ToString();

                return num;
                
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OIDFactoryDao - CREATE_OIDFactory : " + ruta +
                                                            " | Error: " + ex.Message);
                throw ex;
            }
        }

    }
}
