/*
 * Wraps four stored procedures for the month records keyed by sMesCierre, using the connection and
 * transaction the caller passes to the constructor and on to AbstractDao. Each method builds a
 * command with GetNewCommand, binds fields from a BitacoraCierreDto as input parameters, and reads
 * back nothing, one bit column, or a scalar. INSERT_BITACORA_CIERRE_MES and GET_ESTATUS_CIERRE_MES
 * let any exception reach the caller without logging. COUNT_ROWS_BITACORA_CIERRE and EXISTS_CIERRE
 * log a SqlException through CommonLogger with the text held in querySql, then rethrow it.
 */
using BELDETOR.Dto;
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using System.Transactions;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class BitacoraCierreDao : AbstractDao
    {
        private const string SP_INSERT_BITACORA_CIERRE_MES = "usp_CreateBitacoraCierre";
        private const string SP_GET_ESTATUS_CIERRE_MES = "usp_ReadBitacoraCierre";
        private const string SP_COUNT_ROWS_BITACORA_CIERRE = "usp_ReadBitacoraCierreCount";
        private const string SP_EXISTS_CIERRE = "usp_ReadBitacoraCierreExists";

        public BitacoraCierreDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns true whenever ExecuteNonQuery completes and never returns false, because a
        /// failing call throws before the assignment. The affected row count is ignored.
        /// </summary>
        public Boolean INSERT_BITACORA_CIERRE_MES(BitacoraCierreDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA_CIERRE_MES);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cMesCierre", SqlDbType.VarChar, dto.sMesCierre));
            cmd.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.bEstatus));
            Boolean success = false;
            cmd.ExecuteNonQuery();
            success = true;
            return success;
        }

        public BitacoraCierreDto GET_ESTATUS_CIERRE_MES(BitacoraCierreDto dto)
        {
            BitacoraCierreDto bitacoraCierreDto = null;
            SqlCommand cmd = GetNewCommand(SP_GET_ESTATUS_CIERRE_MES);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cMesCierre", SqlDbType.VarChar, dto.sMesCierre));
            int iCount = 0;
            // Every row overwrites the same auxDto, so with several rows only the last row's value
            // is kept, and the count check below then discards it.
            SqlDataReader reader = cmd.ExecuteReader();
            BitacoraCierreDto auxDto = new BitacoraCierreDto();
            int iColumn;
            while (reader.Read())
            {
                iColumn = 0;
                auxDto.bEstatus = DBNullToNotNull.GetBool(reader, iColumn++);
                iCount++;
            }
            reader.Close();
            // Exactly one row yields the DTO. Zero rows and two or more rows both yield null, so
            // callers cannot tell "no row" from "too many rows".
            if (iCount == 1)
                bitacoraCierreDto = auxDto;
            else
                bitacoraCierreDto = null;
            return bitacoraCierreDto;
        }

        public Int64 COUNT_ROWS_BITACORA_CIERRE()
        {
            // querySql is never filled in this method, so a logged error shows an empty query
            // segment before " | Error:".
            String querySql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_ROWS_BITACORA_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;
                Int64 iNumRows = 0;
                // If the procedure returns no rows, ExecuteScalar yields null and Convert.ToInt64
                // turns it into 0.
                iNumRows = Convert.ToInt64(cmd.ExecuteScalar());
                return iNumRows;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("BitacoraCierreDao - COUNT_ROWS_BITACORA_CIERRE : " + querySql + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Función para contar filas en la bitacora que tienen el estatus especificado
        /// </summary>
        public BitacoraCierreDto EXISTS_CIERRE(BitacoraCierreDto dto)
        {
            String querySql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_EXISTS_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cMesCierre", SqlDbType.VarChar, dto.sMesCierre));
                cmd.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.bEstatus));
                // This string is built only for the error log, because the command itself uses the
                // bound parameters. For example, sMesCierre "A" with bEstatus true logs
                // "usp_ReadBitacoraCierreExists @p_cMesCierre = A, @p_bEstatus = 1".
                querySql = "usp_ReadBitacoraCierreExists @p_cMesCierre = " + dto.sMesCierre +
                    ", @p_bEstatus = " + (dto.bEstatus ? "1" : "0");
                Int64 iNumRows = 0;
                iNumRows = Convert.ToInt64(cmd.ExecuteScalar());
                BitacoraCierreDto bitacoraCierreDto = new BitacoraCierreDto();
                // Any positive count maps to bEstatus true and zero maps to false. The result is a
                // new DTO, and the input dto is left unchanged.
                if (iNumRows > 0)
                    bitacoraCierreDto.bEstatus = true;
                else
                    bitacoraCierreDto.bEstatus = false;
                return bitacoraCierreDto;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("BitacoraCierreDao - EXISTS_CIERRE : " + querySql + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

    }
}
