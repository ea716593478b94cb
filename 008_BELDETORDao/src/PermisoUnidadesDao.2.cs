using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

/// <summary>
/// Permitir habilitar la edición de sábanas por parte del base de datos, ya que este es el único rol en la aplicación que tendrá los privilegios necesarios.
/// </summary>
namespace BELDETOR.Dao
{
    /// <summary>
    /// Asks the database whether the unit identified by a key may edit its records.
    /// </summary>
    public class PermisoUnidadesDao : AbstractDao
	{

        private const string SP_GET_PERMISOUNIDAD = "usp_PermisoUnidad";


        public PermisoUnidadesDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{

		}

         /// <summary>
        /// Regresa true si tiene permiso de editar.
         /// </summary>        
         /// <returns></returns>
        public bool GetPermisoUnidad(string sKey)
        {
            bool dtos = false;

            string sQuery = String.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_PERMISOUNIDAD);

                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cKey", SqlDbType.NVarChar, sKey));

                // Built only for the log; a null key appears as the word null.
                sQuery = "usp_PermisoUnidad @p_cKey = " + (sKey == null ? "null" : sKey);

                // Convert.ToBoolean returns false when the procedure gives no row, since
                // ExecuteScalar then returns null; it throws if the value cannot convert to a
                // bool.
                dtos = Convert.ToBoolean(cmd.ExecuteScalar());

                return dtos;
            }
            catch (SqlException exc)
            {
                CommonLogger.EscribeLog("PermisoUnidadDao - GET_PERMISOUNIDAD : " + sQuery + " | Error: " + exc.Message);
                throw exc;
            }
        }

	}
}
