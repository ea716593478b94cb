/*
 * Reads and writes fingerprint records for staff through stored procedures, keyed by CURP, hand
 * code and finger code. Each method builds a command with the inherited GetNewCommand, which uses
 * the connection and transaction given to the constructor, adds input parameters and runs it. The
 * three read methods map the same eight result columns by position into
 * PersonalHuellaDigitalExtendedDto. Every method catches only SqlException, logs a readable form
 * of the call and rethrows. EXISTE_HUELLA reuses GET_PERSONAL_HUELLA and adds no query of its own.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Clase de acceso a datos para la tabla PERSONAL_HUELLA_DIGITAL
    /// </summary>
    public class PersonalHuellaDigitalDao : AbstractDao
    {
        #region "StoreProcedures"
        /// <summary>
        /// Stored procedure names, one per method below; the read procedures must return their
        /// columns in the order the mapping loops read them.
        /// </summary>
        private const string SP_GET_PERSONAL_HUELLA = "usp_RalvazaReadPersonalHuella";
        private const string SP_SEARCH_PERSONAL_HUELLA = "usp_RalvazaReadPersonalHuellaAll";
        private const string SP_SEARCH_PERSONAL_HUELLA_DB = "usp_RalvazaReadPersonalHuellaAllDB";
        private const string SP_UPDATE_PERSONAL_HUELLA = "usp_RalvazaUpdatePersonalHuella";
        private const string SP_INSERT_PERSONAL_HUELLA = "usp_RalvazaCreatePersonalHuella";
        private const string SP_DELETE_PERSONAL_HUELLA = "usp_RalvazaDeletePersonalHuella";

        #endregion

        #region Constructores

        /// <summary>
        /// Permite inicializar un objeto de tipo PersonalHuellaDigitalDao
        /// </summary>
        /// <param name="sqlConnection">Objeto de la conexión a BD</param>
        /// <param name="sqlTransaction">Objeto de la transaccion de conexion a BD</param>        
        public PersonalHuellaDigitalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        #endregion Constructores


        /// <summary>
        /// Obtiene la huella de un personal
        /// </summary>
        /// <param name="dto">Parámetros requeridos</param>
        /// <returns>PersonalHuellaDigitalExtendedDto</returns>
        public PersonalHuellaDigitalExtendedDto GET_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Declared outside the try so the catch block can write the call text to the log; it
            // is filled in before execution, so a failure in ExecuteReader logs the full parameter
            // list.
            string debugQuery = "";
            try
            {
                PersonalHuellaDigitalExtendedDto respuesta = null;
                SqlCommand query = GetNewCommand(SP_GET_PERSONAL_HUELLA);
                query.CommandType = CommandType.StoredProcedure;
                // The three parameters identify one fingerprint; a null dto throws
                // NullReferenceException here, which the SqlException handler does not catch.
                query.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                query.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                query.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                // This string is only for the log and is never executed; a null CURP is written as
                // the word null.
                debugQuery = "usp_RalvazaReadPersonalHuella @p_cCurp = "
                    + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @p_iMano = "
                    + dto.icveMano.ToString() +
                    ", @p_iDedo = "
                    + dto.icveDedo.ToString();

                // Counts the rows read so the result can be rejected unless exactly one row came
                // back.
                int count = 0;
                SqlDataReader reader = query.ExecuteReader();
                // One object is reused for every row, so with several rows its fields end up
                // holding the last row's values.
                PersonalHuellaDigitalExtendedDto resultado = new PersonalHuellaDigitalExtendedDto();
                while (reader.Read())
                {
                    // Columns are read by index with i++, so the order must be CURP, fingerprint,
                    // registration date, hand, finger, hand description, finger description,
                    // status; reordering the procedure's output shifts every field.
                    int i = 0;
                    resultado.sCurp = DBNullToNotNull.GetString(reader, i++);
                    resultado.bHuella = DBNullToNotNull.GetByte(reader, i++);
                    resultado.dFechaRegistro = DBNullToNotNull.GetDateTime(reader, i++);
                    resultado.icveMano = DBNullToNotNull.GetInt16(reader, i++);
                    resultado.icveDedo = DBNullToNotNull.GetInt16(reader, i++);
                    resultado.sDescMano = DBNullToNotNull.GetString(reader, i++);
                    resultado.sDescDedo = DBNullToNotNull.GetString(reader, i++);
                    resultado.siEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    count++;
                }

                // The reader is closed before returning so the connection can run the next
                // command, such as a call made within the same transaction.
                reader.Close();
                // Zero rows and more than one row are both treated as not found: two rows give
                // count 2 and the method returns null.
                if (count == 1)
                    respuesta = resultado;
                else
                {
                    respuesta = null;
                }

                return respuesta;
            }
            catch (SqlException ex)
            {
                // The log line joins the class name, the method name, the call text and the SQL
                // error message, then the exception is rethrown to the caller.
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - GET_PERSONAL_HUELLA : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene información de huellas de un personal
        /// </summary>
        /// <param name="dto">Parámetros requeridos</param>
        /// <returns>Lista de PersonalHuellaDigitalExtendedDto</returns>
        public List<PersonalHuellaDigitalExtendedDto> SEARCH_PERSONAL_HUELLA(PersonalHuellaDigitalDto dto)
        {
            // Kept outside the try so the catch can log the call text.
            string debugQuery = "";
            try
            {
                SqlCommand query = GetNewCommand(SP_SEARCH_PERSONAL_HUELLA);
                query.CommandType = CommandType.StoredProcedure;
                // Only CURP filters this search, so every fingerprint of that person is returned,
                // whatever the hand or finger.
                query.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                debugQuery = "usp_RalvazaReadPersonalHuellaAll @p_cCurp = "
                    + (dto.sCurp == null ? "null" : dto.sCurp);

                // With no matching rows the loop does not run and an empty list is returned, not
                // null.
                SqlDataReader reader = query.ExecuteReader();
                List<PersonalHuellaDigitalExtendedDto> resultado = new List<PersonalHuellaDigitalExtendedDto>();
                while (reader.Read())
                {
                    // A new object per row keeps each list entry separate, unlike the single
                    // reused object in GET_PERSONAL_HUELLA.
                    PersonalHuellaDigitalExtendedDto temp;
                    // Same positional column order as in GET_PERSONAL_HUELLA; the procedure's
                    // result set must match it.
                    int i = 0;
                    temp = new PersonalHuellaDigitalExtendedDto();
                    temp.sCurp = DBNullToNotNull.GetString(reader, i++);
                    temp.bHuella = DBNullToNotNull.GetByte(reader, i++);
                    temp.dFechaRegistro = DBNullToNotNull.GetDateTime(reader, i++);
                    temp.icveMano = DBNullToNotNull.GetInt16(reader, i++);
                    temp.icveDedo = DBNullToNotNull.GetInt16(reader, i++);
                    temp.sDescMano = DBNullToNotNull.GetString(reader, i++);
                    temp.sDescDedo = DBNullToNotNull.GetString(reader, i++);
                    temp.siEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    resultado.Add(temp);
                }

                // Closed before returning so the shared connection is free for the next command.
                reader.Close();
                return resultado;
            }
            catch (SqlException ex)
            {
                // The logged text holds the CURP used, which helps trace which search failed.
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - SEARCH_PERSONAL_HUELLA : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Obtiene información de las huellas de todo el personal
        /// </summary>        
        /// <returns>Lista de PersonalHuellaDigitalExtendedDto</returns>
        public List<PersonalHuellaDigitalExtendedDto> SEARCH_PERSONAL_HUELLA_ALL_DB()
        {
            // Kept outside the try so the catch can log the procedure name.
            string debugQuery = "";
            try
            {
                // This procedure takes no parameters and returns fingerprints for all staff, so
                // the list size grows with the whole table.
                SqlCommand query = GetNewCommand(SP_SEARCH_PERSONAL_HUELLA_DB);
                query.CommandType = CommandType.StoredProcedure;

                // With no parameters, the procedure name alone is enough for the log.
                debugQuery = SP_SEARCH_PERSONAL_HUELLA_DB;

                SqlDataReader reader = query.ExecuteReader();
                List<PersonalHuellaDigitalExtendedDto> resultado = new List<PersonalHuellaDigitalExtendedDto>();
                while (reader.Read())
                {
                    PersonalHuellaDigitalExtendedDto temp;
                    // Same eight-column positional mapping as the other read methods.
                    int i = 0;
                    temp = new PersonalHuellaDigitalExtendedDto();
                    temp.sCurp = DBNullToNotNull.GetString(reader, i++);
                    temp.bHuella = DBNullToNotNull.GetByte(reader, i++);
                    temp.dFechaRegistro = DBNullToNotNull.GetDateTime(reader, i++);
                    temp.icveMano = DBNullToNotNull.GetInt16(reader, i++);
                    temp.icveDedo = DBNullToNotNull.GetInt16(reader, i++);
                    temp.sDescMano = DBNullToNotNull.GetString(reader, i++);
                    temp.sDescDedo = DBNullToNotNull.GetString(reader, i++);
                    temp.siEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    resultado.Add(temp);
                }

                // An empty table gives an empty list, never null.
                reader.Close();
                return resultado;
            }
            catch (SqlException ex)
            {
                // Logs the failed call, then rethrows so the caller decides how to handle it.
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - SEARCH_PERSONAL_HUELLA_ALL_DB : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Actualiza la huella de un personal
        /// </summary>
        /// <param name="dto">Parámetros requeridos</param>
        /// <returns>Verdadero cuando se ejecutó la actualización</returns>
        public bool UPDATE_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Kept outside the try so the catch can log the full parameter list.
            string debugQuery = "";
            try
            {
                // The row to update is chosen by the procedure from the parameters; this method
                // sends the full record, not only changed fields.
                SqlCommand query = GetNewCommand(SP_UPDATE_PERSONAL_HUELLA);
                query.CommandType = CommandType.StoredProcedure;

                query.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // The fingerprint is sent as an Image parameter, while the status field goes as a
                // Bit parameter.
                query.Parameters.Add(NewInputParameter("@p_iHuella", SqlDbType.Image, dto.bHuella));
                query.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                query.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                query.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                query.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.siEstatus));

                // Built before execution so the logged text shows exactly what was sent when the
                // update fails.
                debugQuery = "usp_RalvazaUpdatePersonalHuella @p_cCurp = "
                    + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @p_iHuella = "
                    + ((dto.bHuella == null ? "null" : dto.bHuella.ToString())) +
                    ", @p_dFechaRegistro = "
                    + dto.dFechaRegistro.ToString() +
                    ", @p_iMano = "
                    + dto.icveMano.ToString() +
                    ", @p_iDedo = "
                    + dto.icveDedo.ToString() +
                    ", @p_bEstatus = "
                    + dto.siEstatus.ToString();

                bool res = false;
                // The affected row count is stored but never checked, so true is returned even
                // when no row matched.
                int n = query.ExecuteNonQuery();
                // Reached only when ExecuteNonQuery did not throw; a SqlException skips this and
                // goes to the catch.
                res = true;
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - UPDATE_PERSONAL_HUELLA : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Registra la huella de un personal
        /// </summary>
        /// <param name="dto">Parámetros requeridos</param>
        /// <returns>Verdadero cuando se ejecutó el registro</returns>
        public bool INSERT_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Kept outside the try so the catch can log the full parameter list.
            string debugQuery = "";
            try
            {
                // Sends the same six parameters as UPDATE_PERSONAL_HUELLA; callers can use
                // EXISTE_HUELLA first to choose between insert and update.
                SqlCommand query = GetNewCommand(SP_INSERT_PERSONAL_HUELLA);
                query.CommandType = CommandType.StoredProcedure;

                query.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                query.Parameters.Add(NewInputParameter("@p_iHuella", SqlDbType.Image, dto.bHuella));
                query.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                query.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                query.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));
                query.Parameters.Add(NewInputParameter("@p_bEstatus", SqlDbType.Bit, dto.siEstatus));

                // Log-only text that mirrors the parameters passed to the procedure.
                debugQuery = "usp_RalvazaCreatePersonalHuella @p_cCurp = "
                    + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @p_iHuella = "
                    + ((dto.bHuella == null ? "null" : dto.bHuella.ToString())) +
                    ", @p_dFechaRegistro = "
                    + dto.dFechaRegistro.ToString() +
                    ", @p_iMano = "
                    + dto.icveMano.ToString() +
                    ", @p_iDedo = "
                    + dto.icveDedo.ToString() +
                    ", @p_bEstatus = "
                    + dto.siEstatus.ToString();

                bool res = false;
                // The row count is discarded; success means only that no SqlException was raised.
                query.ExecuteNonQuery();
                // Reached only when ExecuteNonQuery did not throw.
                res = true;
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - INSERT_PERSONAL_HUELLA : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Elimina la huella de un personal
        /// </summary>
        /// <param name="dto">Parámetros requeridos</param>
        /// <returns>Verdadero cuando se ejecutó la eliminación</returns>
        public bool DELETE_PERSONAL_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Kept outside the try so the catch can log the call text.
            string debugQuery = "";
            try
            {
                // Deletion is keyed only by CURP, hand and finger, the same key
                // GET_PERSONAL_HUELLA uses.
                SqlCommand query = GetNewCommand(SP_DELETE_PERSONAL_HUELLA);
                query.CommandType = CommandType.StoredProcedure;

                query.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                query.Parameters.Add(NewInputParameter("@p_iMano", SqlDbType.Int, dto.icveMano));
                query.Parameters.Add(NewInputParameter("@p_iDedo", SqlDbType.Int, dto.icveDedo));

                // Log-only text of the delete call with its three key values.
                debugQuery = "usp_RalvazaDeletePersonalHuella @p_cCurp = "
                    + (dto.sCurp == null ? "null" : dto.sCurp) +
                    ", @p_iMano = "
                    + dto.icveMano.ToString() +
                    ", @p_iDedo = "
                    + dto.icveDedo.ToString();

                bool res = false;
                // The row count is ignored, so deleting a fingerprint that does not exist still
                // returns true.
                query.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - DELETE_PERSONAL_HUELLA : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Indica si existe la huella de un personal
        /// </summary>
        /// <param name="dto">Parámetros requeridos</param>
        /// <returns>Si existe la huella de un personal</returns>
        public bool EXISTE_HUELLA(PersonalHuellaDigitalExtendedDto dto)
        {
            // Never assigned in this method, so its own log entry carries an empty call text.
            string debugQuery = "";
            try
            {
                // Returns true only when GET_PERSONAL_HUELLA found exactly one row; zero or
                // several matching rows both give false.
                if (GET_PERSONAL_HUELLA(dto) != null)  
                    return true;

                return false;
            }
            catch (SqlException ex)
            {
                // A SqlException from GET_PERSONAL_HUELLA is already logged there with the call
                // text, so a failure produces two log entries, this one without parameters.
                CommonLogger.EscribeLog("PersonalHuellaDigitalDao - EXISTE_HUELLA : " + debugQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
