// Using
using System.Data.SqlClient;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.Persistence;
using BELDETOR.Framework.Logger;

using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao.WebServices
{
    /// <summary>
    /// Holds no queries of its own; it only passes the connection and transaction to AbstractDao.
    /// </summary>
    public class RRE_VigenciaDerechosDao : AbstractDao
    {
        /// <summary>
        /// Inicializa una nueva instancia de la clase <see cref="RRE_VigenciaDerechosDao"/>.
        /// </summary>
        /// <param name="sqlConnection">The SQL connection.</param>
        /// <param name="sqlTransaction">The SQL transaction.</param>
        public RRE_VigenciaDerechosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
    }//Fin Clase RRE_VigenciaDerechosDao
}//Fin Namespace BELDETOR.Dao.WebServices
