/*
 * Records staff departures by CURP and supports their synchronization. INSERT_PERSONAL_BAJA writes
 * a departure, SEARCH_PERSONALBAJA_SYNC reads rows for syncing, and UPDATE_PERSONALBAJA_SYNC sends
 * a row's consecutive, CURP and departure date back. Each method builds a stored-procedure command
 * through AbstractDao and keeps a text of the call only for the log written on SqlException.
 */
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    public class PersonalBajaDao : AbstractDao
    {
        #region "Constantes"
        private const string SP_INSERT_PERSONAL_BAJA = "usp_IpeCreatePersonalBaja";
        private const string SP_SEARCH_PERSONALBAJA_SYNC = "usp_ReadSyncPersonalBaja";
        private const string SP_UPDATE_PERSONALBAJA_SYNC = "usp_UpdateSyncPersonalBaja";
        #endregion "Constantes"

        #region "Constructores"
        public PersonalBajaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
    : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion "Constructores"

        #region "Metodos públicos"
        /// <summary>
        /// Returns true whenever the procedure runs without throwing. In the log text a null sCurp
        /// appears as null, while an empty one appears as nothing after the equals sign.
        /// </summary>
        public Boolean INSERT_PERSONAL_BAJA(PersonalBajaDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERSONAL_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                sQuery = "usp_IpeCreatePersonalBaja " +
                    "@p_cCurp = " + ((object)dto.sCurp == null ? "null" : dto.sCurp);

                Boolean retorno = false;

                cmd.ExecuteNonQuery();

                retorno = true;

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("PersonalBajaDao - INSERT_PERSONAL_BAJA : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }
        /// <summary>
        /// Reads departure rows with no parameters, and the log text is just the procedure name.
        /// </summary>
        public List<PersonalBajaDto> SEARCH_PERSONALBAJA_SYNC()
        {
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONALBAJA_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            sQuery = SP_SEARCH_PERSONALBAJA_SYNC;
            SqlDataReader dr = null;
            try
            {
                dr = cmd.ExecuteReader();
                List<PersonalBajaDto> retorno = new List<PersonalBajaDto>();

                while (dr.Read())
                {
                    PersonalBajaDto dtoRet;
                    int iCont = 0;

                    dtoRet = new PersonalBajaDto();
                    // Four columns by ordinal: 0 iConsecutivo, 1 sCurp, 2 dFechaBaja, 3 bEnviar.
                    // The procedure must return them in this order.
                    dtoRet.iConsecutivo = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    dtoRet.sCurp = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    dtoRet.dFechaBaja = Framework.Util.DBNullToNotNull.GetDateTime(dr, iCont++);
                    dtoRet.bEnviar = Framework.Util.DBNullToNotNull.GetBool(dr, iCont++);

                    retorno.Add(dtoRet);
                }

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("PersonalBajaDao - SEARCH_PERSONALBAJA_SYNC : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
            finally
            {
                // Closes the reader on both success and exception; the null and IsClosed checks
                // cover a reader that was never opened.
                if(dr != null && dr.IsClosed == false)
                dr.Close();
            }

        }

        /// <summary>
        /// Same pattern as UPDATE_INDICADORPERSONAL_SYNC, with dFechaBaja in place of the date. On
        /// SqlException, callers receive a plain Exception whose message holds the logged text
        /// rather than the SqlException itself.
        /// </summary>
        public Boolean UPDATE_PERSONALBAJA_SYNC(PersonalBajaDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONALBAJA_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@piConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@pdFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));

                sQuery = "usp_UpdateSyncPersonalBaja " +
                    "@piConsecutivo = " + ((object)dto.sCurp == null ? "null" : dto.iConsecutivo.ToString()) + ", " +
                    "@pcCurp = " + ((object)dto.sCurp == null ? "null" : dto.sCurp.ToString()) + ", " +
                    "@pdFechaBaja = " + ((object)dto.sCurp == null ? "null" : dto.dFechaBaja.ToString());

                Boolean retorno = false;

                var res = cmd.ExecuteNonQuery();

                retorno = true;

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONALBAJA_SYNC : " + sQuery + " | Error: " + e.Message);

                throw new Exception("PersonalSalaDao - UPDATE_PERSONALBAJA_SYNC : " + sQuery + " | Error: " + e.Message);
            }
        }
        #endregion "Metodos públicos"
    }
}
