/*
 * Data access for a monthly close log keyed by a month string. It can insert a close with a
 * status, read the status of one month, count all rows, test whether a month/status pair exists,
 * and list the rows returned by the read-sync procedure. Commands come from the base class's
 * GetNewCommand with the connection and transaction given to the constructor. The count, existence
 * and sync-list methods log and rethrow a SqlException. The insert and status-read methods let
 * every exception pass unlogged.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic; 

namespace BELDETOR.Dao
{
    public class BitacoraCierreDao : AbstractDao
    {
        private const String SP_INSERT_BITACORA_CIERRE_MES = "usp_CreateBitacoraCierre";        
        private const String SP_GET_ESTATUS_CIERRE_MES = "usp_ReadBitacoraCierre";
        private const String SP_COUNT_ROWS_BITACORA_CIERRE = "usp_ReadBitacoraCierreCount";
        private const String SP_EXISTS_CIERRE = "usp_ReadBitacoraCierreExists";
        private const String SP_READSYNCBITACORACIERRE = "usp_ReadSyncBitacoraCierre";

        public BitacoraCierreDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns true once the procedure runs without throwing; there is no try/catch, so
        /// database errors go straight to the caller.
        /// </summary>
        public Boolean INSERT_BITACORA_CIERRE_MES(BitacoraCierreDto dto)
        {                        
            SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA_CIERRE_MES);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_cMesCierre", SqlDbType.VarChar, dto.sMesCierre));
            cmd.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.bEstatus));
            
            Boolean result = false;
            cmd.ExecuteNonQuery();
            result = true;
            return result;            
        }

        /// <summary>
        /// Reads the status for dto.sMesCierre and returns it only when the procedure yields
        /// exactly one row. For example, one row gives a DTO whose only field set is bEstatus; zero
        /// rows or two rows both give null.
        /// </summary>
        public BitacoraCierreDto GET_ESTATUS_CIERRE_MES(BitacoraCierreDto dto)
        {
            BitacoraCierreDto bitacoraCierreDto = null;

            SqlCommand cmd = GetNewCommand(SP_GET_ESTATUS_CIERRE_MES);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_cMesCierre", SqlDbType.VarChar, dto.sMesCierre));
                                        
            int i=0;
            SqlDataReader dr = cmd.ExecuteReader();
            BitacoraCierreDto resultDto = new BitacoraCierreDto();            
            // Each row overwrites resultDto.bEstatus from column 0 (j restarts at 0 per row), and
            // i counts the rows for the single-row check below.
            while (dr.Read()) {
                int j = 0;
                resultDto.bEstatus = DBNullToNotNull.GetBool(dr, j++);
                i++;
            }
            dr.Close();
            if (i == 1)
                bitacoraCierreDto = resultDto;
            else
                bitacoraCierreDto = null;

            return bitacoraCierreDto;
        }

        public long COUNT_ROWS_BITACORA_CIERRE()
        {
            String sqlSentence = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_ROWS_BITACORA_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;

                long result = 0;
                // ExecuteScalar returns null when the procedure yields no row, and Convert.ToInt64
                // maps that to 0. sqlSentence is never set in this method, so a logged error
                // carries only the message.
                result = Convert.ToInt64(cmd.ExecuteScalar());
                return result;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraCierreDao - COUNT_ROWS_BITACORA_CIERRE : " + sqlSentence + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Answers an existence question by reusing the DTO type: the returned bEstatus means "the
        /// procedure's scalar was above zero", not the stored status. For example, a scalar of 3
        /// gives true, while 0 or no row (null converted to 0) gives false.
        /// </summary>
        public BitacoraCierreDto EXISTS_CIERRE(BitacoraCierreDto dto)
        {
            String sqlSentence = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_EXISTS_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cMesCierre", SqlDbType.VarChar, dto.sMesCierre));
                cmd.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.bEstatus));

                sqlSentence = "usp_ReadBitacoraCierreExists @p_cMesCierre = " + dto.sMesCierre + ", @p_bEstatus = " + (dto.bEstatus ? "1" : "0");
                long i = 0;
                i = Convert.ToInt64(cmd.ExecuteScalar());
                BitacoraCierreDto result = new BitacoraCierreDto();
                if (i > 0)
                    result.bEstatus = true;
                else
                    result.bEstatus = false;
                return result;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraCierreDao - EXISTS_CIERRE : " + sqlSentence + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Builds one DTO per row read by position: column 0 id, 1 close date, 2 month string, 3
        /// status. The procedure must keep that column order.
        /// </summary>
        public List<BitacoraCierreDto> ObtieneBitacoraCierreSync()
        {
            String sqlSentence = "";

            SqlCommand cmd = GetNewCommand(SP_READSYNCBITACORACIERRE);
            cmd.CommandType = CommandType.StoredProcedure;

            sqlSentence = SP_READSYNCBITACORACIERRE;

            SqlDataReader dr = null;

            try
            {
                dr = cmd.ExecuteReader();
                List<BitacoraCierreDto> List = new List<BitacoraCierreDto>();

                while (dr.Read())
                {
                    int i = 0;
                    BitacoraCierreDto rodDto = new BitacoraCierreDto();

                    rodDto.iID = DBNullToNotNull.GetInt(dr, i++);
                    rodDto.dFechaCierre = DBNullToNotNull.GetDateTime(dr, i++);
                    rodDto.sMesCierre = DBNullToNotNull.GetString(dr, i++);
                    rodDto.bEstatus = DBNullToNotNull.GetBool(dr, i++);

                    List.Add(rodDto);
                }
                return List;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraCierreDao - ObtieneBitacoraCierre : " + sqlSentence + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Closes the reader on both success and failure; dr is still null if ExecuteReader
                // itself threw.
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
            }
        }        
    }
}
