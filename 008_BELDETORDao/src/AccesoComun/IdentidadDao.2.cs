/*
 * Stores and reads identity records that tie a person and a profile to a login, password, lifetime
 * date, active flag and password date, all through stored procedures. Each public method gets a
 * command from the base class, binds fields of an IdentidadDto as named input parameters, runs the
 * command and turns the outcome into a flag, a count or a DTO. Before running, each method builds
 * a readable trace of the call in which a non-null password appears as "****". That trace goes to
 * CommonLogger only when a SqlException occurs, and the exception is then rethrown. The connection
 * and transaction given to the constructor go to the base class, and no method here opens, commits
 * or closes them.
 */
using System;
using System.Text;
using BELDETOR.Dto;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
namespace BELDETOR.Dao.AccesoComun
{
    public class IdentidadDao : AbstractDao
    {
        private const string SP_INSERT_IDENTIDAD = "usp_CreateIdentidad";
        private const string SP_DELETE_ALL_IDENTIDAD = "usp_DeleteIdentidadAllRows";
        private const string SP_COUNT_PERSONA = "usp_ReadIdentidadCountByPersona";
        private const string SP_UPDATE_IDENTIDAD = "usp_UpdateIdentidad";
        private const string SP_COUNT_PERSONA_LOGIN = "usp_ReadIdentidadCountByLoginPersona";
        private const string SP_GET_BY_LOGIN = "usp_ReadIdentidadGetByLogin";
        public IdentidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) {}

        /// <summary>
        /// Inserts one identity row and returns true once ExecuteNonQuery completes, whatever row
        /// count the procedure reports. A SqlException is logged with the trace and rethrown, so
        /// this method never returns false.
        /// </summary>
        public bool INSERT_IDENTIDAD(IdentidadDto dto)
        {
            string ruta = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand("usp_CreateIdentidad");
                newCommand.CommandType = CommandType.StoredProcedure;

                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrPwd", SqlDbType.VarChar, dto.sPwd));
                newCommand.Parameters.Add(base.NewInputParameter("@p_dtTiempoVida", SqlDbType.DateTime, dto.dTiempoVida));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cblnIsActivo", SqlDbType.Char, dto.sActivo));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cdtFecPwd", SqlDbType.Char, dto.sFecPwd));

                // This text is for the log only and is never executed. Null values print as "null"
                // and a non-null password prints as "****". dTiempoVida uses ToShortDateString, so
                // the log shows only the date part, formatted by the current culture, with no time
                // of day.
                ruta = "usp_CreateIdentidad @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona) + ", @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil) + ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin) + ", @p_cstrPwd = " + (dto.sPwd == null ? "null" : "****") + ", @p_dtTiempoVida = " + dto.dTiempoVida.ToShortDateString() + ", @p_cblnIsActivo = " + (dto.sActivo == null ? "null" : dto.sActivo.ToString()) + ", @p_cdtFecPwd = " + (dto.sFecPwd == null ? "null" : dto.sFecPwd);

                bool flag = false;
                int num = newCommand.ExecuteNonQuery();

                flag = true;
                return flag;
            }
            catch (SqlException ex)
            {
                // The trace is built before ExecuteNonQuery, so it already holds the arguments
                // when a failure is logged. An exception raised while the parameters are being
                // bound leaves the trace empty.
                CommonLogger.EscribeLog("IdentidadDao - INSERT_IDENTIDAD : " + ruta +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes the identity rows of one person and reads only sOIDPersona from the DTO. It
        /// returns true after execution, even when no row matched.
        /// </summary>
        public bool DELETE_ALL_IDENTIDAD(IdentidadDto dto)
        {
            string ruta = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand("usp_DeleteIdentidadAllRows");
                newCommand.CommandType = CommandType.StoredProcedure;

                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));

                ruta = "usp_DeleteIdentidadAllRows @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);

                bool flag = false;
                int num = newCommand.ExecuteNonQuery();

                flag = true;
                return flag;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IdentidadDao - DELETE_ALL_IDENTIDAD : " + ruta +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Counts the identity rows of one person. ExecuteScalar returns the first column of the
        /// first row, and Convert.ToInt64 turns a scalar of 3 into 3L and a null result (no rows)
        /// into 0. A DBNull value makes Convert.ToInt64 throw InvalidCastException, which this
        /// handler does not catch.
        /// </summary>
        public long COUNT_PERSONA(IdentidadDto dto)
        {
            string ruta = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand("usp_ReadIdentidadCountByPersona");
                newCommand.CommandType = CommandType.StoredProcedure;
                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));

                ruta = "usp_ReadIdentidadCountByPersona @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                
                long num = 0;
                num = Convert.ToInt64(newCommand.ExecuteScalar());

                return num;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IdentidadDao - COUNT_PERSONA : " + ruta +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool UPDATE_IDENTIDAD(IdentidadDto dto)
        {
            string ruta = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand("usp_UpdateIdentidad");
                newCommand.CommandType = CommandType.StoredProcedure;

                newCommand.Parameters.Add(base.NewInputParameter("@p_ddtTiempoVida", SqlDbType.DateTime, dto.dTiempoVida));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrPwd", SqlDbType.VarChar, dto.sPwd));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cblnIsActivo", SqlDbType.Char, dto.sActivo));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cdtFecPwd", SqlDbType.Char, dto.sFecPwd));

                // Unlike the insert trace, sFecPwd is appended here without a null check. C#
                // string concatenation turns null into an empty string, so a null value shows as
                // nothing after the equals sign.
                ruta = "usp_UpdateIdentidad @p_ddtTiempoVida = " + dto.dTiempoVida.ToShortDateString() + ", @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona) + ", @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil) + ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin) + ", @p_cstrPwd = " + (dto.sPwd == null ? "null" : "****") + ", @p_cblnIsActivo = " + (dto.sActivo == null ? "null" : dto.sActivo) + ", @p_cdtFecPwd = " + dto.sFecPwd;

                bool flag = false;
                int num = newCommand.ExecuteNonQuery();

                flag = true;
                return flag;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IdentidadDao - UPDATE_IDENTIDAD : " + ruta +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Counts the rows that match both a person and a login, using the same scalar-to-Int64
        /// conversion as COUNT_PERSONA.
        /// </summary>
        public long COUNT_PERSONA_LOGIN(IdentidadDto dto)
        {
            string ruta = "";
            try
            {
                SqlCommand newCommand = base.GetNewCommand("usp_ReadIdentidadCountByLoginPersona");
                newCommand.CommandType = CommandType.StoredProcedure;
                newCommand.Parameters.Add(base.NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));

                ruta = "usp_ReadIdentidadCountByLoginPersona @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona) + ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin);

                long num = 0;
                num = Convert.ToInt64(newCommand.ExecuteScalar());

                return num;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IdentidadDao - COUNT_PERSONA_LOGIN : " + ruta +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Looks up an identity by login and password. It returns a filled DTO only when exactly
        /// one row comes back, and returns null for zero or several matches.
        /// </summary>
        public IdentidadDto GET_BY_LOGIN(IdentidadDto dto)
        {
            string ruta = "";
            try
            {
                IdentidadDto objIdentidadDto = null;
                SqlCommand newCommand = base.GetNewCommand("usp_ReadIdentidadGetByLogin");
                newCommand.CommandType = CommandType.StoredProcedure;
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                newCommand.Parameters.Add(base.NewInputParameter("@p_cstrPwd", SqlDbType.VarChar, dto.sPwd));

                ruta = "usp_ReadIdentidadGetByLogin @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin) + ", @p_cstrPwd = " + (dto.sPwd == null ? "null" : "****");


                int num = 0;
                // A SqlConnection without MultipleActiveResultSets allows only one open reader at
                // a time. The reader is therefore closed after the loop, so later commands on the
                // shared connection can run.
                SqlDataReader dr = newCommand.ExecuteReader();

                IdentidadDto detgto = new IdentidadDto();
 
                // Every row overwrites the same detgto instance while num counts the rows. With
                // two rows, detgto keeps the second row's values, but num is 2, so the result is
                // discarded below.
                while (dr.Read())
                {
                    int num1 = 0;
                    // Columns are read by position in this order: profile, person, login,
                    // password, lifetime, active flag, password date. Reordering the procedure's
                    // SELECT list would silently swap these fields.
                    detgto.sOIDPerfil = DBNullToNotNull.GetString(dr, num1++);
                    detgto.sOIDPersona = DBNullToNotNull.GetString(dr, num1++);
                    detgto.sLogin = DBNullToNotNull.GetString(dr, num1++);
                    detgto.sPwd = DBNullToNotNull.GetString(dr, num1++);
                    detgto.dTiempoVida = DBNullToNotNull.GetDateTime(dr, num1++);
                    detgto.sActivo = DBNullToNotNull.GetString(dr, num1++);
                    detgto.sFecPwd = DBNullToNotNull.GetString(dr, num1++);
                   
                    num++;
                }
                dr.Close();
 
                // With one matching row, num is 1 and detgto is returned. With no row, num is 0
                // and the method returns null, even though an empty detgto was created.
                if (num == 1)
                    objIdentidadDto = detgto;
                else
                    objIdentidadDto = null;
    
                return objIdentidadDto;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IdentidadDao - GET_BY_LOGIN : " + ruta +
                                    " | Error: " + ex.Message);
                throw ex;
            }
        }
      



    }
}
