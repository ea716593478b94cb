/*
 * Updates a process record by passing a ProcesoDto's date and process name to one stored
 * procedure.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Dao
{
    public class ProcesoDao : AbstractDao
    {
        private const string SP_UPDATE_FECHA_VERIFICA_SOLICITUDES = "usp_UpdateProceso";

        public ProcesoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public bool UPDATE_FECHA_VERIFICA_SOLICITUDES(ProcesoDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_FECHA_VERIFICA_SOLICITUDES);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
            cmd.Parameters.Add(NewInputParameter("@p_cProceso", SqlDbType.VarChar, dto.sProceso));
            
            bool lvok = false;

            // The method returns true whenever this call completes, whatever row count it reports;
            // any exception reaches the caller without being logged.
            int i = cmd.ExecuteNonQuery();

            lvok = true;

            return lvok;
        }

    }
}
