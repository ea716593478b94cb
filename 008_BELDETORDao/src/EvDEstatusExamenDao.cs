/*
 * Reads the rows returned by the usp_ReadEstatusExamen stored procedure into EvDEstatusExamenDto
 * objects, running on the connection and transaction supplied to the base class. No parameters are
 * sent to the procedure. Values are taken by column position, so the procedure's column order
 * decides the mapping. A SqlException is logged with the procedure name and rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class EvDEstatusExamenDao : AbstractDao
    {
        private const string SP_SEARCH_EVD_ESTATUS_EXAMEN = "usp_ReadEstatusExamen";
        
        public EvDEstatusExamenDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        public List<EvDEstatusExamenDto> SEARCH_EVD_ESTATUS_EXAMEN(EvDEstatusExamenDto dto)
        {
            String prompt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_EVD_ESTATUS_EXAMEN);
                cmd.CommandType = CommandType.StoredProcedure;

                prompt = SP_SEARCH_EVD_ESTATUS_EXAMEN;
                
                // Each row becomes one EvDEstatusExamenDto; when there are no rows the caller gets
                // an empty list, not null.
                SqlDataReader dr = cmd.ExecuteReader();
                List<EvDEstatusExamenDto> list = new List<EvDEstatusExamenDto>();
                while (dr.Read())
                {
                    EvDEstatusExamenDto evdDto;
                    // count is reset per row and advanced after each read, so column 0 maps to
                    // sCveEstatus and column 1 to sDsEstatus; reordering the procedure's result
                    // columns would swap them.
                    Int32 count = 0;
                    evdDto = new EvDEstatusExamenDto();

                    evdDto.sCveEstatus = DBNullToNotNull.GetString(dr, count++);
                    evdDto.sDsEstatus = DBNullToNotNull.GetString(dr, count++);

                    list.Add(evdDto);
                }
                // The reader is closed before returning so the shared connection can run its next
                // command.
                dr.Close();
                return list;
            }
            catch (SqlException sqle)
            {
                CommonLogger.EscribeLog("EvDEstatusExamenDao - SEARCH_EVD_ESTATUS_EXAMEN : " + prompt + " | Error: " + sqle.Message);
                throw sqle;
            }
        }
    }
}
