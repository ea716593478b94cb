/*
 * Declares a class on AbstractDao that only forwards its connection and transaction to the base
 * constructor and adds no members.
 */
using System.Data.SqlClient;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Dao.WebServices
{
    public class RRE_VigenciaDerechosDao: AbstractDao
    {
        public RRE_VigenciaDerechosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
    }
}
