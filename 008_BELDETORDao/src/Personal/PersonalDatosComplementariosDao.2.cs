/*
 * Moves records of complementary personal data, keyed by a numeric key and a CURP, between the
 * database and DTOs, calling one stored procedure per operation. Each method gets a command by
 * procedure name from the base class and adds typed input parameters from the DTO. It then either
 * reads rows by column position into DTOs or runs a non-query. Each method also builds a readable
 * text of the call, used only in the log line written when a SqlException is caught, after which
 * the exception is rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.Personal
{
    public class PersonalDatosComplementariosDao : AbstractDao
    {
        /// <summary>
        /// Each public method below uses exactly one of these procedure names, passing it to
        /// GetNewCommand.
        /// </summary>
        private const string SP_GET_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeReadPersonalDComplem";
        private const string SP_SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeReadPersonalDComplemAll";
        private const string SP_UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeUpdatePersonalDComplem";
        private const string SP_INSERT_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeCreatePersonalDComplem";
        private const string SP_DELETE_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeDeletePersonalDComplem";
        private const string SP_GET_PERSONAL_DATOS_COMPLEMENTA_SYNC = "usp_ReadSyncPersonalDatosComplementa";

        /// <summary>
        /// The connection and transaction go to the base class, and every command here is created
        /// through its GetNewCommand.
        /// </summary>
        public PersonalDatosComplementariosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Reads one record by key and CURP. Every row overwrites the same temp object and bumps
        /// count, and temp is returned only when exactly one row came back. So zero rows gives
        /// null, and two rows (count 2) also gives null even though temp holds the second row's
        /// values.
        /// </summary>
        public PersonalDatosComplementariosExtendedDto GET_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string commandTxt = "";
            try
            {
                PersonalDatosComplementariosExtendedDto result = null;
                SqlCommand cmd = GetNewCommand(SP_GET_PERSONAL_DATOS_COMPLEMENTARIOS);
                cmd.CommandType = CommandType.StoredProcedure;
                // The key is sent as Int here, as in update and delete.
                cmd.Parameters.Add(NewInputParameter("@p_iCveDatoComplementario", SqlDbType.Int, dto.iCveDatoComplementario));
                // CURP goes as fixed-length Char, and the same type is used in every method that
                // sends it.
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // This text is never sent to the server. It is built before execution so the catch
                // block can log what was called; a null key or CURP shows as the word null.
                commandTxt = SP_GET_PERSONAL_DATOS_COMPLEMENTARIOS +
                            " @p_iCveDatoComplementario = " +
                            (dto.iCveDatoComplementario != null ? dto.iCveDatoComplementario.ToString() : "null")
                            + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                int count = 0;
                SqlDataReader dataReader = cmd.ExecuteReader();
                PersonalDatosComplementariosExtendedDto temp = new PersonalDatosComplementariosExtendedDto();
                while (dataReader.Read())
                {
                    // The i++ index walks columns by position, so these reads must stay in the
                    // procedure's result order: key, CURP, from date, to date, course, place,
                    // hours, document type, status, nine columns in all.
                    int i = 0;
                    temp.iCveDatoComplementario = DBNullToNotNull.GetInt(dataReader, i++);
                    temp.sCurp = DBNullToNotNull.GetString(dataReader, i++);
                    temp.dPeriodoDesde = DBNullToNotNull.GetDateTime(dataReader, i++);
                    temp.dPeriodoHasta = DBNullToNotNull.GetDateTime(dataReader, i++);
                    temp.sCurso = DBNullToNotNull.GetString(dataReader, i++);
                    temp.sLugar = DBNullToNotNull.GetString(dataReader, i++);
                    temp.siHoras = DBNullToNotNull.GetInt16(dataReader, i++);
                    temp.siCveTipoDocumento = DBNullToNotNull.GetInt16(dataReader, i++);
                    temp.siEstatus = DBNullToNotNull.GetInt16(dataReader, i++);
                    count++;
                }
                // The reader is closed before returning because a connection without multiple
                // active result sets cannot run another command while a reader is open.
                dataReader.Close();
                // Any count other than 1 lands in the else branch and returns null, so callers
                // must treat null as both "not found" and "ambiguous".
                if (count == 1)
                    result = temp;
                else
                    result = null;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDao - GET_PERSONAL_DATOS_COMPLEMENTARIOS : " + commandTxt + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists every record for one CURP. It returns an empty list, not null, when nothing
        /// matches, and it creates a fresh DTO per row so entries do not share state.
        /// </summary>
        public List<PersonalDatosComplementariosExtendedDto> SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosDto dto)
        {
            string commandTxt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                commandTxt = SP_SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS + " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                SqlDataReader dataReader = cmd.ExecuteReader();
                List<PersonalDatosComplementariosExtendedDto> results = new List<PersonalDatosComplementariosExtendedDto>();                    
                while (dataReader.Read())
                {
                    PersonalDatosComplementariosExtendedDto record;
                    int i = 0;
                    record = new PersonalDatosComplementariosExtendedDto();
                    record.iCveDatoComplementario = DBNullToNotNull.GetInt(dataReader, i++);
                    record.sCurp = DBNullToNotNull.GetString(dataReader, i++);
                    record.dPeriodoDesde = DBNullToNotNull.GetDateTime(dataReader, i++);
                    record.dPeriodoHasta = DBNullToNotNull.GetDateTime(dataReader, i++);
                    // sPeriodo is derived here rather than read, giving the form dd/MM/yyyy -
                    // dd/MM/yyyy. The / in a custom .NET date format is replaced by the current
                    // culture's date separator.
                    record.sPeriodo = String.Format("{0:dd/MM/yyyy}", record.dPeriodoDesde) + " - " + String.Format("{0:dd/MM/yyyy}", record.dPeriodoHasta);
                    record.sCurso = DBNullToNotNull.GetString(dataReader, i++);
                    record.sLugar = DBNullToNotNull.GetString(dataReader, i++);
                    record.siHoras = DBNullToNotNull.GetInt16(dataReader, i++);
                    record.siCveTipoDocumento = DBNullToNotNull.GetInt16(dataReader, i++);
                    // This procedure returns a document description between document type and
                    // status, making ten columns. The GET and sync readers expect nine, so their
                    // indexes do not line up with this one.
                    record.sDescDocumento = DBNullToNotNull.GetString(dataReader, i++);
                    record.siEstatus = DBNullToNotNull.GetInt16(dataReader, i++);
                    results.Add(record);
                }
                dataReader.Close();
                return results;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDao - SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS : " + commandTxt + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Updates the record named by key and CURP. It returns true as soon as ExecuteNonQuery
        /// comes back; count is not used, so true is returned even if no row matched. Failures
        /// reach the caller only as exceptions.
        /// </summary>
        public bool UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string commandTxt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveDatoComplementario", SqlDbType.Int, dto.iCveDatoComplementario));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // The key and CURP are sent along with every editable column, so callers must fill
                // all fields, not only the changed ones. Status is not sent.
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                cmd.Parameters.Add(NewInputParameter("@p_cCurso", SqlDbType.VarChar, dto.sCurso));
                cmd.Parameters.Add(NewInputParameter("@p_cLugar", SqlDbType.VarChar, dto.sLugar));
                // Hours and document type go as TinyInt, which in SQL Server holds 0 to 255,
                // though they are read back with GetInt16.
                cmd.Parameters.Add(NewInputParameter("@p_iHoras", SqlDbType.TinyInt, dto.siHoras));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));
                // Dates are written with ToShortDateString, so the logged text follows the current
                // culture and drops the time part.
                commandTxt = SP_UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS +
                                " @p_iCveDatoComplementario = " +
                                (dto.iCveDatoComplementario != null ? dto.iCveDatoComplementario.ToString() : "null")
                                + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp)
                                + ", @p_dPeriodoDesde = " +
                                (dto.dPeriodoDesde != null ? dto.dPeriodoDesde.ToShortDateString() : "null")
                                + ", @p_dPeriodoHasta = " +
                                (dto.dPeriodoHasta != null ? dto.dPeriodoHasta.ToShortDateString() : "null")
                                + ", @p_cCurso = " + (dto.sCurso == null ? "null" : dto.sCurso)
                                + ", @p_cLugar = " + (dto.sLugar == null ? "null" : dto.sLugar)
                                + ", @p_iHoras = " + (dto.siHoras != null ? dto.siHoras.ToString() : "null")
                                + ", @p_iCveTipoDocumento = " +
                                (dto.siCveTipoDocumento != null ? dto.siCveTipoDocumento.ToString() : "null");
                bool result = false;
                int count = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                // The log label here and in insert and delete says
                // PersonalDatosComplementariosDto, not Dao, which matters when searching the log
                // for this class.
                CommonLogger.EscribeLog("PersonalDatosComplementariosDto - UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS : " + commandTxt + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserts a new record without sending a key, and nothing is read back, so
        /// dto.iCveDatoComplementario is left as the caller set it. Like update, it returns true
        /// whenever ExecuteNonQuery returns, and status is not sent.
        /// </summary>
        public bool INSERT_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string commandTxt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERSONAL_DATOS_COMPLEMENTARIOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                cmd.Parameters.Add(NewInputParameter("@p_cCurso", SqlDbType.VarChar, dto.sCurso));
                cmd.Parameters.Add(NewInputParameter("@p_cLugar", SqlDbType.VarChar, dto.sLugar));
                cmd.Parameters.Add(NewInputParameter("@p_iHoras", SqlDbType.TinyInt, dto.siHoras));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));
                commandTxt = SP_INSERT_PERSONAL_DATOS_COMPLEMENTARIOS
                                + " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp)
                                + ", @p_dPeriodoDesde = " +
                                (dto.dPeriodoDesde != null ? dto.dPeriodoDesde.ToShortDateString() : "null")
                                + ", @p_dPeriodoHasta = " +
                                (dto.dPeriodoHasta != null ? dto.dPeriodoHasta.ToShortDateString() : "null")
                                + ", @p_cCurso = " + (dto.sCurso == null ? "null" : dto.sCurso)
                                + ", @p_cLugar = " + (dto.sLugar == null ? "null" : dto.sLugar)
                                + ", @p_iHoras = " + (dto.siHoras != null ? dto.siHoras.ToString() : "null")
                                + ", @p_iCveTipoDocumento = " +
                                (dto.siCveTipoDocumento != null ? dto.siCveTipoDocumento.ToString() : "null");
                bool result = false;
                int count = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDto - INSERT_PERSONAL_DATOS_COMPLEMENTARIOS : " + commandTxt + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes the record matching both key and CURP. It returns true whenever the call
        /// completes, whatever the affected-row count.
        /// </summary>
        public bool DELETE_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string commandTxt = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_PERSONAL_DATOS_COMPLEMENTARIOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveDatoComplementario", SqlDbType.Int, dto.iCveDatoComplementario));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                commandTxt = SP_DELETE_PERSONAL_DATOS_COMPLEMENTARIOS +
                            " @p_iCveDatoComplementario = " +
                            (dto.iCveDatoComplementario != null ? dto.iCveDatoComplementario.ToString() : "null")
                            + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                bool result = false;
                int count = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDto - DELETE_PERSONAL_DATOS_COMPLEMENTARIOS : " + commandTxt + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every row the sync procedure yields as base DTOs, without sPeriodo or the
        /// document description. It takes no filter parameters.
        /// </summary>
        public List<PersonalDatosComplementariosDto> ObtenerPersonalDatosComplementaSync()
        {
            string commandTxt = "";
            // Command creation sits outside the try, so an exception thrown here is neither caught
            // nor logged by this method.
            SqlCommand cmd = GetNewCommand(SP_GET_PERSONAL_DATOS_COMPLEMENTA_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            commandTxt = SP_GET_PERSONAL_DATOS_COMPLEMENTA_SYNC;
            // The reader is declared outside the try so the finally block can close it both after
            // a normal return and after a rethrown exception.
            SqlDataReader reader = null;
            try
            {
                reader = cmd.ExecuteReader();
                List<PersonalDatosComplementariosDto> results = new List<PersonalDatosComplementariosDto>();
                while (reader.Read())
                {
                    PersonalDatosComplementariosDto record;
                    int i = 0;
                    record = new PersonalDatosComplementariosDto();
                    // Same nine-column order as the GET reader; the procedure's columns must keep
                    // this position order.
                    record.iCveDatoComplementario= DBNullToNotNull.GetInt(reader, i++);
                    record.sCurp = DBNullToNotNull.GetString(reader, i++);
                    record.dPeriodoDesde = DBNullToNotNull.GetDateTime(reader, i++);
                    record.dPeriodoHasta = DBNullToNotNull.GetDateTime(reader, i++);
                    record.sCurso = DBNullToNotNull.GetString(reader, i++);
                    record.sLugar = DBNullToNotNull.GetString(reader, i++);
                    record.siHoras = DBNullToNotNull.GetInt16(reader, i++);
                    record.siCveTipoDocumento = DBNullToNotNull.GetInt16(reader, i++);
                    record.siEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    results.Add(record);
                }
                // The results list is returned before the finally block runs, and an empty list is
                // returned when the procedure yields no rows.
                return results;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDao - SP_GET_PERSONAL_DATOS_COMPLEMENTA_SYNC : " + commandTxt + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The null check covers the case where ExecuteReader threw before a reader
                // existed, and the IsClosed check avoids closing twice.
                if (reader != null && !reader.IsClosed) { reader.Close(); }
            }
        }
    }
}
