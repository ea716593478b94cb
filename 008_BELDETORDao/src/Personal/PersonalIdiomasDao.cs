/*
 * Reads, lists, creates, updates and deletes the language records of a person, keyed by CURP and
 * by a record key, through stored procedures on the connection and transaction the caller
 * provides. Every method follows the same path: obtain a command from the base class, set it to
 * run a stored procedure, add input parameters from the DTO, build a text copy of the call, then
 * execute. The two read methods copy reader columns into PersonalIdiomasExtendedDto by position.
 * When a SqlException is caught, the text copy of the call is written to the log before the
 * exception is rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    public class PersonalIdiomasDao : AbstractDao
    {
        /// <summary>
        /// Names of the stored procedures used for single read, list by CURP, update, insert and
        /// delete.
        /// </summary>
        private const String SP_GET_PERSONAL_IDIOMAS = "usp_IpeReadPersonalIdiomas";
        private const String SP_SEARCH_PERSONAL_IDIOMAS = "usp_IpeReadPersonalIdiomasAll";
        private const String SP_UPDATE_PERSONAL_IDIOMAS = "usp_IpeUpdatePersonalIdiomas";
        private const String SP_INSERT_PERSONAL_IDIOMAS = "usp_IpeCreatePersonalIdiomas";
        private const String SP_DELETE_PERSONAL_IDIOMAS = "usp_IpeDeletePersonalIdiomas";
        /// <summary>
        /// The connection and transaction go to AbstractDao, and GetNewCommand is how each method
        /// here obtains its command.
        /// </summary>
        public PersonalIdiomasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Looks up one language record by record key and CURP and returns it only when the
        /// procedure yields exactly one row; in any other case it returns null.
        /// </summary>
        public PersonalIdiomasExtendedDto GET_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            // The call text starts empty, so a SqlException raised before it is built is logged
            // with no call text.
            String debug = "";
            try
            {
                PersonalIdiomasExtendedDto GET_PERSONAL_IDIOMAS = null;
                SqlCommand mySqlCommand = GetNewCommand(SP_GET_PERSONAL_IDIOMAS);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iCvePersonalIdiomas", System.Data.SqlDbType.Int, dto.iCvePersonalIdiomas));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", System.Data.SqlDbType.Char, dto.sCurp));
                // The call text is built before execution, so a failure in ExecuteReader is logged
                // together with the parameter values that caused it.
                debug = "usp_IpeReadPersonalIdiomas @p_iCvePersonalIdiomas = " + dto.iCvePersonalIdiomas + " @p_cCurp = " + ((dto.sCurp == null) ? "null" : dto.sCurp + "");
                Int32 rowCounter = 0;
                SqlDataReader data = mySqlCommand.ExecuteReader();
                // One DTO is reused for every row, so each row overwrites the values of the
                // previous one.
                PersonalIdiomasExtendedDto iDto = new PersonalIdiomasExtendedDto();
                while (data.Read())
                {
                    // Columns are read strictly by position: key, CURP, language key, language
                    // description, study centre, the four skill levels, then status. The
                    // procedure's result columns must keep this order.
                    int colPos = 0; 
                    iDto.iCvePersonalIdiomas = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.sCurp = DBNullToNotNull.GetString(data, colPos++);
                    iDto.siCveIdioma = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.sDescIdioma = DBNullToNotNull.GetString(data, colPos++);
                    iDto.sCentroEstudios = DBNullToNotNull.GetString(data, colPos++);
                    iDto.siHablado = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siEscrito = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siComprension = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siLectura = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siEstatus = DBNullToNotNull.GetInt16(data, colPos++);
                    rowCounter++;
                }
                // The reader is closed before returning because an open reader keeps the
                // connection busy for later commands.
                data.Close();
                // Example: zero rows leave rowCounter at 0 and return null. Two rows leave the
                // second row's values in iDto, but rowCounter is 2, so null is still returned.
                if (rowCounter == 1)
                    GET_PERSONAL_IDIOMAS = iDto;
                else
                {
                    GET_PERSONAL_IDIOMAS = null;
                }
                return GET_PERSONAL_IDIOMAS;


            }
            catch (SqlException sqlException)
            {
                // The failure is logged with the call text and rethrown as the same SqlException,
                // so callers still see the database error.
                CommonLogger.EscribeLog("PersonalIdiomasDao - GET_PERSONAL_IDIOMAS : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Lists every language record for the CURP in the DTO. The result is a new list that is
        /// empty, not null, when no rows come back.
        /// </summary>
        public List<PersonalIdiomasExtendedDto> SEARCH_PERSONAL_IDIOMAS(PersonalIdiomasDto dto)
        {
            String debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_IDIOMAS);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", System.Data.SqlDbType.Char, dto.sCurp));
                debug = "usp_IpeReadPersonalIdiomasAll @p_cCurp = " + ((dto.sCurp == null) ? "null" : dto.sCurp + "");
                SqlDataReader data = mySqlCommand.ExecuteReader();
                List<PersonalIdiomasExtendedDto> Construccion = new List<PersonalIdiomasExtendedDto>();
                while (data.Read())
                {
                    PersonalIdiomasExtendedDto iDto;
                    int colPos = 0; 
                    // A fresh DTO per row keeps each list entry independent of the others.
                    iDto = new PersonalIdiomasExtendedDto();
                    // The column order matches the one read by GET_PERSONAL_IDIOMAS.
                    iDto.iCvePersonalIdiomas = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.sCurp = DBNullToNotNull.GetString(data, colPos++);
                    iDto.siCveIdioma = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.sDescIdioma = DBNullToNotNull.GetString(data, colPos++);
                    iDto.sCentroEstudios = DBNullToNotNull.GetString(data, colPos++);
                    iDto.siHablado = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siEscrito = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siComprension = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siLectura = DBNullToNotNull.GetInt16(data, colPos++);
                    iDto.siEstatus = DBNullToNotNull.GetInt16(data, colPos++);
                    Construccion.Add(iDto);
                }
                data.Close();
                return Construccion;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - SEARCH_PERSONAL_IDIOMAS : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Rewrites the language, study centre and four skill levels of the record identified by
        /// record key and CURP. Status is not sent.
        /// </summary>
        public bool UPDATE_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            String debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_UPDATE_PERSONAL_IDIOMAS);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iCvePersonalIdiomas", System.Data.SqlDbType.Int, dto.iCvePersonalIdiomas));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", System.Data.SqlDbType.Char, dto.sCurp));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iCveIdioma", System.Data.SqlDbType.SmallInt, dto.siCveIdioma));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCentroEstudios", System.Data.SqlDbType.VarChar, dto.sCentroEstudios));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcHablado", System.Data.SqlDbType.SmallInt, dto.siHablado));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcEscrito", System.Data.SqlDbType.SmallInt, dto.siEscrito));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcComprension", System.Data.SqlDbType.SmallInt, dto.siComprension));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcLectura", System.Data.SqlDbType.SmallInt, dto.siLectura));
                // Each value is written as "null" when absent, so the logged call text stays
                // readable for partially filled DTOs.
                debug = "usp_IpeUpdatePersonalIdiomas @p_iCvePersonalIdiomas = " + dto.iCvePersonalIdiomas + ", @p_cCurp = " + ((dto.sCurp == null) ? "null" : dto.sCurp + "") + " @p_iCveIdioma = " + ((dto.siCveIdioma == null) ? "null" : dto.siCveIdioma + "") + ", @p_cCentroEstudios = " + ((dto.sCentroEstudios == null) ? "null" : dto.sCentroEstudios + "") + ", @p_iPorcHablado = " + ((dto.siHablado == null) ? "null" : dto.siHablado + "") + ", @p_iPorcEscrito = " + ((dto.siEscrito == null) ? "null" : dto.siEscrito + "") + ", @p_iPorcComprension = " + ((dto.siComprension == null) ? "null" : dto.siComprension + "") + ", @p_iPorcLectura = " + ((dto.siLectura == null) ? "null" : dto.siLectura + "");
                Boolean UPDATE_PERSONALCASADocumento = false;
                // The affected row count is stored but not checked: the method returns true
                // whenever ExecuteNonQuery completes without a SqlException, even if no row
                // matched.
                Int32 result = mySqlCommand.ExecuteNonQuery();
                UPDATE_PERSONALCASADocumento = true;
                return UPDATE_PERSONALCASADocumento;

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - UPDATE_PERSONAL_IDIOMAS : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Adds a language record for the CURP. The record key is not sent, only the CURP, language
        /// key, study centre and the four skill levels.
        /// </summary>
        public Boolean INSERT_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            String debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_INSERT_PERSONAL_IDIOMAS);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", System.Data.SqlDbType.Char, dto.sCurp));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iCveIdioma", System.Data.SqlDbType.SmallInt, dto.siCveIdioma));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCentroEstudios", System.Data.SqlDbType.VarChar, dto.sCentroEstudios));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcHablado", System.Data.SqlDbType.SmallInt, dto.siHablado));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcEscrito", System.Data.SqlDbType.SmallInt, dto.siEscrito));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcComprension", System.Data.SqlDbType.SmallInt, dto.siComprension));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iPorcLectura", System.Data.SqlDbType.SmallInt, dto.siLectura));
                debug = "usp_IpeCreatePersonalIdiomas @p_cCurp = " + ((dto.sCurp == null) ? "null" : dto.sCurp + "") + " @p_iCveIdioma = " + ((dto.siCveIdioma == null) ? "null" : dto.siCveIdioma + "") + ", @p_cCentroEstudios = " + ((dto.sCentroEstudios == null) ? "null" : dto.sCentroEstudios + "") + ", @p_iPorcHablado = " + ((dto.siHablado == null) ? "null" : dto.siHablado + "") + ", @p_iPorcEscrito = " + ((dto.siEscrito == null) ? "null" : dto.siEscrito + "") + ", @p_iPorcComprension = " + ((dto.siComprension == null) ? "null" : dto.siComprension + "") + ", @p_iPorcLectura = " + ((dto.siLectura == null) ? "null" : dto.siLectura + "");
                Boolean INSERT_PERSONAL_DIOMAS = false;
                // True means only that the procedure ran without a SqlException; no row count or
                // new key is read back.
                mySqlCommand.ExecuteNonQuery();
                INSERT_PERSONAL_DIOMAS = true;
                return INSERT_PERSONAL_DIOMAS;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - INSERT_PERSONAL_IDIOMAS : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Removes the record matching both the record key and the CURP. It returns true once the
        /// procedure runs without a SqlException, whatever number of rows it affects.
        /// </summary>
        public Boolean DELETE_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            String debug = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_DELETE_PERSONAL_IDIOMAS);
                mySqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_iCvePersonalIdiomas", System.Data.SqlDbType.Int, dto.iCvePersonalIdiomas));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", System.Data.SqlDbType.Char, dto.sCurp));
                debug = "usp_IpeDeletePersonalIdiomas @p_iCvePersonalIdiomas = " + dto.iCvePersonalIdiomas + ", @p_cCurp = " + ((dto.sCurp == null) ? "null" : dto.sCurp);
                Boolean DELETE_PERSONALCASADocumento = false;
                mySqlCommand.ExecuteNonQuery();
                DELETE_PERSONALCASADocumento = true;
                return DELETE_PERSONALCASADocumento;

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - DELETE_PERSONAL_IDIOMAS : " + debug + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
    }
}
