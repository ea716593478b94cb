/*
 * Asks usp_PermisoUnidad whether a key grants unit permission and turns its scalar result into a
 * bool. Any SqlException is logged with the key masked, then rethrown.
 */
using BELDETOR.Dto;
using System;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.Dao;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class PermisoUnidadesDao : AbstractDao
    {
        /* CONSTRUCTORS */

        public PermisoUnidadesDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /* PUBLIC METHODS */
        #region GetPermisoUnidad

        private const string SP_GET_PERMISOUNIDAD = "usp_PermisoUnidad";
        /// <summary>
        /// ExecuteScalar returns the first column of the first row. With no rows that is null,
        /// which Convert.ToBoolean turns into false. A DBNull value makes it throw
        /// InvalidCastException, and a nonzero number gives true.
        /// </summary>
        public bool GetPermisoUnidad(string sKey)
        {
            bool bDatos = false;
            string sentencia = string.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_PERMISOUNIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cKey", SqlDbType.NVarChar, sKey));

                // The key's value is written as "***" in the log text; only a null key is shown as
                // null.
                sentencia = "usp_PermisoUnidad" + " " + "@p_cKey" + " = " + (sKey == null ? "null" : "***");

                bDatos = Convert.ToBoolean(cmd.ExecuteScalar());
                return bDatos;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PermisoUnidadDao - GET_PERMISOUNIDAD : " + sentencia + " | Error: " + e.Message);
                throw e;
            }
        }

        #endregion
    }
}
