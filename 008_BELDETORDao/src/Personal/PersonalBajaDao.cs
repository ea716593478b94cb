/*
 * Runs the stored procedures for PersonalBajaDto records: an insert by CURP, a sync read with no
 * input, and an update that sends one read row's key back. Commands come from GetNewCommand in
 * AbstractDao, which received the constructor's connection and transaction. A SqlException is
 * logged with a readable form of the call, then rethrown by the insert and replaced by a plain
 * Exception in the two sync methods.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    public class PersonalBajaDao : AbstractDao
    {
        #region SP_STATEMENTS
        private const string SP_INSERT_PERSONAL_BAJA = "usp_IpeCreatePersonalBaja";
        private const string SP_SEARCH_PERSONALBAJA_SYNC = "usp_ReadSyncPersonalBaja";
        private const string SP_UPDATE_PERSONALBAJA_SYNC = "usp_UpdateSyncPersonalBaja";
        #endregion SP_STATEMENTS

        #region :: Constructor ::
        public PersonalBajaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) :
            base(sqlConnection, sqlTransaction)
        {
        }

        #endregion :: Constructor ::

        /// <summary>
        /// Returns true when the procedure runs; failures are logged and rethrown, so false never
        /// comes back.
        /// </summary>
        public bool INSERT_PERSONAL_BAJA(PersonalBajaDto dto)
        {
            string sQuerySQL = string.Empty;
            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_INSERT_PERSONAL_BAJA);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                // Only a null sCurp prints as null; an empty string prints nothing after the
                // equals sign, because this check is a plain null comparison.
                sQuerySQL = "usp_IpeCreatePersonalBaja @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                bool returned = false;
                sqlCmd.ExecuteNonQuery();

                returned = true;
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("PersonalBajaDao - INSERT_PERSONAL_BAJA : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Descripción: Metodo que obtiene los registros de Personal Baja
        /// </summary>
        /// <returns>Lista de personas que se han dado de baja</returns>
        public List<PersonalBajaDto> SEARCH_PERSONALBAJA_SYNC()
        {
            string sQuerySQL = string.Empty;

            try
            {

                SqlCommand sqlCmd = GetNewCommand(SP_SEARCH_PERSONALBAJA_SYNC);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                // No parameters, so the procedure name alone is the log text.
                sQuerySQL =  SP_SEARCH_PERSONALBAJA_SYNC;

                SqlDataReader reader = sqlCmd.ExecuteReader();

                List<PersonalBajaDto> listReturn = new List<PersonalBajaDto>();

                while (reader.Read())
                { 
                    int index = 0;

                    // Four columns by position: iConsecutivo, sCurp, dFechaBaja and bEnviar, the
                    // first three being what UPDATE_PERSONALBAJA_SYNC sends back.
                    var dtoTemporal = new PersonalBajaDto()
                    {
                        iConsecutivo = DBNullToNotNull.GetInt(reader,index++),
                        sCurp = DBNullToNotNull.GetString(reader, index++),
                        dFechaBaja = DBNullToNotNull.GetDateTime(reader, index++),
                        bEnviar = DBNullToNotNull.GetBool(reader, index++)
                    };

                    listReturn.Add(dtoTemporal);
                }

                reader.Close();
                return listReturn;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("PersonalBajaDao - SEARCH_PERSONALBAJA_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
                // Replaced by a plain Exception with the logged text, so a SqlException catch
                // upstream will not see it.
                throw new Exception("PersonalBajaDao - SEARCH_PERSONALBAJA_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
            }
        }

        /// <summary>
        /// Descripción: Actualiza la sincronización de un registro de Personal Baja
        /// </summary>
        /// <returns>booleano true o false</returns>
        public bool UPDATE_PERSONALBAJA_SYNC(PersonalBajaDto dto)
        {
            string sQuerySQL = string.Empty;

            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_UPDATE_PERSONALBAJA_SYNC);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@piConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                sqlCmd.Parameters.Add(NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));
                sqlCmd.Parameters.Add(NewInputParameter("@pdFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));
                
                // All three log values depend on sCurp: a null sCurp prints null for each,
                // otherwise each value prints through ToString.
                sQuerySQL = "usp_UpdateSyncPersonalBaja @piConsecutivo = " + (dto.sCurp == null ? "null" : dto.iConsecutivo.ToString()) +
                    ", @pcCurp = " + (dto.sCurp == null ? "null" : dto.sCurp.ToString()) +
                    ", @pdFechaBaja = " + (dto.sCurp == null ? "null" : dto.dFechaBaja.ToString());

                bool returned = false;
                // The row count is not used; true means only that the call did not throw.
                int rowsAffected = sqlCmd.ExecuteNonQuery();
                returned = true;
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONALBAJA_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw new Exception("PersonalSalaDao - UPDATE_PERSONALBAJA_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
            }
        }
    }
}
