/*
 * Provides two stored-procedure calls on the caller's connection and transaction. The first
 * fetches a scalar and returns it as a string identifier; the second inserts a record built from
 * five BitacoraDto fields. Neither method catches exceptions, so SQL errors reach the caller
 * directly.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Transactions;

namespace BELDETOR.Dao
{
    public class BitacoraDao : AbstractDao
    {
        private const string SP_CREATE_OID = "usp_ReadBitacora";
        private const string SP_INSERT_BITACORA = "usp_CreateBitacora";

        public BitacoraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        
        public string CREATE_OID()
        {
            SqlCommand cmd = GetNewCommand(SP_CREATE_OID);
            cmd.CommandType = CommandType.StoredProcedure;
            string oid = "";
            // ToString is called on the scalar directly. A procedure that returns no rows makes
            // ExecuteScalar return null and this line throws NullReferenceException, while a
            // DBNull result becomes an empty string.
            oid = cmd.ExecuteScalar().ToString();
            return oid;
        }

        public Boolean INSERT_BITACORA(BitacoraDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cOIDBitacora", SqlDbType.VarChar, dto.sOIDBitacora));
            cmd.Parameters.Add(NewInputParameter("@p_cNombreUsuario", SqlDbType.VarChar, dto.sNombreUsuario));
            cmd.Parameters.Add(NewInputParameter("@p_cTipo", SqlDbType.VarChar, dto.sTipo));
            cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));
            cmd.Parameters.Add(NewInputParameter("@p_dfecha", SqlDbType.DateTime, dto.dFecha));
            Boolean success = false;
            // Returns true once the insert runs without an exception. The row count is not
            // checked, so zero affected rows still reports success.
            cmd.ExecuteNonQuery();
            success = true;
            return success;
        }
    }
}
