/*
 * Lists every row the procedure returns as key and description pairs; it takes no parameters, and
 * an empty result gives an empty list rather than null. SQL errors are logged and rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class MotivoBajaDao : AbstractDao
    {
        private const string SP_SEARCH_MOTIVOS_BAJA = "usp_ReadMotivoBaja";

        #region Constructor

        public MotivoBajaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion
        #region Metodos
        public List<MotivoBajaDto> SEARCH_MOTIVOS_BAJA()
        {
            String stores = "";
            try
            {
                
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_MOTIVOS_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                stores = SP_SEARCH_MOTIVOS_BAJA;


                SqlDataReader dr = cmd.ExecuteReader();
                List<MotivoBajaDto> dtResult = new List<MotivoBajaDto>();
                // Columns are read by position as key, then description.
                while (dr.Read())
                {
                    MotivoBajaDto dto;
                    int i = 0;
                    dto = new MotivoBajaDto();
                    dto.sCveMotivoBaja = DBNullToNotNull.GetString(dr, i++);
                    dto.sDescripcion = DBNullToNotNull.GetString(dr, i++);
                    dtResult.Add(dto);
                }
                // Closing the reader frees the shared connection for the next command in the
                // transaction.
                dr.Close();

                return dtResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("MotivoBajaDao - SEARCH_MOTIVOS_BAJA : " + stores + " | " + "Error: " + e.Message);
                throw e;
            }
        }
        #endregion
    }
}
