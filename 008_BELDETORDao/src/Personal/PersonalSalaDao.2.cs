/*
 * Writes and reads PersonalSala records, keyed by a CURP, through four stored procedures. The
 * insert and update methods send their parameters, run the procedure with ExecuteNonQuery and then
 * return true, so a false result never reaches the caller; failures arrive as exceptions instead.
 * The sync read turns every returned row into a PersonalSalaDto, and the sync update sends back
 * one record's consecutive number, CURP and start date. Before executing, each write builds a
 * readable text copy of the call in sQuery, used only in the error log.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    public class PersonalSalaDao : AbstractDao
    {
        private const string SP_INSERT_PERSONAL_SALA = "usp_IpeCreatePersonalSala";
        private const string SP_UPDATE_PERSONAL_SALA = "usp_IpeUpdatePersonalSala";
        private const string SP_SEARCH_PERSONAL_SYNC = "usp_ReadSyncPersonalSala";
        private const string SP_UPDATE_PERSONAL_SYNC = "usp_UpdateSyncPersonalSala";

        public PersonalSalaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base( sqlConnection, sqlTransaction)
        { }

        /// <summary>
        /// Creates a record from CURP, room key and start date; the DTO's end date and send flag
        /// are not sent.
        /// </summary>
        public bool INSERT_PERSONAL_SALA(PersonalSalaDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = base.GetNewCommand(SP_INSERT_PERSONAL_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaIncio));

                // sQuery mirrors the call for logging, writing the literal null for null strings;
                // the date uses ToShortDateString, so its format follows the current culture.
                sQuery = "usp_IpeCreatePersonalSala @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                                                    ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) +
                                                    ", @p_dFechaInicio = " + dto.dFechaIncio.ToShortDateString();
                bool resultado = false;
                // The affected row count is ignored; only an exception prevents the true result.
                cmd.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - INSERT_PERSONAL_SALA : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Sends only the CURP, which is the only key the procedure receives; the row count stored
        /// in res is not checked.
        /// </summary>
        public bool UPDATE_PERSONAL_SALA(PersonalSalaDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = base.GetNewCommand(SP_UPDATE_PERSONAL_SALA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                sQuery = "usp_IpeUpdatePersonalSala @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                bool resultado = false;
                int res = cmd.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONAL_SALA : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }        

        /// <summary>
        /// Reads every row from the parameterless sync procedure; an empty result gives an empty
        /// list, never null.
        /// </summary>
        public List<PersonalSalaDto> SEARCH_PERSONALSALA_SYNC()
        {
            string sQuery = "";
            // The command is created before the try, so only failures from ExecuteReader onward
            // are logged here.
            SqlCommand cmd = base.GetNewCommand(SP_SEARCH_PERSONAL_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;            
            sQuery = SP_SEARCH_PERSONAL_SYNC;
            SqlDataReader dr = null;
            try
            {
                dr = cmd.ExecuteReader();
                List<PersonalSalaDto> salaList = new List<PersonalSalaDto>();

                // Columns are read by position 0 to 5 in the order below, so the procedure's
                // column order must match these assignments.
                while (dr.Read())
                {
                    PersonalSalaDto dto;
                    int i = 0;
                    dto = new PersonalSalaDto();
                    dto.iConsecutivo = DBNullToNotNull.GetInt(dr, i++);
                    dto.sCurp = DBNullToNotNull.GetString(dr, i++);
                    dto.sCveNumeroSala = DBNullToNotNull.GetString(dr, i++);
                    dto.dFechaIncio = DBNullToNotNull.GetDateTime(dr, i++);
                    dto.dFechaFin = DBNullToNotNull.GetDateTime(dr, i++);
                    dto.bEnviar = DBNullToNotNull.GetBool(dr, i++);
                    salaList.Add(dto);
                }
                return salaList;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - SEARCH_PERSONALSALA_SYNC : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
            finally
            {
                // The finally block closes the reader both on the normal path and after a logged
                // SqlException, so an open reader does not block later commands on the same
                // connection.
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
            }
        }

        /// <summary>
        /// Sends back one synced record, identified by iConsecutivo together with its CURP and
        /// start date.
        /// </summary>
        public bool UPDATE_PERSONALSALA_SYNC(PersonalSalaDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = base.GetNewCommand(SP_UPDATE_PERSONAL_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@piConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@pdFechaInicio", SqlDbType.DateTime, dto.dFechaIncio));

                // In the log text each of the three parts prints null whenever sCurp is null,
                // including the number and the date.
                sQuery = "usp_UpdateSyncPersonalSala @piConsecutivo = " + (dto.sCurp == null ? "null" : dto.iConsecutivo.ToString()) +
                                                        ", @pcCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                                                        ", @pdFechaInicio = " + (dto.sCurp == null ? "null" : dto.dFechaIncio.ToString());
                bool resultado = false;
                int res = cmd.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PersonalSalaDao - UPDATE_PERSONALSALA_SYNC : " + sQuery + " | Error: " + sqlEx.Message);
                // Unlike the other methods, this wraps the failure in a plain Exception carrying
                // the same text, so callers catching SqlException will not catch it.
                throw new Exception("PersonalSalaDao - UPDATE_PERSONALSALA_SYNC : " + sQuery + " | Error: " + sqlEx.Message);
            }
        }
    }
}
