/*
 * Runs the usp_UpdateProceso stored procedure with the date and the process name taken from a
 * ProcesoDto, on the connection and transaction given to the constructor.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class ProcesoDao : AbstractDao
    {
        /// Parametros SP
        #region "Constantes"

        private const String SP_UPDATE_FECHA_VERIFICA_SOLICITUDES = "usp_UpdateProceso";

        #endregion

        public ProcesoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        public Boolean UPDATE_FECHA_VERIFICA_SOLICITUDES(ProcesoDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_FECHA_VERIFICA_SOLICITUDES);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
            cmd.Parameters.Add(NewInputParameter("@p_cProceso", SqlDbType.VarChar, dto.sProceso));
            Boolean result = false;
            // The affected-row count is not inspected. True means only that ExecuteNonQuery did
            // not throw, and a SqlException reaches the caller without a log entry here.
            int i = cmd.ExecuteNonQuery();

            result = true;
            return result;
        }
    }
}
