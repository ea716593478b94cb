/*
 * Calls three stored procedures for insured-person records keyed by NSS: insert, count by NSS, and
 * update. Each method builds a new stored-procedure command through the base class, which receives
 * the connection and transaction at construction, so every call here runs on that same connection
 * and transaction. No method catches exceptions, so database errors reach the caller as exceptions
 * and never as a false result.
 */
using System;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;

namespace BELDETOR.Dao
{
    public class AseguradoSINDODao : AbstractDao
    {
        private const String SP_INSERT_ASEGURADO_SINDO = "usp_CreateAseguradosSINDO";
        private const String SP_COUNT_ASEGURADO_SINDO_POR_NSS = "usp_ReadAseguradoSINDOCount";
        private const String SP_UPDATE_ASEGURADO_SINDO = "usp_UpdateAseguradosSINDO";

        public AseguradoSINDODao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns true only when ExecuteNonQuery completes without throwing; the affected row
        /// count is not examined.
        /// </summary>
        public Boolean INSERT_ASEGURADO_SINDO(AseguradoSINDODto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(SP_INSERT_ASEGURADO_SINDO);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cDelegacionSINDO", SqlDbType.VarChar, dto.sDelegacionSINDO));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cRegistroPatronalSINDO", SqlDbType.VarChar, dto.sRegistroPatronalSINDO));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cNombreAseguradoSINDO", SqlDbType.VarChar, dto.sNombreAseguradoSINDO));

            Boolean respuesta = false;
            sqlCommand.ExecuteNonQuery();

            respuesta = true;
            return respuesta;
        }

        public Int32 COUNT_ASEGURADOS_SINDO_POR_NSS(AseguradoSINDODto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(SP_COUNT_ASEGURADO_SINDO_POR_NSS);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

            Int32 respuesta = 0;
            // Convert.ToInt32 turns a null scalar (no result row) into 0, so a missing row reads
            // as a count of zero.
            respuesta = Convert.ToInt32(sqlCommand.ExecuteScalar());

            return respuesta;
        }

        public Boolean UPDATE_ASEGURADO_SINDO(AseguradoSINDODto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ASEGURADO_SINDO);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            // Empty strings are sent as null for name, delegation and employer registration, while
            // NSS is passed unchanged. The parameter order differs from the insert, but
            // stored-procedure parameters are bound by name.
            sqlCommand.Parameters.Add(NewInputParameter("@p_cNombreAseguradoSINDO", SqlDbType.VarChar, dto.sNombreAseguradoSINDO == "" ? null : dto.sNombreAseguradoSINDO));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cDelegacionSINDO", SqlDbType.VarChar, dto.sDelegacionSINDO == "" ? null : dto.sDelegacionSINDO));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cRegistroPatronalSINDO", SqlDbType.VarChar, dto.sRegistroPatronalSINDO == "" ? null : dto.sRegistroPatronalSINDO));

            Boolean respuesta = false;
            int cuenta = sqlCommand.ExecuteNonQuery();

            // True is returned even when cuenta is 0 and no row matched the NSS.
            respuesta = true;
            return respuesta;
        }
    }
}
