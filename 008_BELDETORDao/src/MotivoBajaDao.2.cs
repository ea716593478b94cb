/*
 * Reads every row returned by usp_ReadMotivoBaja into a list of MotivoBajaDto, using a command
 * from the AbstractDao base class. The base class holds the connection and transaction passed to
 * the constructor. SQL errors are logged and rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class MotivoBajaDao : AbstractDao
    {
        private const string SP_SEARCH_MOTIVOS_BAJA = "usp_ReadMotivoBaja";
        #region constructors
        public MotivoBajaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        public List<MotivoBajaDto> SEARCH_MOTIVOS_BAJA()
        {
            string log = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_MOTIVOS_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                // The procedure takes no parameters, so the procedure name alone identifies the
                // call in the error log.
                log = SP_SEARCH_MOTIVOS_BAJA;
                SqlDataReader dr = cmd.ExecuteReader();
                // When the procedure returns no rows, the method returns this empty list rather
                // than null.
                List<MotivoBajaDto> objList = new List<MotivoBajaDto>();
                while (dr.Read())
                {
                    MotivoBajaDto objInfo;
                    int idx = 0;
                    objInfo = new MotivoBajaDto();
                    // Columns are read by position: index 0 is the key and index 1 is the
                    // description, the reverse of ModalidadAseguramientoDao.
                    objInfo.sCveMotivoBaja = DBNullToNotNull.GetString(dr, idx++);
                    objInfo.sDescripcion = DBNullToNotNull.GetString(dr, idx++);
                    objList.Add(objInfo);
                }
                dr.Close();
                return objList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("MotivoBajaDao - SEARCH_MOTIVOS_BAJA : " + log + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
