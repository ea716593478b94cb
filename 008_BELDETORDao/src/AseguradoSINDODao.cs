/*
 * Reads and writes SINDO insured-person records through three stored procedures: insert, count by
 * NSS, and update. Each command comes from the base class's GetNewCommand, using the connection
 * and transaction given to the constructor, so all three methods run inside that same transaction.
 * Database errors surface as exceptions rather than as false or zero results.
 */
using BELDETOR.Dto;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class AseguradoSINDODao : AbstractDao
    {

        private const string SP_INSERT_ASEGURADO_SINDO = "usp_CreateAseguradosSINDO";
        private const string SP_COUNT_ASEGURADO_SINDO_POR_NSS = "usp_ReadAseguradoSINDOCount";
        private const string SP_UPDATE_ASEGURADO_SINDO = "usp_UpdateAseguradosSINDO";

        /// <summary>
        /// This class never commits or rolls back; that is left to the owner of the transaction
        /// passed in.
        /// </summary>
        public AseguradoSINDODao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public bool INSERT_ASEGURADO_SINDO(AseguradoSINDODto dto)
        {
            SqlCommand vSqlCmd = GetNewCommand(SP_INSERT_ASEGURADO_SINDO);
            vSqlCmd.CommandType = CommandType.StoredProcedure;

            vSqlCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cDelegacionSINDO", SqlDbType.VarChar, dto.sDelegacionSINDO));
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronalSINDO", SqlDbType.VarChar, dto.sRegistroPatronalSINDO));
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cNombreAseguradoSINDO", SqlDbType.VarChar, dto.sNombreAseguradoSINDO));

            Boolean rtnFlag = false;

            // The result is true whenever ExecuteNonQuery returns without throwing; the
            // affected-row count is discarded.
            vSqlCmd.ExecuteNonQuery();
            rtnFlag = true;
            return rtnFlag;
        }

        public int COUNT_ASEGURADOS_SINDO_POR_NSS(AseguradoSINDODto dto)
        {
            SqlCommand vSqlCmd = GetNewCommand(SP_COUNT_ASEGURADO_SINDO_POR_NSS);
            vSqlCmd.CommandType = CommandType.StoredProcedure;

            vSqlCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

            int id = 0;
            // ExecuteScalar takes the first column of the first row; with no rows it yields null,
            // which Convert.ToInt32 turns into 0.
            id = Convert.ToInt32(vSqlCmd.ExecuteScalar());

            return id;
        }

        public bool UPDATE_ASEGURADO_SINDO(AseguradoSINDODto dto)
        {
            SqlCommand vSqlCmd = GetNewCommand(SP_UPDATE_ASEGURADO_SINDO);
            vSqlCmd.CommandType = CommandType.StoredProcedure;

            // Unlike the insert, empty strings here become null before reaching NewInputParameter,
            // while the NSS goes through unchanged.
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cNombreAseguradoSINDO", SqlDbType.VarChar, dto.sNombreAseguradoSINDO == "" ? null : dto.sNombreAseguradoSINDO));
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cDelegacionSINDO", SqlDbType.VarChar, dto.sDelegacionSINDO == "" ? null : dto.sDelegacionSINDO));
            vSqlCmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronalSINDO", SqlDbType.VarChar, dto.sRegistroPatronalSINDO == "" ? null : dto.sRegistroPatronalSINDO));

            Boolean rtnFlag = false;

            // True is returned even when the update matched zero rows.
            int filasAfectadas = vSqlCmd.ExecuteNonQuery();
            rtnFlag = true;



            return rtnFlag;
        }


    }
}
