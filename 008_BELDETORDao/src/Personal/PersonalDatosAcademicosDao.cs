/*
 * Reads and writes a person's academic records through five stored procedures, one for each
 * operation: fetch one record by key and sCurp, list all records for a sCurp, update, insert and
 * delete. Each method follows the same path: get a command from the base class, mark it as a
 * stored procedure, add typed input parameters from the DTO, build a readable text of the call for
 * the log, then execute. The reader methods map columns by position into DTOs, so the procedures'
 * column order is part of the contract. The write methods return true whenever execution finishes
 * without throwing. A SqlException is logged with the call text and then rethrown.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Holds no fields of its own. Every command comes from GetNewCommand in the base class, which
    /// receives the connection and transaction given to the constructor.
    /// </summary>
    public class PersonalDatosAcademicosDao : AbstractDao
    {
        #region Constantes
        /// <summary>
        /// The GET and SEARCH readers depend on the column order these procedures return. Changing
        /// a procedure's result set means changing the matching j++ sequence below.
        /// </summary>
        private const string SP_GET_PERSONAL_DATOS_ACADEMICOS = "usp_IpeReadPersonalDAcadem";
        private const string SP_SEARCH_PERSONAL_DATOS_ACADEMICOS = "usp_IpeReadPersonalDAcademAll";
        private const string SP_UPDATE_PERSONAL_DATOS_ACADEMICOS = "usp_IpeUpdatePersonalDAcadem";
        private const string SP_INSERT_PERSONAL_DATOS_ACADEMICOS = "usp_IpeCreatePersonalDAcadem";
        private const string SP_DELETE_PERSONAL_DATOS_ACADEMICOS = "usp_IpeDeletePersonalDAcadem";
        #endregion
        #region Constructores
        /// <summary>
        /// Passes the caller's connection and transaction to the base class unchanged.
        /// </summary>
        public PersonalDatosAcademicosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        #region Metodos
        /// <summary>
        /// Obtiene la informacion del Personal Datos Academicos con la clave especificada en el filtro.
        /// </summary>
        /// <param name="dto">DTO de PersonalDatosAcademicosDto</param>
        /// <returns>Retorna un DTO con la información de los datos encontrados.</returns>
        public PersonalDatosAcademicosDto GET_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosDto dto)
        {
            // Declared outside the try so the catch block can log whatever call text was built. It
            // stays empty if the error happens before that point.
            string sSentencia = "";
            try
            {
                PersonalDatosAcademicosDto _dto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_PERSONAL_DATOS_ACADEMICOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveDatoAcademico", SqlDbType.Int, dto.iCveDatoAcademico));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // A readable form of the call, used only in the error log. It has no effect on the
                // command that runs.
                sSentencia = "usp_IpeReadPersonalDAcadem @p_iCveDatoAcademico = " + dto.iCveDatoAcademico.ToString() + " @@p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                int count = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                // A single DTO is reused across rows, so after the loop it holds the values of the
                // last row read.
                PersonalDatosAcademicosDto drDto = new PersonalDatosAcademicosDto();
                while (dr.Read())
                {
                    // Columns are read by ordinal from 0 for each row: key, sCurp, start date, end
                    // date, career, institution, document type, status.
                    int j = 0;
                    drDto.iCveDatoAcademico = DBNullToNotNull.GetInt(dr, j++);
                    drDto.sCurp = DBNullToNotNull.GetString(dr, j++);
                    drDto.dPeriodoDesde = DBNullToNotNull.GetDateTime(dr, j++);
                    drDto.dPeriodoHasta = DBNullToNotNull.GetDateTime(dr, j++);
                    drDto.sCarrera = DBNullToNotNull.GetString(dr, j++);
                    drDto.sInstitucion = DBNullToNotNull.GetString(dr, j++);
                    drDto.siCveTipoDocumento = DBNullToNotNull.GetInt16(dr, j++);
                    drDto.siEstatus = DBNullToNotNull.GetInt16(dr, j++);
                    count++;
                }
                dr.Close();
                // Exactly one row counts as a hit. With zero rows, or with two or more, the method
                // returns null, so a caller cannot tell an empty result from a repeated one.
                if (count == 1)
                    _dto = drDto;
                else
                {
                    _dto = null;
                }
                return _dto;
            }
            catch (SqlException ex)
            {
                // Only SqlException is caught and logged. Any other exception leaves the method
                // with no log entry.
                CommonLogger.EscribeLog("PersonalDatosAcademicosDao - GET_PERSONAL_DATOS_ACADEMICOS : " + sSentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Buscar registros en la tabla de PersonalDatosAcademicos
        /// </summary>
        /// <param name="dto">DTO de PersonalDatosAcademicosDto</param>
        /// <returns>Retorna una lista con la información de los datos encontrados.</returns>
        public List<PersonalDatosAcademicosExtendedDto> SEARCH_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosDto dto)
        {
            string sSentencia = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_DATOS_ACADEMICOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // Null is written as the word null so the logged call stays readable. The
                // parameter itself still carries the DTO's value.
                sSentencia = "usp_IpeReadPersonalDAcademAll @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) ;
                SqlDataReader dr = cmd.ExecuteReader();
                // Starts empty, so a sCurp with no rows gives an empty list and never null.
                List<PersonalDatosAcademicosExtendedDto> _listDto = new List<PersonalDatosAcademicosExtendedDto>();
                while (dr.Read())
                {
                    // A fresh DTO for each row, unlike the single-row reader, so each list entry
                    // keeps its own values.
                    PersonalDatosAcademicosExtendedDto drDto = new PersonalDatosAcademicosExtendedDto();
                    int j = 0;
                    drDto.iCveDatoAcademico = DBNullToNotNull.GetInt(dr, j++);
                    drDto.sCurp = DBNullToNotNull.GetString(dr, j++);
                    drDto.dPeriodoDesde = DBNullToNotNull.GetDateTime(dr, j++);
                    drDto.dPeriodoHasta = DBNullToNotNull.GetDateTime(dr, j++);
                    // Built from the two dates just read, without moving the ordinal. For example,
                    // 3 Feb 2019 and 15 Jul 2022 give "03/02/2019 - 15/07/2022". The "/" is the
                    // current culture's date separator, and a null date formats as an empty
                    // string.
                    drDto.sPeriodo =  String.Format("{0:dd/MM/yyyy}", drDto.dPeriodoDesde) + " - " +  String.Format("{0:dd/MM/yyyy}",drDto.dPeriodoHasta);
                    drDto.sCarrera = DBNullToNotNull.GetString(dr, j++);
                    drDto.sInstitucion = DBNullToNotNull.GetString(dr, j++);
                    drDto.siCveTipoDocumento = DBNullToNotNull.GetInt16(dr, j++);
                    // This result set has one column more than the single-row reader, the document
                    // description, placed between document type and status. As a result, status is
                    // read at ordinal 8 here instead of 7.
                    drDto.sDescDocumento = DBNullToNotNull.GetString(dr, j++);
                    drDto.siEstatus = DBNullToNotNull.GetInt16(dr, j++);
                    _listDto.Add(drDto);
                }
                dr.Close();
                return _listDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDao - SEARCH_PERSONAL_DATOS_ACADEMICOS : " + sSentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Actualiza los datos del Personal Datos Academicos con la clave especificada en el filtro.
        /// </summary>
        /// <param name="dto">DTO de PersonalDatosAcademicosDto</param>
        /// <returns>Retorna true si se realizó la actualización de los datos.</returns>
        public bool UPDATE_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosExtendedDto dto)
        {
            string sSentencia = "";
            try
            {
                // Sends the key, sCurp and every editable field, but not siEstatus, so this method
                // cannot change the status.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONAL_DATOS_ACADEMICOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveDatoAcademico", SqlDbType.Int, dto.iCveDatoAcademico));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                cmd.Parameters.Add(NewInputParameter("@p_cCarrera", SqlDbType.VarChar, dto.sCarrera));
                cmd.Parameters.Add(NewInputParameter("@p_cInstitucion", SqlDbType.VarChar, dto.sInstitucion));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));

                // Logs each nullable value as the word null when it has no value, matching what
                // was handed to the parameters above.
                sSentencia = "usp_IpeUpdatePersonalDAcadem @p_iCveDatoAcademico = " + dto.iCveDatoAcademico.ToString() + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    " @p_dPeriodoDesde = " + (!dto.dPeriodoDesde.HasValue ? "null" : dto.dPeriodoDesde.ToString()) + ", @p_dPeriodoHasta = " + (!dto.dPeriodoHasta.HasValue ? "null" : dto.dPeriodoHasta.ToString()) +
                    ", @p_cCarrera = " + (dto.sCarrera == null ? "null" : dto.sCarrera) + ", @p_cInstitucion = " + (dto.sInstitucion == null ? "null" : dto.sInstitucion) +
                    ", @p_iCveTipoDocumento = " + (!dto.siCveTipoDocumento.HasValue ? "null" : dto.siCveTipoDocumento.ToString());


                bool bActualizo = false;
                // The affected-row count is stored but not checked, so true comes back even when
                // no row matched the key. Only an exception tells the caller that the call failed.
                int iCountUpdate = cmd.ExecuteNonQuery();
                bActualizo = true;
                return bActualizo;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDto - UPDATE_PERSONAL_DATOS_ACADEMICOS : " + sSentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Inserta los datos del Personal Datos Academicos con la clave especificada en el filtro.
        /// </summary>
        /// <param name="dto">DTO de PersonalDatosAcademicosDto</param>
        /// <returns>Retorna true si se realizó la inserción de los datos.</returns>
        public bool INSERT_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosExtendedDto dto)
        {
            string sSentencia = "";
            try
            {
                // No key parameter is sent and nothing is read back, so the caller does not learn
                // the new record's identifier from this method.
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERSONAL_DATOS_ACADEMICOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                cmd.Parameters.Add(NewInputParameter("@p_cCarrera", SqlDbType.VarChar, dto.sCarrera));
                cmd.Parameters.Add(NewInputParameter("@p_cInstitucion", SqlDbType.VarChar, dto.sInstitucion));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));
                sSentencia = "usp_IpeCreatePersonalDAcadem @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    " @p_dPeriodoDesde = " + (!dto.dPeriodoDesde.HasValue ? "null" : dto.dPeriodoDesde.ToString()) + ", @p_dPeriodoHasta = " + (!dto.dPeriodoHasta.HasValue ? "null" : dto.dPeriodoHasta.ToString()) +
                    ", @p_cCarrera = " + (dto.sCarrera == null ? "null" : dto.sCarrera) + ", @p_cInstitucion = " + (dto.sInstitucion == null ? "null" : dto.sInstitucion)  +
                    ", @p_iCveTipoDocumento = " + (!dto.siCveTipoDocumento.HasValue ? "null" : dto.siCveTipoDocumento.ToString());


                // True is returned once ExecuteNonQuery completes. A failure shows up only as the
                // rethrown SqlException, never as false.
                bool bActualizo = false;
                cmd.ExecuteNonQuery();
                bActualizo = true;
                return bActualizo;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDto - INSERT_PERSONAL_DATOS_ACADEMICOS : " + sSentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Elimina los datos del Personal Datos Academicos con la clave especificada en el filtro.
        /// </summary>
        /// <param name="dto">DTO de PersonalDatosAcademicosDto</param>
        /// <returns>Retorna true si se realizó la eliminación de los datos.</returns>
        public bool DELETE_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosExtendedDto dto)
        {
            string sSentencia = "";
            try
            {
                // Takes the extended DTO but uses only the key and sCurp, so the other fields may
                // be left unset.
                SqlCommand cmd = GetNewCommand(SP_DELETE_PERSONAL_DATOS_ACADEMICOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveDatoAcademico", SqlDbType.Int, dto.iCveDatoAcademico));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sSentencia = "usp_IpeDeletePersonalDAcadem @p_iCveDatoAcademico = " + dto.iCveDatoAcademico.ToString() + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                bool bActualizo = false;
                // As with update and insert, the result does not depend on how many rows were
                // removed.
                cmd.ExecuteNonQuery();
                bActualizo = true;
                return bActualizo;
            }
            catch (SqlException ex)
            {
                // Logs the key and sCurp text built above, then passes the same exception on to
                // the caller.
                CommonLogger.EscribeLog("PersonalDatosAcademicosDto - DELETE_PERSONAL_DATOS_ACADEMICOS : " + sSentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
    }
}
