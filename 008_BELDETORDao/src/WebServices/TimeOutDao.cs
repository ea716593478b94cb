/*
 * Looks up one timeout setting by its key through a stored procedure and returns it as a new
 * TimeOutDto. GET_TIMEOUT sends the key from the incoming DTO, copies each returned row into a
 * single new DTO and counts the rows. It returns that DTO only when exactly one row came back. A
 * SqlException is logged with the call text and rethrown.
 */
using System;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.Persistence;
using BELDETOR.Framework.Logger;

using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao.WebServices
{
    public class TimeOutDao : AbstractDao
    {
        #region SQLs Statements.

        private const String SP_GET_TIMEOUT = "usp_ReadEnvTimeOut";

        #endregion
        #region Constructors
        /// <summary>
        /// Inicializa una nueva instancia de la clase <see cref="TimeOutDao"/>.
        /// </summary>
        /// <param name="sqlConnection">The SQL connection.</param>
        /// <param name="sqlTransaction">The SQL transaction.</param>
        public TimeOutDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        #endregion

		#region Metodos Persistencia
        /// <summary>
        ///     Buscar
        /// </summary>
        public TimeOutDto GET_TIMEOUT(TimeOutDto dto)
        {
            String sSQL = "";
            try
            {
                TimeOutDto oDto = null;

                SqlCommand cmdSql = GetNewCommand(SP_GET_TIMEOUT);
                cmdSql.CommandType = CommandType.StoredProcedure;

                // The key is bound as TinyInt, so its value must fit that type's 0 to 255 range.
                cmdSql.Parameters.Add(NewInputParameter("@p_iCveTimeOut", SqlDbType.TinyInt, dto.siCveTimeOut));

                sSQL = "usp_ReadEnvTimeOut"
                + " @p_iCveTimeOut = " + (dto.siCveTimeOut).ToString();
                int iTotal = 0;

                SqlDataReader drReader = cmdSql.ExecuteReader();

                oDto = new TimeOutDto();
                // Every row overwrites the same DTO and adds one to iTotal, so with two rows the
                // fields would hold the second row.
                while (drReader.Read())
                {
                    int iIndex = 0;
                    oDto.siCveTimeOut = DBNullToNotNull.GetInt16(drReader, iIndex++);
                    oDto.sDescripcionTimeOut = DBNullToNotNull.GetString(drReader, iIndex++);
                    oDto.iTimeOut = DBNullToNotNull.GetInt(drReader, iIndex++);

                    iTotal = iTotal + 1;
                }

                drReader.Close();

                // Exactly one row returns the filled DTO. Zero rows, or more than one, return
                // null, even though a DTO was already created.
                if (iTotal == 1)
                    return oDto;
                else
                {
                    return null;
                }
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("TimeOutDao - GET_TIMEOUT : " + sSQL + " | Error: " + e.Message);
                throw e;
            }
        }
        #endregion
    }//Fin Clase TimeOutDao
}//Fin Namespace BELDETOR.Dao.WebServices
