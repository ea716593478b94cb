/*
 * Reads, lists, inserts, updates and deletes a person's complementary records (course, place,
 * period, hours, document type, status) by calling stored procedures through the connection and
 * transaction handed to the constructor. Each method builds a stored-procedure command with typed
 * input parameters and then either maps result rows onto PersonalDatosComplementariosExtendedDto
 * objects by column position or executes a non-query. Each method also builds a readable text of
 * the call, used only in the log line written when a SqlException is caught, after which the
 * exception is thrown again.
 */
namespace BELDETOR.Dao.Personal
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;
    using BELDETOR.Dto;
    using BELDETOR.Dto.Personal;
    using BELDETOR.Framework.Logger;
    using BELDETOR.Framework.Util;

    /// <summary>
    /// Keeps no state of its own beyond what it passes to AbstractDao, so every call works within
    /// the connection and transaction given at construction.
    /// </summary>
    public class PersonalDatosComplementariosDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names used as command text; the log strings in each method repeat these
        /// names literally, so a rename must change both places.
        /// </summary>
        private const string SP_GET_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeReadPersonalDComplem";
        private const string SP_SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeReadPersonalDComplemAll";
        private const string SP_UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeUpdatePersonalDComplem";
        private const string SP_INSERT_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeCreatePersonalDComplem";
        private const string SP_DELETE_PERSONAL_DATOS_COMPLEMENTARIOS = "usp_IpeDeletePersonalDComplem";

        /// <summary>
        /// The caller owns the connection and transaction and decides when to commit or roll back.
        /// </summary>
        public PersonalDatosComplementariosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Looks up one record by key and CURP; returns a filled DTO only when exactly one row
        /// comes back, and null for zero rows or for more than one.
        /// </summary>
        public PersonalDatosComplementariosExtendedDto GET_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string query = "";
            try
            {
                PersonalDatosComplementariosExtendedDto objDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_PERSONAL_DATOS_COMPLEMENTARIOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveDatoComplementario", SqlDbType.Int, dto.iCveDatoComplementario));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // Built before execution so the catch block can log the attempted call; a null
                // CURP shows as the word null.
                query = "usp_IpeReadPersonalDComplem @p_iCveDatoComplementario = " + dto.iCveDatoComplementario.ToString() + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                int count = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                PersonalDatosComplementariosExtendedDto resultDto = new PersonalDatosComplementariosExtendedDto();
                while (sqlDataReader.Read())
                {
                    // Columns are read by position, so this order must match the procedure's
                    // result set: key, CURP, from-date, to-date, course, place, hours, document
                    // type, status.
                    int f = 0;
                    resultDto.iCveDatoComplementario = DBNullToNotNull.GetInt(sqlDataReader, f++);
                    resultDto.sCurp = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.dPeriodoDesde = DBNullToNotNull.GetDateTime(sqlDataReader, f++);
                    resultDto.dPeriodoHasta = DBNullToNotNull.GetDateTime(sqlDataReader, f++);
                    resultDto.sCurso = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.sLugar = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.siHoras = DBNullToNotNull.GetInt16(sqlDataReader, f++);
                    resultDto.siCveTipoDocumento = DBNullToNotNull.GetInt16(sqlDataReader, f++);
                    resultDto.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, f++);
                    count++;
                }
                sqlDataReader.Close();
                // With two or more rows resultDto holds the last row's values, but null is
                // returned anyway.
                if (count == 1) objDto = resultDto;
                else objDto = null;

                return objDto;

            }
            catch (SqlException sqlException)
            {
                // Only SqlException is logged here; any other exception passes up without a log
                // entry.
                CommonLogger.EscribeLog("PersonalDatosComplementariosDao - GET_PERSONAL_DATOS_COMPLEMENTARIOS : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Returns every record for the given CURP, one new DTO per row, in the order the procedure
        /// returns them; an empty list, not null, when there are no rows.
        /// </summary>
        public List<PersonalDatosComplementariosExtendedDto> SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosDto dto)
        {
            string query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));



                query = "usp_IpeReadPersonalDComplemAll @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<PersonalDatosComplementariosExtendedDto> list = new List<PersonalDatosComplementariosExtendedDto>();
                // Unlike the single lookup, this result set has a document description column
                // between document type and status, eleven positions in all counting from zero to
                // nine plus the computed period.
                while (sqlDataReader.Read())
                {
                    PersonalDatosComplementariosExtendedDto resultDto;
                    int f = 0;

                    resultDto = new PersonalDatosComplementariosExtendedDto();
                    resultDto.iCveDatoComplementario = DBNullToNotNull.GetInt(sqlDataReader, f++);
                    resultDto.sCurp = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.dPeriodoDesde = DBNullToNotNull.GetDateTime(sqlDataReader, f++);
                    resultDto.dPeriodoHasta = DBNullToNotNull.GetDateTime(sqlDataReader, f++);
                    // sPeriodo is computed, not read, so f is not advanced here; it joins both
                    // dates as dd/MM/yyyy, giving text shaped like "dd/MM/yyyy - dd/MM/yyyy".
                    resultDto.sPeriodo = String.Format("{0:dd/MM/yyyy}", resultDto.dPeriodoDesde) + " - " + String.Format("{0:dd/MM/yyyy}", resultDto.dPeriodoHasta);
                    resultDto.sCurso = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.sLugar = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.siHoras = DBNullToNotNull.GetInt16(sqlDataReader, f++);
                    resultDto.siCveTipoDocumento = DBNullToNotNull.GetInt16(sqlDataReader, f++);
                    // Reading this column shifts status to the last position; adding a column to
                    // the procedure means moving every later read.
                    resultDto.sDescDocumento = DBNullToNotNull.GetString(sqlDataReader, f++);
                    resultDto.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, f++);

                    list.Add(resultDto);
                }
                sqlDataReader.Close();
                return list;

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDao - SEARCH_PERSONAL_DATOS_COMPLEMENTARIOS : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Sends all editable fields for the record identified by key and CURP; status is not sent,
        /// so it cannot be changed through this method.
        /// </summary>
        public bool UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveDatoComplementario", SqlDbType.Int, dto.iCveDatoComplementario));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurso", SqlDbType.VarChar, dto.sCurso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cLugar", SqlDbType.VarChar, dto.sLugar));
                // Hours and document type are nullable; when they have no value the log text shows
                // null for them.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iHoras", SqlDbType.TinyInt, dto.siHoras));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));

                // ToShortDateString follows the current culture, so the logged dates may read
                // differently from the dd/MM/yyyy form used for sPeriodo.
                query = "usp_IpeUpdatePersonalDComplem @p_iCveDatoComplementario = " + dto.iCveDatoComplementario.ToString() + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) + ", @p_dPeriodoDesde = " + dto.dPeriodoDesde.ToShortDateString() + ", @p_dPeriodoHasta = " + dto.dPeriodoHasta.ToShortDateString() + ", @p_cCurso = " + (dto.sCurso == null ? "null" : dto.sCurso) + ", @p_cLugar = " + (dto.sLugar == null ? "null" : dto.sLugar) + ", @p_iHoras = " + (!dto.siHoras.HasValue ? "null" : dto.siHoras.ToString()) + ", @p_iCveTipoDocumento = " + (!dto.siCveTipoDocumento.HasValue ? "null" : dto.siCveTipoDocumento.ToString());

                bool result = false;
                // The affected-row count is not inspected; true is returned whenever the call
                // completes without an exception, so true does not mean a row matched.
                int numRes = sqlCommand.ExecuteNonQuery();
                result = true;
                return result;

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDatosComplementariosDto - UPDATE_PERSONAL_DATOS_COMPLEMENTARIOS : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Creates a record from the DTO; no key is sent, so the procedure chooses the new record's
        /// key and this method does not read it back.
        /// </summary>
        public bool INSERT_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_PERSONAL_DATOS_COMPLEMENTARIOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Same parameters as the update minus the key, so the DTO's iCveDatoComplementario
                // is ignored here.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurso", SqlDbType.VarChar, dto.sCurso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cLugar", SqlDbType.VarChar, dto.sLugar));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iHoras", SqlDbType.TinyInt, dto.siHoras));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));

                query = "usp_IpeCreatePersonalDComplem @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) + ", @p_dPeriodoDesde = " + dto.dPeriodoDesde.ToShortDateString() + ", @p_dPeriodoHasta = " + dto.dPeriodoHasta.ToShortDateString() + ", @p_cCurso = " + (dto.sCurso == null ? "null" : dto.sCurso) + ", @p_cLugar = " + (dto.sLugar == null ? "null" : dto.sLugar) + ", @p_iHoras = " + (!dto.siHoras.HasValue ? "null" : dto.siHoras.ToString()) + ", @p_iCveTipoDocumento = " + (!dto.siCveTipoDocumento.HasValue ? "null" : dto.siCveTipoDocumento.ToString());

                bool result = false;
                // As with update, success means only that ExecuteNonQuery returned; the row count
                // is not checked.
                int numRes = sqlCommand.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlException)
            {
                // Logged with the exception message and the text of the attempted call, then
                // thrown again so the caller can roll back the shared transaction.
                CommonLogger.EscribeLog("PersonalDatosComplementariosDto - INSERT_PERSONAL_DATOS_COMPLEMENTARIOS : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Removes the record matching both key and CURP; the other DTO fields are not used.
        /// </summary>
        public bool DELETE_PERSONAL_DATOS_COMPLEMENTARIOS(PersonalDatosComplementariosExtendedDto dto)
        {
            string query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_PERSONAL_DATOS_COMPLEMENTARIOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveDatoComplementario", SqlDbType.Int, dto.iCveDatoComplementario));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                query = "usp_IpeDeletePersonalDComplem @p_iCveDatoComplementario = " + dto.iCveDatoComplementario.ToString() + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                bool result = false;
                // Returns true even when no row matched key and CURP, since the affected-row count
                // is not compared with anything.
                int numRes = sqlCommand.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlException)
            {
                // Same log-and-rethrow handling as the other methods, with the key and CURP
                // included in the logged call text.
                CommonLogger.EscribeLog("PersonalDatosComplementariosDto - DELETE_PERSONAL_DATOS_COMPLEMENTARIOS : " + query + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

    }
}
