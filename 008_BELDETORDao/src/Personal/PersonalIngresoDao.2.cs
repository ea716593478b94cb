/*
 * Handles a person's entry records through stored procedures: getting a folio string for a month
 * and year, inserting a curp and folio pair, listing the entry rows for sync, and updating one row
 * identified by month, folio and year. The methods follow the same pattern as the other DAOs: the
 * base class builds the command, NewInputParameter adds the parameters, a readable call text goes
 * to the log on a SqlException, and the exception is thrown again. CREATE_OID returns a string,
 * while INSERT_PERSONAL_INGRESO takes the folio from dto.siFolio, and no conversion between the
 * two happens here.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    public class PersonalIngresoDao : AbstractDao
    {
        private const string SP_INSERT_PERSONAL_INGRESO = "usp_IpeCreatePersonalIngreso";
        private const string SP_CREATE_OID = "usp_IpeReadPersonalOIDFolio";
        private const string SP_SEARCH_PERSONALINGRESO_SYNC_ = "usp_ReadSyncPersonalIngreso";
        private const string SP_UPDATE_PERSONALINGRESO_SYNC_ = "usp_UpdateSyncPersonalIngreso";

        public PersonalIngresoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        //CREATE OID PERSONAL
        public string CREATE_OID(PersonalIngresoDto dto)
        {
            // vResultado starts empty, but it is returned only after ExecuteScalar succeeds,
            // because every SqlException is thrown again.
            string vSql = "";
            string vResultado = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_CREATE_OID);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                // Month and year are sent as char values in whatever form the caller put in
                // dto.sMes and dto.sAnio.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cMes", SqlDbType.Char, dto.sMes));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cAnio", SqlDbType.Char, dto.sAnio));
                #endregion
                #region LOG
                vSql = "usp_IpeReadPersonalOIDFolio " +
                    "@p_cMes = " + (dto.sMes == null ? "null" : dto.sMes.ToString()) +
                    " @p_cAnio = " + (dto.sAnio == null ? "null" : dto.sAnio.ToString());
                #endregion

                // ExecuteScalar gives the first column of the first row. A DBNull value becomes an
                // empty string through ToString. No row at all gives null, and ToString then
                // throws a NullReferenceException, which this catch block neither handles nor
                // logs.
                vResultado = vSqlCommand.ExecuteScalar().ToString();
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - CREATE_OID : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }

            return vResultado;
        }

        //INSERT PERSONAL INGRESO
        public bool INSERT_PERSONAL_INGRESO(PersonalIngresoDto dto)
        {
            string vSql = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_INSERT_PERSONAL_INGRESO);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // The folio is sent as Int here, while UPDATE_PERSONALINGRESO_SYNC sends it as
                // SmallInt.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.Int, dto.siFolio));
                #endregion
                #region LOG
                vSql = "usp_IpeCreatePersonalIngreso " +
                    "@p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @p_iFolio = " + dto.siFolio.ToString();
                #endregion

                bool vResultado = false;
                // true only means the call did not throw; the affected row count is not checked.
                vSqlCommand.ExecuteNonQuery();
                vResultado = true;

                return vResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - INSERT_PERSONAL_INGRESO : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //GET PERSONAL INGRESO
        public List<PersonalIngresoDto> SEARCH_PERSONALINGRESO_SYNC()
        {
            String vSql = "";
            SqlCommand vSqlCommand = GetNewCommand(SP_SEARCH_PERSONALINGRESO_SYNC_);
            vSqlCommand.CommandType = CommandType.StoredProcedure;
            vSql = SP_SEARCH_PERSONALINGRESO_SYNC_;
            SqlDataReader vReader = null;
            try
            {
                vReader = vSqlCommand.ExecuteReader();
                List<PersonalIngresoDto> listaPersonal = new List<PersonalIngresoDto>();
                while (vReader.Read())
                {
                    PersonalIngresoDto vPersonalDto = new PersonalIngresoDto();
                    // Columns are read by position in this order: month, folio, year, curp, entry
                    // date, send flag. The sync procedure's select list must keep that order.
                    int vB = 0;
                    vPersonalDto.sMes = DBNullToNotNull.GetString(vReader, vB++);
                    vPersonalDto.siFolio = DBNullToNotNull.GetInt16(vReader, vB++);
                    vPersonalDto.sAnio = DBNullToNotNull.GetString(vReader, vB++);
                    vPersonalDto.sCurp = DBNullToNotNull.GetString(vReader, vB++);
                    vPersonalDto.dFechaIngreso = DBNullToNotNull.GetDateTime(vReader, vB++);
                    vPersonalDto.bEnviar = DBNullToNotNull.GetBool(vReader,vB++);
                    listaPersonal.Add(vPersonalDto);
                }

                return listaPersonal;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - SEARCH_PERSONALINGRESO_SYNC : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Closing the reader in the finally block covers both the return path and the
                // exception path; the null check covers ExecuteReader failing before vReader was
                // assigned.
                if (vReader != null && !vReader.IsClosed)
                {
                    vReader.Close();
                }
            }
        }

        //UPDATE PERSONAL INGRESO
        public bool UPDATE_PERSONALINGRESO_SYNC(PersonalIngresoDto dto)
        {
            string vSql = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_UPDATE_PERSONALINGRESO_SYNC_);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                // Month, folio and year together identify the row to update. These parameter names
                // have no underscore after @p, unlike the other procedures, and they must match
                // the procedure's own parameter names.
                vSqlCommand.Parameters.Add(NewInputParameter("@pcMes", SqlDbType.Char, dto.sMes));
                vSqlCommand.Parameters.Add(NewInputParameter("@piFolio", SqlDbType.SmallInt, dto.siFolio));
                vSqlCommand.Parameters.Add(NewInputParameter("@pcAnio", SqlDbType.Char, dto.sAnio));
                #endregion
                #region LOG
                vSql = "usp_UpdateSyncPersonalIngreso " +
                    "@pcMes = " +(dto.sMes == null ? "null" : dto.sMes.ToString()) +
                    ", @piFolio = " + dto.siFolio.ToString() +
                    ", @pcAnio = " + (dto.sAnio == null ? "null" : dto.sAnio.ToString());
                #endregion

                bool vResultado = false;
                // vRegAfec is not used, so the method returns true even when no row matched.
                int vRegAfec = vSqlCommand.ExecuteNonQuery();
                vResultado = true;
                return vResultado;
            }
            catch (SqlException ex)
            {
                // The log text carries the label PersonalSalaDao - UPDATE_PERSONALSALA_SYNC, so
                // that is the string to search for in the logs for this method.
                CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONALSALA_SYNC : " + vSql + " | Error: " + ex.Message);
                // A plain Exception carrying only the message text replaces the SqlException.
                // Callers that catch SqlException will not catch it, and the original exception is
                // not attached as the inner exception.
                throw new Exception("PersonalSalaDao - UPDATE_PERSONALSALA_SYNC : " + vSql + " | Error: " + ex.Message);
            }
        }
    }
}
