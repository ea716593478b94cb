/*
 * Reads and writes a person's academic records through stored procedures, using the connection and
 * transaction that the constructor hands to AbstractDao. Each method gets a command from the base
 * class, marks it as a stored procedure and adds typed input parameters taken from the DTO. It
 * then either reads rows by column position into DTOs or runs a non-query. Each method also builds
 * a readable text of the call. That text is used only in the log line written when a SqlException
 * is caught, just before the exception is rethrown. Because reads go strictly by position, each
 * procedure's column order must match the order of the reads below.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.Personal {
    /// <summary>
    /// Keeps no state of its own. Every command comes from the base class's GetNewCommand, so all
    /// calls share whatever connection and transaction were passed in.
    /// </summary>
    public class PersonalDatosAcademicosDao : AbstractDao {

        #region CONSTS
        /// <summary>
        /// These names decide which procedure each method runs. Changing one here redirects that
        /// method without any other edit.
        /// </summary>
        private const String SP_GET_PERSONAL_DATOS_ACADEMICOS = "usp_IpeReadPersonalDAcadem";
        private const String SP_SEARCH_PERSONAL_DATOS_ACADEMICOS = "usp_IpeReadPersonalDAcademAll";
        private const String SP_UPDATE_PERSONAL_DATOS_ACADEMICOS = "usp_IpeUpdatePersonalDAcadem";
        private const String SP_INSERT_PERSONAL_DATOS_ACADEMICOS = "usp_IpeCreatePersonalDAcadem";
        private const String SP_DELETE_PERSONAL_DATOS_ACADEMICOS = "usp_IpeDeletePersonalDAcadem";
        /// <summary>
        /// Used only by ObtenerPersonalDatosAcadSync, which sends no parameters.
        /// </summary>
        private const string SP_GET_PERSONAL_DATOS_ACADEMICOS_SYNC = "usp_ReadSyncPersonalDatosAcademicos";
        #endregion

        /// <summary>
        /// Nothing in this class opens, commits or disposes the connection or transaction it
        /// receives; that stays with the caller.
        /// </summary>
        public PersonalDatosAcademicosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Looks up one record by key and CURP. It returns a filled DTO only when the procedure
        /// yields exactly one row, and returns null for zero rows or for several rows.
        /// </summary>
        public PersonalDatosAcademicosDto GET_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosDto dto) {
            var queryString = "";
            try {
                PersonalDatosAcademicosDto returnDto = null;
                SqlCommand command = base.GetNewCommand(SP_GET_PERSONAL_DATOS_ACADEMICOS);
                command.CommandType = CommandType.StoredProcedure;

                // The key is sent here as Int, the same as update and delete send it.
                command.Parameters.Add(NewInputParameter("@p_iCveDatoAcademico", SqlDbType.Int, dto.iCveDatoAcademico));
                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // This string is never sent to the server. It is assigned before execution so that
                // a failure in ExecuteReader can be logged with the call that caused it.
                queryString = "usp_IpeReadPersonalDAcadem @p_iCveDatoAcademico = " + dto.iCveDatoAcademico + " @@p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                int records = 0;
                SqlDataReader reader = command.ExecuteReader();
                // A single object is reused for every row. If two rows arrive, the second
                // overwrites the first, but the count check below discards the result anyway.
                PersonalDatosAcademicosDto record = new PersonalDatosAcademicosDto();
                while (reader.Read()) {
                    int i = 0;

                    // Column positions are 0 key, 1 CURP, 2 start date, 3 end date, 4 career, 5
                    // institution, 6 document type and 7 status, read by the running index i.
                    record.iCveDatoAcademico = DBNullToNotNull.GetInt(reader, i++);
                    record.sCurp = DBNullToNotNull.GetString(reader, i++);
                    record.dPeriodoDesde = DBNullToNotNull.GetDateTime(reader, i++);
                    record.dPeriodoHasta = DBNullToNotNull.GetDateTime(reader, i++);
                    record.sCarrera = DBNullToNotNull.GetString(reader, i++);
                    record.sInstitucion = DBNullToNotNull.GetString(reader, i++);
                    record.siCveTipoDocumento = DBNullToNotNull.GetInt16(reader, i++);
                    record.siEstatus = DBNullToNotNull.GetInt16(reader, i++);
                 
                    records++;
                }
                reader.Close();

                // For example, one row gives records = 1 and the filled record is returned, while
                // two rows give records = 2 and the method returns null.
                if (records == 1) returnDto = record;
                else { returnDto = null; }

                return returnDto;
            } catch (SqlException ex) {
                // Only SqlException is caught and logged here; any other exception leaves the
                // method without a log line.
                CommonLogger.EscribeLog("PersonalDatosAcademicosDao - GET_PERSONAL_DATOS_ACADEMICOS : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every record for the given CURP as extended DTOs, or an empty list when the
        /// procedure returns no rows.
        /// </summary>
        public List<PersonalDatosAcademicosExtendedDto> SEARCH_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosDto dto) {
            var queryString = "";
            try {
                SqlCommand command = base.GetNewCommand(SP_SEARCH_PERSONAL_DATOS_ACADEMICOS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                queryString = "usp_IpeReadPersonalDAcademAll @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                 
                SqlDataReader reader = command.ExecuteReader();
                List<PersonalDatosAcademicosExtendedDto> returnListDto = new List<PersonalDatosAcademicosExtendedDto>();
                while (reader.Read()) {
                    var record = new PersonalDatosAcademicosExtendedDto();
                    int i = 0;

                    record.iCveDatoAcademico = DBNullToNotNull.GetInt(reader, i++);
                    record.sCurp = DBNullToNotNull.GetString(reader, i++);
                    record.dPeriodoDesde = DBNullToNotNull.GetDateTime(reader, i++);
                    record.dPeriodoHasta = DBNullToNotNull.GetDateTime(reader, i++);
                    // The display period is built from the two dates as soon as they are read.
                    // When a date is null, ?. yields null and string concatenation treats it as
                    // empty, so a start of 01/02/2020 with no end gives "01/02/2020 - ". The "/"
                    // in the format is replaced by the current culture's date separator.
                    record.sPeriodo = record.dPeriodoDesde?.ToString("dd/MM/yyyy") + " - " + record.dPeriodoHasta?.ToString("dd/MM/yyyy");
                    record.sCarrera = DBNullToNotNull.GetString(reader, i++);
                    record.sInstitucion = DBNullToNotNull.GetString(reader, i++);
                    record.siCveTipoDocumento = DBNullToNotNull.GetInt16(reader, i++);
                    // This procedure returns an extra description column at position 8, which
                    // moves status to position 9. Its layout therefore differs from the
                    // single-record read.
                    record.sDescDocumento = DBNullToNotNull.GetString(reader, i++);
                    record.siEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    
                    returnListDto.Add(record);
                }
                reader.Close();

                return returnListDto;
            } catch (SqlException ex) {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDao - SEARCH_PERSONAL_DATOS_ACADEMICOS : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends every editable field keyed by record key and CURP; status is not sent. The result
        /// is true whenever ExecuteNonQuery returns without throwing, because the affected-row
        /// count is stored but never compared, so a key that matches no row still yields true.
        /// </summary>
        public Boolean UPDATE_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosExtendedDto dto) {
            var queryString = "";
            try {
                SqlCommand command = base.GetNewCommand(SP_UPDATE_PERSONAL_DATOS_ACADEMICOS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_iCveDatoAcademico", SqlDbType.Int, dto.iCveDatoAcademico));
                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                command.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                command.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                command.Parameters.Add(NewInputParameter("@p_cCarrera", SqlDbType.VarChar, dto.sCarrera));
                command.Parameters.Add(NewInputParameter("@p_cInstitucion", SqlDbType.VarChar, dto.sInstitucion));
                // The document type goes out as TinyInt, although reads take the same field
                // through GetInt16.
                command.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));
                queryString = "usp_IpeUpdatePersonalDAcadem @p_iCveDatoAcademico = " + dto.iCveDatoAcademico + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                                " @p_dPeriodoDesde = " + dto.dPeriodoDesde + ", @p_dPeriodoHasta = " + dto.dPeriodoHasta + ", @p_cCarrera = " + (dto.sCarrera == null ? "null" : dto.sCarrera) +
                                ", @p_cInstitucion = " + (dto.sInstitucion == null ? "null" : dto.sInstitucion) + ", @p_iCveTipoDocumento = " + dto.siCveTipoDocumento;
         
                Boolean success = false;
                int registrosAfectados = command.ExecuteNonQuery();
                success = true;
                return success;
            } catch (SqlException ex) {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDto - UPDATE_PERSONAL_DATOS_ACADEMICOS : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the new record's fields without a key or status. The method returns only true on
        /// completion, never the stored row or its key.
        /// </summary>
        public Boolean INSERT_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosExtendedDto dto) {
            var queryString = "";
            try {
                SqlCommand command = base.GetNewCommand(SP_INSERT_PERSONAL_DATOS_ACADEMICOS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                command.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                command.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                command.Parameters.Add(NewInputParameter("@p_cCarrera", SqlDbType.VarChar, dto.sCarrera));
                command.Parameters.Add(NewInputParameter("@p_cInstitucion", SqlDbType.VarChar, dto.sInstitucion));
                command.Parameters.Add(NewInputParameter("@p_iCveTipoDocumento", SqlDbType.TinyInt, dto.siCveTipoDocumento));
                queryString = "usp_IpeCreatePersonalDAcadem @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) + " @p_dPeriodoDesde = " + dto.dPeriodoDesde + ", @p_dPeriodoHasta = " + dto.dPeriodoHasta + ", @p_cCarrera = " + (dto.sCarrera == null ? "null" : dto.sCarrera) +
                                ", @p_cInstitucion = " + (dto.sInstitucion == null ? "null" : dto.sInstitucion) + ", @p_iCveTipoDocumento = " + dto.siCveTipoDocumento;

                Boolean success = false;
                // The row count returned here is ignored, so the result reflects only that no
                // exception was raised.
                command.ExecuteNonQuery();
                success = true;
                return success;
            } catch (SqlException ex) {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDto - INSERT_PERSONAL_DATOS_ACADEMICOS : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Removes the record matching both the key and the CURP. It returns true unless the call
        /// throws, whether or not a row matched.
        /// </summary>
        public Boolean DELETE_PERSONAL_DATOS_ACADEMICOS(PersonalDatosAcademicosExtendedDto dto) {
            var queryString = "";
            try {
                SqlCommand command = base.GetNewCommand(SP_DELETE_PERSONAL_DATOS_ACADEMICOS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_iCveDatoAcademico", SqlDbType.Int, dto.iCveDatoAcademico));
                command.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                queryString = "usp_IpeDeletePersonalDAcadem @p_iCveDatoAcademico = " + dto.iCveDatoAcademico.ToString() + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
         
                Boolean success = false;
                command.ExecuteNonQuery();
                success = true;
                return success;
            } catch (SqlException ex) {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDto - DELETE_PERSONAL_DATOS_ACADEMICOS : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Reads every row the sync procedure returns, with no filter, in the same eight-column
        /// layout as the single-record read.
        /// </summary>
        public List<PersonalDatosAcademicosDto> ObtenerPersonalDatosAcadSync() {
            string queryExcuted = "";
            SqlCommand command = GetNewCommand(SP_GET_PERSONAL_DATOS_ACADEMICOS_SYNC);
            command.CommandType = CommandType.StoredProcedure;
            // With no parameters, the log text is just the procedure name.
            queryExcuted = SP_GET_PERSONAL_DATOS_ACADEMICOS_SYNC;
            SqlDataReader reader = null;
            try
            {
                // Unlike the methods above, this one closes its reader in finally, so the reader
                // is released on both the success path and the SqlException path.
                reader = command.ExecuteReader();
                List<PersonalDatosAcademicosDto> returnListDto = new List<PersonalDatosAcademicosDto>();
                while (reader.Read())
                {
                    PersonalDatosAcademicosDto dto;
                    int i = 0;
                    dto = new PersonalDatosAcademicosDto();

                    dto.iCveDatoAcademico = DBNullToNotNull.GetInt(reader, i++);
                    dto.sCurp = DBNullToNotNull.GetString(reader, i++);
                    dto.dPeriodoDesde = DBNullToNotNull.GetDateTime(reader, i++);
                    dto.dPeriodoHasta = DBNullToNotNull.GetDateTime(reader, i++);
                    dto.sCarrera = DBNullToNotNull.GetString(reader, i++);
                    dto.sInstitucion = DBNullToNotNull.GetString(reader, i++);
                    dto.siCveTipoDocumento = DBNullToNotNull.GetInt16(reader, i++);
                    dto.siEstatus = DBNullToNotNull.GetInt16(reader, i++);

                    returnListDto.Add(dto);
                }


                return returnListDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalDatosAcademicosDa - SP_GET_PERSONAL_DATOS_ACADEMICOS_SYNC : " + queryExcuted + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The reader is still null when ExecuteReader itself threw, which is why it is
                // checked before any close is attempted.
                if (reader != null)
                {
                    if (!reader.IsClosed)
                    {
                        reader.Close();
                    }
                }
            }
        }

    }
}
