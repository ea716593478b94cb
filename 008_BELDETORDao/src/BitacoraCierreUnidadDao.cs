/*
 * Runs one parameterless stored procedure and maps each result row into a BitacoraCierreUnidadDto.
 * It uses the connection and transaction the constructor hands to AbstractDao. A SqlException is
 * logged with the procedure name and rethrown, so callers still see the failure.
 */
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using System.Transactions;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class BitacoraCierreUnidadDao : AbstractDao
    {
        private const string SP_SEARCH_CIERRES_UNIDAD = "usp_ReadBitacoraCierreUnidad";
        public BitacoraCierreUnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }


        public List<BitacoraCierreUnidadDto> SEARCH_CIERRES_UNIDAD()
        {
            String querySql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CIERRES_UNIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                // Set before execution so that a failure in ExecuteReader logs the procedure name
                // instead of an empty string.
                querySql = SP_SEARCH_CIERRES_UNIDAD;
                SqlDataReader reader = cmd.ExecuteReader();
                List<BitacoraCierreUnidadDto> bitacoraCierreUnidadDtoList = new List<BitacoraCierreUnidadDto>();
                BitacoraCierreUnidadDto bitacoraCierreUnidadDto;
                int iColumn;
                // Columns are read by position: 0 is iIdCierre, 1 is dFechaInicio, 2 is
                // dFechaCierre, so reordering the procedure's result columns would shift values
                // into the wrong fields. A result with no rows returns an empty list, not null.
                while (reader.Read())
                {
                    iColumn = 0;
                    bitacoraCierreUnidadDto = new BitacoraCierreUnidadDto();
                    bitacoraCierreUnidadDto.iIdCierre = DBNullToNotNull.GetInt(reader, iColumn++);
                    bitacoraCierreUnidadDto.dFechaInicio = DBNullToNotNull.GetDateTime(reader, iColumn++);
                    bitacoraCierreUnidadDto.dFechaCierre = DBNullToNotNull.GetDateTime(reader, iColumn++);
                    bitacoraCierreUnidadDtoList.Add(bitacoraCierreUnidadDto);
                }
                // The reader is closed before returning so the shared connection can run another
                // command.
                reader.Close();
                return bitacoraCierreUnidadDtoList;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("BitacoraCierreUnidadDao - SEARCH_CIERRES_UNIDAD : " + querySql + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
    }
}
