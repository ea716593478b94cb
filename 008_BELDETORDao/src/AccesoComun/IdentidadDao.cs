/*
 * Wraps the stored procedures that handle a person's login identities: insert, update, removal for
 * a person, two counts, and a lookup by login and password. Each method gets a stored-procedure
 * command from the base class, which holds the caller's connection and transaction. It binds
 * IdentidadDto fields to the parameters by name and executes the command. Before executing, each
 * method fills a debugInfo string with the call and its arguments. If a SqlException occurs, that
 * text is written through CommonLogger and the exception is thrown again. Other exception types
 * pass through without being logged.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.AccesoComun
{
    public class IdentidadDao: AbstractDao
    {
        /// <summary>
        /// Procedure called by INSERT_IDENTIDAD with all seven identity fields of the DTO.
        /// </summary>
        private const string SP_INSERT_IDENTIDAD = "usp_CreateIdentidad";

        #region Constructor
        public IdentidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion

        /// <summary>
        /// Returns true once the procedure has run. A database failure throws rather than returning
        /// false, so callers must rely on the exception and not on the flag.
        /// </summary>
        public Boolean INSERT_IDENTIDAD(IdentidadDto dto)
        {
            // Stays empty until every parameter is bound, so an exception raised before that point
            // is logged without the call text.
            string debugInfo = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_INSERT_IDENTIDAD);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                command.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                command.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                command.Parameters.Add(NewInputParameter("@p_cstrPwd", SqlDbType.VarChar, dto.sPwd));
                // The full DateTime is bound here, while the log text below keeps only its short
                // date form.
                command.Parameters.Add(NewInputParameter("@p_dtTiempoVida", SqlDbType.DateTime, dto.dTiempoVida));
                command.Parameters.Add(NewInputParameter("@p_cblnIsActivo", SqlDbType.Char, dto.sActivo));
                command.Parameters.Add(NewInputParameter("@p_cdtFecPwd", SqlDbType.Char, dto.sFecPwd));
                // When present, the password is logged as **** and never as its value. Other
                // strings are logged as given, and a null is spelled out, so an empty string and a
                // missing value can be told apart. Example: sLogin = "" logs "@p_cstrLogin = ",
                // while sLogin = null logs "@p_cstrLogin = null".
                debugInfo = "usp_CreateIdentidad @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona) + 
                            ", @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil) + ", @p_cstrLogin = " + 
                            (dto.sLogin == null ? "null" : dto.sLogin) + ", @p_cstrPwd = " + (dto.sPwd == null ? "null" : "****") + 
                            ", @p_dtTiempoVida = " + dto.dTiempoVida.ToShortDateString() + ", @p_cblnIsActivo = " + (dto.sActivo == null ? "null" : dto.sActivo.ToString()) +
                            ", @p_cdtFecPwd = " + (dto.sFecPwd == null ? "null" : dto.sFecPwd);
                Boolean result = false;
                command.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlException)
            {
                // Logs the method name, the call text and the database message, then throws the
                // same exception object on.
                CommonLogger.EscribeLog("IdentidadDao - INSERT_IDENTIDAD : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Called with only the person key; the other DTO fields are ignored.
        /// </summary>
        private const string SP_DELETE_ALL_IDENTIDAD = "usp_DeleteIdentidadAllRows";

        /// <summary>
        /// Returns true after the procedure completes, whatever number of rows it affected,
        /// including zero.
        /// </summary>
        public Boolean DELETE_ALL_IDENTIDAD(IdentidadDto dto)
        {
            string debugInfo = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_DELETE_ALL_IDENTIDAD);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                debugInfo = "usp_DeleteIdentidadAllRows @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                Boolean result = false;
                command.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("IdentidadDao - DELETE_ALL_IDENTIDAD : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        private const string SP_COUNT_PERSONA = "usp_ReadIdentidadCountByPersona";

        /// <summary>
        /// ExecuteScalar reads the first column of the first row, and the value is converted to
        /// long. No rows gives null, which Convert.ToInt64 turns into 0. A DBNull value throws
        /// InvalidCastException instead; that is not a SqlException, so it is not logged here.
        /// </summary>
        public long COUNT_PERSONA(IdentidadDto dto)
        {
            string debugInfo = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_COUNT_PERSONA);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                debugInfo = "usp_ReadIdentidadCountByPersona @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                long result = 0;
                result = Convert.ToInt64(command.ExecuteScalar());
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("IdentidadDao - COUNT_PERSONA : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        private const string SP_UPDATE_IDENTIDAD = "usp_UpdateIdentidad";

        public Boolean UPDATE_IDENTIDAD(IdentidadDto dto)
        {
            string debugInfo = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_IDENTIDAD);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_ddtTiempoVida", SqlDbType.DateTime, dto.dTiempoVida));
                command.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                command.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                command.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                command.Parameters.Add(NewInputParameter("@p_cstrPwd", SqlDbType.VarChar, dto.sPwd));
                command.Parameters.Add(NewInputParameter("@p_cblnIsActivo", SqlDbType.Char, dto.sActivo));
                command.Parameters.Add(NewInputParameter("@p_cdtFecPwd", SqlDbType.Char, dto.sFecPwd));
                // sFecPwd is appended without a null check, and C# concatenation turns null into
                // an empty string, so a missing value shows as blank rather than as null.
                debugInfo = "usp_UpdateIdentidad @p_ddtTiempoVida = " + dto.dTiempoVida.ToShortDateString() + 
                            ", @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona) + 
                            ", @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil) + ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin) + 
                            ", @p_cstrPwd = " + (dto.sPwd == null ? "null" : "****") + ", @p_cblnIsActivo = " + (dto.sActivo == null ? "null" : dto.sActivo) +
                            ", @p_cdtFecPwd = " + dto.sFecPwd;
                Boolean result = false;
                Int32 rowsAffected = command.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("IdentidadDao - COUNT_PERSONA : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        private const string SP_COUNT_PERSONA_LOGIN = "usp_ReadIdentidadCountByLoginPersona";

        /// <summary>
        /// Passes both the person key and the login. The scalar is converted to long as in
        /// COUNT_PERSONA, so no rows gives 0.
        /// </summary>
        public long COUNT_PERSONA_LOGIN(IdentidadDto dto)
        {
            string debugInfo = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_COUNT_PERSONA_LOGIN);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                command.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                debugInfo = "usp_ReadIdentidadCountByLoginPersona @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona) + 
                            ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin);
                long result = 0;
                result = Convert.ToInt64(command.ExecuteScalar());
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("IdentidadDao - COUNT_PERSONA_LOGIN : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        private const string SP_GET_BY_LOGIN = "usp_ReadIdentidadGetByLogin";

        /// <summary>
        /// Looks up an identity by login and password. It returns a DTO only when the procedure
        /// yields exactly one row. Zero rows and more than one row both give null, so a caller
        /// cannot tell these two cases apart.
        /// </summary>
        public IdentidadDto GET_BY_LOGIN(IdentidadDto dto)
        {
            string debugInfo = "";
            try
            {
                IdentidadDto dtoResultado = null; ;
                SqlCommand command = GetNewCommand(SP_GET_BY_LOGIN);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                command.Parameters.Add(NewInputParameter("@p_cstrPwd", SqlDbType.VarChar, dto.sPwd));
                debugInfo = "usp_ReadIdentidadCountByLoginPersona @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin) + ", @p_cstrPwd = " + (dto.sPwd == null ? "null" : "****");
                int count = 0;
                // Every row is read into the same tmp object and overwrites the previous one;
                // afterwards, count decides whether that object is returned. Example: two rows
                // give count 2 and a null result, even though tmp holds the second row.
                SqlDataReader reader = command.ExecuteReader();
                IdentidadDto tmp = new IdentidadDto();
                while (reader.Read())
                {
                    // Columns are read by ordinal. The procedure must return perfil, persona,
                    // login, password, lifetime date, active flag and password date in exactly
                    // this order.
                    int i = 0;
                    tmp.sOIDPerfil = DBNullToNotNull.GetString(reader, i++);
                    tmp.sOIDPersona = DBNullToNotNull.GetString(reader, i++);
                    tmp.sLogin = DBNullToNotNull.GetString(reader, i++);
                    tmp.sPwd = DBNullToNotNull.GetString(reader, i++);
                    tmp.dTiempoVida = DBNullToNotNull.GetDateTime(reader, i++);
                    tmp.sActivo = DBNullToNotNull.GetString(reader, i++);
                    tmp.sFecPwd = DBNullToNotNull.GetString(reader, i++);
                    count++;
                }
                // The reader is closed before returning, because an open data reader keeps the
                // connection from running another command.
                reader.Close();
                if (count == 1)
                    dtoResultado = tmp;
                else dtoResultado = null;
                return dtoResultado;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("IdentidadDao - GET_BY_LOGIN : " + debugInfo + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
    }
}
