/*
 * Reads the unit close log through one stored procedure and maps each row to a DTO with an id, a
 * start date and a close date. The command comes from the base class's GetNewCommand with the
 * constructor's connection and transaction. A SqlException is logged with the procedure name and
 * rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace BELDETOR.Dao
{
    public class BitacoraCierreUnidadDao : AbstractDao
    {
        private const String SP_SEARCH_CIERRES_UNIDAD = "usp_ReadBitacoraCierreUnidad";

        public BitacoraCierreUnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }        

        /// <summary>
        /// Columns are read by position, so the procedure must return id, start date and close date
        /// in that order; no rows gives an empty list.
        /// </summary>
        public List<BitacoraCierreUnidadDto> SEARCH_CIERRES_UNIDAD()
        {
            String sqlSentence = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CIERRES_UNIDAD);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                sqlSentence = SP_SEARCH_CIERRES_UNIDAD;
                SqlDataReader dr = cmd.ExecuteReader();
                List<BitacoraCierreUnidadDto> list = new List<BitacoraCierreUnidadDto>();

                while (dr.Read())
                {
                    int i = 0;
                    BitacoraCierreUnidadDto dto = new BitacoraCierreUnidadDto();

                    dto.iIdCierre = DBNullToNotNull.GetInt(dr, i++);
                    dto.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                    dto.dFechaCierre = DBNullToNotNull.GetDateTime(dr, i++);
                    
                    list.Add(dto);
                }
                // The reader is closed here only after every row has been read without error,
                // since this method has no finally block.
                dr.Close();
                return list;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("BitacoraCierreUnidadDao - SEARCH_CIERRES_UNIDAD : " + sqlSentence + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
