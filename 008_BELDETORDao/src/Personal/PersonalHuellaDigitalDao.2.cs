#region Información General
//Nombre: PersonalHuellaDigitalDao
//
//Descripción: Facilita la manipulación de los datos en la base relacionados con la tabla PersonalHuella.
//
//Parámetros: NA
#endregion
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Every method runs one stored procedure on the connection and transaction passed to the
    /// constructor. When SQL Server raises a SqlException, the method logs it through CommonLogger
    /// and rethrows it. Other exception types pass through without a log entry.
    /// </summary>
    public class PersonalHuellaDigitalDao : AbstractDao
    {
        /// <summary>
        /// The log strings in GET, SEARCH, UPDATE, INSERT and DELETE repeat these procedure names
        /// as literals. Renaming a procedure here also means editing the matching literal in that
        /// method's log text.
        /// </summary>
        private const string SP_GET_PERSONAL_HUELLA = "usp_IpeReadPersonalHuella";
        private const string SP_SEARCH_PERSONAL_HUELLA = "usp_IpeReadPersonalHuellaAll";
        private const string SP_SEARCH_PERSONAL_HUELLA_DB = "usp_IpeReadPersonalHuellaAllDB";

        private const string SP_UPDATE_PERSONAL_HUELLA = "usp_IpeUpdatePersonalHuella";

        private const string SP_INSERT_PERSONAL_HUELLA = "usp_IpeCreatePersonalHuella";
        private const string SP_DELETE_PERSONAL_HUELLA = "usp_IpeDeletePersonalHuella";



        /// <summary>
        /// The connection and transaction belong to the caller. No method in this class opens,
        /// commits, rolls back or disposes them, so several calls can share one transaction and the
        /// caller decides its outcome.
        /// </summary>
        public PersonalHuellaDigitalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Looks up the row for dto.sCurp, dto.icveMano and dto.icveDedo and returns it as a new
        /// DTO. Returns null when the procedure yields no row or more than one.
        /// </summary>
        public PersonalHuellaDigitalExtendedDto GET_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Declared outside the try so the catch block can log whatever call text was built
            // before the failure.
            string strException = "";
            try
            {
                PersonalHuellaDigitalExtendedDto dtoPersonalHuella = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_PERSONAL_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                // Built before the command runs so a failing execution can be logged with its
                // arguments. For a null CURP, hand 1 and finger 2 it reads
                // "usp_IpeReadPersonalHuella @p_cCurp = null, @p_iMano = 1, @p_iDedo = 2".
                strException = string.Concat("usp_IpeReadPersonalHuella @p_cCurp = ", (dto.sCurp) == null ? ("null") : (dto.sCurp), ", @p_iMano = ", dto.icveMano.ToString(), ", @p_iDedo = ", dto.icveDedo.ToString());
                int i = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // One DTO is reused for every row, so after the loop it holds the last row read,
                // while i counts how many rows came back.
                PersonalHuellaDigitalExtendedDto personalHuellaDto = new PersonalHuellaDigitalExtendedDto();

                while (sqlDataReader.Read())
                {
                    // Columns are read by position, not by name, so the procedure must return them
                    // in this order: CURP, huella, registration date, hand, finger, hand
                    // description, finger description, status. A reordered result set would put
                    // values into the wrong fields.
                    int index = 0;
                    personalHuellaDto.sCurp = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.bHuella = DBNullToNotNull.GetByte(sqlDataReader, index++);
                    personalHuellaDto.dFechaRegistro = DBNullToNotNull.GetDateTime(sqlDataReader, index++);
                    personalHuellaDto.icveMano = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    personalHuellaDto.icveDedo = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    personalHuellaDto.sDescMano = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.sDescDedo = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    i++;
                }
                // Closing the reader before returning frees the connection for the next command
                // issued through this DAO or the same transaction.
                sqlDataReader.Close();
                // Exactly one row is the only accepted result. With two rows i is 2, and the
                // filled DTO is dropped in favour of null, the same answer as no row at all.
                if (i == 1)
                {
                    dtoPersonalHuella = personalHuellaDto;
                }
                else
                {
                    dtoPersonalHuella = null;
                }
                return dtoPersonalHuella;
            }
            catch (SqlException sqlException)
            {
                // The call text is prefixed with class and method name before logging. The
                // exception is then rethrown so the caller's transaction handling still sees the
                // failure.
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - GET_PERSONAL_HUELLA : " + strException + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        #region Consultas

        #region SEARCH
        /// <summary>
        /// Returns every row the procedure yields for dto.sCurp, one new DTO per row in the order
        /// read. When nothing matches, the list is empty rather than null.
        /// </summary>
        public List<PersonalHuellaDigitalExtendedDto> SEARCH_PERSONAL_HUELLA(PersonalHuellaDigitalDto dto)
        {
            string exception = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // Only the CURP is sent, so the log text carries just that value, with "null"
                // written when it is missing.
                exception = "usp_IpeReadPersonalHuellaAll @p_cCurp = "
                    + (dto.sCurp == null ? ("null") : (dto.sCurp));
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<PersonalHuellaDigitalExtendedDto> lista = new List<PersonalHuellaDigitalExtendedDto>();
                while (sqlDataReader.Read())
                {
                    PersonalHuellaDigitalExtendedDto personalHuellaDto;
                    int index = 0;
                    // A new instance per row keeps each list entry independent, unlike
                    // GET_PERSONAL_HUELLA, which overwrites a single object.
                    personalHuellaDto = new PersonalHuellaDigitalExtendedDto();
                    // Uses the same positional column order as GET_PERSONAL_HUELLA. All three
                    // readers must be changed together if the procedures' result shape changes.
                    personalHuellaDto.sCurp = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.bHuella = DBNullToNotNull.GetByte(sqlDataReader, index++);
                    personalHuellaDto.dFechaRegistro = DBNullToNotNull.GetDateTime(sqlDataReader, index++);
                    personalHuellaDto.icveMano = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    personalHuellaDto.icveDedo = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    personalHuellaDto.sDescMano = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.sDescDedo = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    lista.Add(personalHuellaDto);
                }
                sqlDataReader.Close();
                return lista;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - SEARCH_PERSONAL_HUELLA : " + exception + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion

        #region SEARCH_PERSONAL_HUELLA_ALL_DB
        /// <summary>
        /// Reads all rows from a procedure that takes no parameters and returns them as a list,
        /// which is empty when the procedure yields none.
        /// </summary>
        public List<PersonalHuellaDigitalExtendedDto> SEARCH_PERSONAL_HUELLA_ALL_DB()
        {
            string exception = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_HUELLA_DB);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // With no parameters to show, the log context is just the procedure name.
                exception = SP_SEARCH_PERSONAL_HUELLA_DB;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<PersonalHuellaDigitalExtendedDto> lista = new List<PersonalHuellaDigitalExtendedDto>();
                while (sqlDataReader.Read())
                {
                    PersonalHuellaDigitalExtendedDto personalHuellaDto;
                    int index = 0;
                    personalHuellaDto = new PersonalHuellaDigitalExtendedDto();
                    personalHuellaDto.sCurp = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.bHuella = DBNullToNotNull.GetByte(sqlDataReader, index++);
                    personalHuellaDto.dFechaRegistro = DBNullToNotNull.GetDateTime(sqlDataReader, index++);
                    personalHuellaDto.icveMano = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    personalHuellaDto.icveDedo = DBNullToNotNull.GetInt16(sqlDataReader, index++);
                    personalHuellaDto.sDescMano = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.sDescDedo = DBNullToNotNull.GetString(sqlDataReader, index++);
                    personalHuellaDto.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, index++);

                    lista.Add(personalHuellaDto);
                }
                sqlDataReader.Close();
                return lista;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - SEARCH_PERSONAL_HUELLA_ALL_DB : " + exception + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion
        #region UPDATE

        /// <summary>
        /// Sends six fields from the DTO to the update procedure and returns true once it runs
        /// without a SqlException. The affected row count is not read, so true says only that the
        /// procedure ran, not how many rows it changed.
        /// </summary>
        public bool UPDATE_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            string exception = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PERSONAL_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iHuella", SqlDbType.Image, dto.bHuella));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.siEstatus));
                // dFechaRegistro.ToString() follows the current culture, so the logged date format
                // depends on the machine running the code.
                exception = string.Concat("usp_IpeUpdatePersonalHuella @p_cCurp = ", (dto.sCurp) == null ? ("null") : (dto.sCurp), ", @p_iHuella = ", dto.bHuella == null ? ("null") : (dto.bHuella.ToString()), ", @p_dFechaRegistro = ", dto.dFechaRegistro.ToString(), ", @p_iMano = ", dto.icveMano.ToString(), ", @p_iDedo = ", dto.icveDedo.ToString(), ", @p_bEstatus = ", dto.siEstatus.ToString());
                bool bReturn = false;
                // Callers never receive false from this method: either ExecuteNonQuery completes
                // and true is returned, or the SqlException goes to the catch and is rethrown.
                sqlCommand.ExecuteNonQuery();
                bReturn = true;
                return bReturn;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - UPDATE_PERSONAL_HUELLA : " + exception + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion
        #region INSERT

        /// <summary>
        /// Sends the same parameter set as UPDATE_PERSONAL_HUELLA to the create procedure. A
        /// duplicate-key or constraint error raised by the database arrives as a SqlException,
        /// which is logged with the arguments and rethrown.
        /// </summary>
        public bool INSERT_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            string exception = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_PERSONAL_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iHuella", SqlDbType.Image, dto.bHuella));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.siEstatus));
                exception = string.Concat("usp_IpeCreatePersonalHuella @p_cCurp = ", (dto.sCurp) == null ? ("null") : (dto.sCurp), ", @p_iHuella = ", dto.bHuella == null ? ("null") : (dto.bHuella.ToString()), ", @p_dFechaRegistro = ", dto.dFechaRegistro.ToString(), ", @p_iMano = ", dto.icveMano.ToString(), ", @p_iDedo = ", dto.icveDedo.ToString(), ", @p_bEstatus = ", dto.siEstatus.ToString());
                bool bReturn = false;
                // As in UPDATE_PERSONAL_HUELLA, the outcome is true on completion or a rethrown
                // SqlException, never false.
                sqlCommand.ExecuteNonQuery();
                bReturn = true;
                return bReturn;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - INSERT_PERSONAL_HUELLA : " + exception + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion
        #region DELETE

        /// <summary>
        /// Identifies the row by CURP, hand and finger only; every other field of the DTO is
        /// ignored. True means the procedure ran, regardless of how many rows it removed.
        /// </summary>
        public bool DELETE_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            string exception = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_PERSONAL_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                exception = string.Concat("usp_IpeDeletePersonalHuella @p_cCurp = ", (dto.sCurp) == null ? ("null") : (dto.sCurp), ", @p_iMano = ", dto.icveMano.ToString(), ", @p_iDedo = ", dto.icveDedo.ToString());
                bool bReturn = false;
                sqlCommand.ExecuteNonQuery();
                bReturn = true;
                return bReturn;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - DELETE_PERSONAL_HUELLA : " + exception + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion
        #region EXISTE_HUELLA

        /// <summary>
        /// True only when GET_PERSONAL_HUELLA finds exactly one row for the CURP, hand and finger.
        /// Zero rows and duplicate rows both give false.
        /// </summary>
        public bool EXISTE_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Never assigned, so this catch logs an empty context. GET_PERSONAL_HUELLA has already
            // logged the detailed call text before rethrowing, so one database failure here
            // produces two log lines.
            string exception = "";
            try
            {
                // Reuses GET_PERSONAL_HUELLA so the lookup and its one-row rule are defined in a
                // single place. Changing that rule changes the answer of this method too.
                PersonalHuellaDigitalExtendedDto dtoPersonalHuella = GET_PERSONAL_HUELLA(dto);
                if (dtoPersonalHuella != null)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - EXISTE_HUELLA : " + exception + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion
        #endregion
    }
}
