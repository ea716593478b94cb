/*
 * Writes general log entries and fetches identifiers for them, each through its own stored
 * procedure. Commands come from the base class's GetNewCommand with the constructor's connection
 * and transaction, and neither method catches exceptions.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class BitacoraDao : AbstractDao
    {
        private const String SP_CREATE_OID = "usp_ReadBitacora";
        private const String SP_INSERT_BITACORA = "usp_CreateBitacora";

        public BitacoraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        
        /// <summary>
        /// Returns the first column of the first row as text. If the procedure returns no row,
        /// ExecuteScalar yields null and the ToString call throws NullReferenceException.
        /// </summary>
        public String CREATE_OID()
        {
            SqlCommand cmd = GetNewCommand(SP_CREATE_OID);
            cmd.CommandType = CommandType.StoredProcedure;

            String oid = "";
            oid = cmd.ExecuteScalar().ToString();

            return oid;
        }

        /// <summary>
        /// Inserts the identifier, user name, type, description and date exactly as held in the
        /// DTO, and returns true once ExecuteNonQuery finishes without throwing.
        /// </summary>
        public Boolean INSERT_BITACORA(BitacoraDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_cOIDBitacora", SqlDbType.VarChar, dto.sOIDBitacora));
            cmd.Parameters.Add(NewInputParameter("@p_cNombreUsuario", SqlDbType.VarChar, dto.sNombreUsuario));
            cmd.Parameters.Add(NewInputParameter("@p_cTipo", SqlDbType.VarChar, dto.sTipo));
            cmd.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));
            cmd.Parameters.Add(NewInputParameter("@p_dfecha", SqlDbType.DateTime, dto.dFecha));

            Boolean result = false;
            cmd.ExecuteNonQuery();
            result = true;
            return result;
        }
    }
}
