/*
 * Handles the entry records of personnel through stored procedures: it obtains a folio value for a
 * month and year, registers a CURP under a folio, lists the entries pending synchronisation, and
 * marks an entry as synchronised. Each method gets its command from AbstractDao on the caller's
 * connection and transaction, builds a text copy of the call for the log, and executes it. The two
 * sync methods log a SqlException and throw a plain Exception carrying the same text, whereas the
 * other two methods rethrow the SqlException itself.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
namespace BELDETOR.Dao.Personal
{
    public class PersonalIngresoDao : AbstractDao
    {
        /// <summary>
        /// Stored procedures for entry insert, folio lookup, and the sync read and update.
        /// </summary>
        private const String SP_INSERT_PERSONAL_INGRESO = "usp_IpeCreatePersonalIngreso";
        private const String SP_CREATE_OID = "usp_IpeReadPersonalOIDFolio";
        private const String SP_SEARCH_PERSONALINGRESO_SYNC_ = "usp_ReadSyncPersonalIngreso";
        private const String SP_UPDATE_PERSONALINGRESO_SYNC_ = "usp_UpdateSyncPersonalIngreso";
        public PersonalIngresoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Runs the folio procedure for the given month and year and returns the first column of
        /// its first row as text. Only SqlException is caught and logged.
        /// </summary>
        public string CREATE_OID(PersonalIngresoDto dto)
        {
            String debug = "";
            String ddto = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_CREATE_OID);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cMes", System.Data.SqlDbType.Char, dto.sMes));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cAnio", System.Data.SqlDbType.Char, dto.sAnio));
                debug = "usp_IpeReadPersonalOIDFolio @p_cMes = " + ((dto.sMes == null) ? "null" : dto.sMes + "") + " @p_cAnio = " + ((dto.sAnio == null) ? "null" : dto.sAnio + "");
                // ExecuteScalar reads only the first column of the first row; any other result
                // columns or rows are ignored.
                ddto = mySqlCommand.ExecuteScalar().ToString();

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - CREATE_OID : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
            // The value is returned after the try block, so it is only reached when the scalar
            // call succeeded.
            return ddto;
        }
        /// <summary>
        /// Registers the CURP with the folio from the DTO. The folio is sent as Int here, while
        /// UPDATE_PERSONALINGRESO_SYNC sends it as SmallInt.
        /// </summary>
        public Boolean INSERT_PERSONAL_INGRESO(PersonalIngresoDto dto)
        {
            String debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_INSERT_PERSONAL_INGRESO);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", System.Data.SqlDbType.Char, dto.sCurp));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.Int, dto.siFolio));
                debug = "usp_IpeCreatePersonalIngreso" + " @p_cCurp = " + ((dto.sCurp == null) ? "null" : dto.sCurp + "") + ", @p_iFolio = " + dto.siFolio + "";
                Boolean SP_FINGRESO_PESUPEX_ADD = false;
                mySqlCommand.ExecuteNonQuery();
                SP_FINGRESO_PESUPEX_ADD = true;
                return SP_FINGRESO_PESUPEX_ADD;

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - INSERT_PERSONAL_INGRESO : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Takes no parameters and returns every entry the sync procedure yields, in reader order.
        /// The list is empty, not null, when there are none.
        /// </summary>
        public List<PersonalIngresoDto> SEARCH_PERSONALINGRESO_SYNC()
        {
            var debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_SEARCH_PERSONALINGRESO_SYNC_);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                // With no parameters, the call text is just the procedure name.
                debug = SP_SEARCH_PERSONALINGRESO_SYNC_;
                SqlDataReader data = mySqlCommand.ExecuteReader();
                List<PersonalIngresoDto> Construccion = new List<PersonalIngresoDto>();
                while (data.Read())
                {
                    PersonalIngresoDto iDto;
                    int colPos = 0; 
                    iDto = new PersonalIngresoDto();
                    // Columns are read by position: month, folio, year, CURP, entry date, then the
                    // send flag. The procedure must return them in this order.
                    iDto.sMes = DBNullToNotNull.GetString(data,colPos++);
                    iDto.siFolio = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.sAnio = DBNullToNotNull.GetString(data, colPos++);
                    iDto.sCurp = DBNullToNotNull.GetString(data, colPos++);
                    iDto.dFechaIngreso = DBNullToNotNull.GetDateTime(data, colPos++);
                    iDto.bEnviar = DBNullToNotNull.GetBool(data,colPos++);
                    Construccion.Add(iDto);
                }
                // The reader is closed before returning so the connection is free for the next
                // command.
                data.Close();
                return Construccion;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - SEARCH_PERSONALINGRESO_SYNC : " + debug + " | Error: " + ex.Message);
                // The SqlException is replaced by a plain Exception whose message repeats the
                // logged text. Callers catching SqlException will not catch this one.
                throw new Exception("PersonalIngresoDao - SEARCH_PERSONALINGRESO_SYNC : " + debug + " | Error: " + ex.Message);
            }
        }
        /// <summary>
        /// Marks one entry as synchronised, identified by month, folio and year. The parameter
        /// names here have no underscore after the "p", unlike the other procedures in this class.
        /// </summary>
        public Boolean UPDATE_PERSONALINGRESO_SYNC(PersonalIngresoDto dto)
        {
            var debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_UPDATE_PERSONALINGRESO_SYNC_);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@pcMes", System.Data.SqlDbType.Char, dto.sMes));
                mySqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@piFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));
                mySqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@pcAnio", System.Data.SqlDbType.Char, dto.sAnio));
                debug = "usp_UpdateSyncPersonalIngreso @pcMes = " + ((dto.sMes == null) ? "null" : dto.sMes + "") + ", @piFolio = " + dto.siFolio + "" + ", @pcAnio = " + ((dto.sAnio == null) ? "null" : dto.sAnio + "");
                Boolean PersonalSalaSync = false;
                // The row count is not checked; true is returned whenever the procedure runs
                // without a SqlException.
                Int32 result = mySqlCommand.ExecuteNonQuery();
                PersonalSalaSync = true;
                return PersonalSalaSync;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIngresoDao - UPDATE_PERSONALINGRESO_SYNC : " + debug + " | Error: " + ex.Message);
                // As in the sync read, the error reaches callers as a plain Exception carrying the
                // logged text.
                throw new Exception("PersonalIngresoDao - UPDATE_PERSONALINGRESO_SYNC : " + debug + " | Error: " + ex.Message);
            }
        }
    }
}
