/*
 * Reads and writes a person's professional-experience records through five stored procedures, one
 * for each operation: read one, list all, update, insert and delete. Each public method gets a
 * stored-procedure command from the inherited GetNewCommand and binds DTO fields with
 * NewInputParameter. It then either maps result columns by position into extended DTOs or runs a
 * non-query. Alongside the real parameters, each method builds a readable QUERY string that is
 * used only in the error log. On a SqlException the method logs that text with the error message
 * and rethrows. The class keeps no state of its own besides the procedure-name constants and what
 * it passes to AbstractDao.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.Personal
{
    public class PersonalExperienciaProfesionalDao : AbstractDao
    {
        /// <summary>
        /// Procedure names handed to GetNewCommand. The QUERY log strings repeat these names as
        /// literals, so renaming a procedure here does not change what the log shows.
        /// </summary>
        private const String SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeReadPersonalExpProf";
        private const String SP_SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeReadPersonalExpProfAll";
        private const String SP_UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeUpdatePersonalExpProf";
        private const String SP_INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeCreatePersonalExpProf";
        private const String SP_DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeDeletePersonalExpProf";

        /// <summary>
        /// Passes the caller's connection and transaction on to AbstractDao. No method in this
        /// class opens, commits, rolls back or closes either of them.
        /// </summary>
        public PersonalExperienciaProfesionalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) :
            base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Looks up one record by iCveExperienciaProfesional and sCurp, reading both from the dto.
        /// The other DTO fields are ignored as input.
        /// </summary>
        public PersonalExperienciaProfesionalExtendedDto GET_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalExtendedDto dto)
        {
            String QUERY = "";
            try
            {
                PersonalExperienciaProfesionalExtendedDto miembro = null;
                SqlCommand cmd = GetNewCommand(SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveExperienciaProfesional", SqlDbType.Int, dto.iCveExperienciaProfesional));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                // Text for the error log only; it is never executed. Null values appear as the
                // word null rather than an empty string.
                QUERY = "usp_IpeReadPersonalExpProf @p_iCveExperienciaProfesional = "
                    + (dto.iCveExperienciaProfesional == null ? "null" : dto.iCveExperienciaProfesional.ToString())
                    + " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                Int32 i = 0;
                // Each loop pass fills the same resultado object and increments i, so with several
                // rows only the last row's values would remain.
                SqlDataReader reader = cmd.ExecuteReader();
                PersonalExperienciaProfesionalExtendedDto resultado = new PersonalExperienciaProfesionalExtendedDto();
                while (reader.Read())
                {
                    Int32 k = 0;
                    // Columns are read by position through k++. The procedure must return them in
                    // exactly this order: key, sCurp, the two period dates, the five text fields,
                    // then status. Adding a column earlier in the result would shift every later
                    // field.
                    resultado.iCveExperienciaProfesional = DBNullToNotNull.GetInt(reader, k++);
                    resultado.sCurp = DBNullToNotNull.GetString(reader, k++);
                    resultado.dPeriodoDesde = DBNullToNotNull.GetDateTime(reader, k++);
                    resultado.dPeriodoHasta = DBNullToNotNull.GetDateTime(reader, k++);
                    resultado.sCompania = DBNullToNotNull.GetString(reader, k++);
                    resultado.sPuesto = DBNullToNotNull.GetString(reader, k++);
                    resultado.sFunciones = DBNullToNotNull.GetString(reader, k++);
                    resultado.sReferencia = DBNullToNotNull.GetString(reader, k++);
                    resultado.sTelefono = DBNullToNotNull.GetString(reader, k++);
                    resultado.siEstatus = DBNullToNotNull.GetInt16(reader, k++);
                    i++;
                }
                reader.Close();
                // Only exactly one row counts as a hit. With zero rows (i == 0) or, say, two
                // matching rows (i == 2) the method returns null, so callers must check for null.
                if (i == 1)
                    miembro = resultado;
                else
                {
                    miembro = null;
                }
                return miembro;
            }
            catch (SqlException e)
            {
                // Only SqlException is logged here; other exceptions pass up without this entry.
                // If the error arises before QUERY is assigned, the logged text is empty.
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDao - GET_PERSONAL_EXPERIENCIA_PROFESIONAL : "
                                        + QUERY + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Lists every record the search procedure returns for sCurp. Each row gets a new DTO, and
        /// no rows gives an empty list, not null.
        /// </summary>
        public List<PersonalExperienciaProfesionalExtendedDto> SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalDto dto)
        {
            String QUERY = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                QUERY = "usp_IpeReadPersonalExpProfAll @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                SqlDataReader reader = cmd.ExecuteReader();
                List<PersonalExperienciaProfesionalExtendedDto> items = new List<PersonalExperienciaProfesionalExtendedDto>();
                while (reader.Read())
                {
                    PersonalExperienciaProfesionalExtendedDto resultado = new PersonalExperienciaProfesionalExtendedDto();
                    Int32 k = 0;
                    // Same positional column order as the single-record read, so both procedures
                    // must keep identical result layouts.
                    resultado.iCveExperienciaProfesional = DBNullToNotNull.GetInt(reader, k++);
                    resultado.sCurp = DBNullToNotNull.GetString(reader, k++);
                    resultado.dPeriodoDesde = DBNullToNotNull.GetDateTime(reader, k++);
                    resultado.dPeriodoHasta = DBNullToNotNull.GetDateTime(reader, k++);
                    // sPeriodo is derived here and not read from the reader, so k does not
                    // advance. For example, dates of 1 March 2015 and 31 December 2018 give
                    // "01/03/2015 - 31/12/2018", with the slashes following the current culture's
                    // date separator.
                    resultado.sPeriodo = String.Format("{0:dd/MM/yyyy}", resultado.dPeriodoDesde) + " - " + String.Format("{0:dd/MM/yyyy}", resultado.dPeriodoHasta);
                    resultado.sCompania = DBNullToNotNull.GetString(reader, k++);
                    resultado.sPuesto = DBNullToNotNull.GetString(reader, k++);
                    resultado.sFunciones = DBNullToNotNull.GetString(reader, k++);
                    resultado.sReferencia = DBNullToNotNull.GetString(reader, k++);
                    resultado.sTelefono = DBNullToNotNull.GetString(reader, k++);
                    resultado.siEstatus = DBNullToNotNull.GetInt16(reader, k++);
                    items.Add(resultado);
                }
                reader.Close();
                return items;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDao - SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL : "
                                        + QUERY + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Sends every field, the key and status included, so the dto must carry the full record
        /// and not just the changed values.
        /// </summary>
        public Boolean UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalDto dto)
        {
            String QUERY = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveExperienciaProfesional", SqlDbType.Int, dto.iCveExperienciaProfesional));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                cmd.Parameters.Add(NewInputParameter("@p_cCompania", SqlDbType.VarChar, dto.sCompania));
                cmd.Parameters.Add(NewInputParameter("@p_cPuesto", SqlDbType.VarChar, dto.sPuesto));
                cmd.Parameters.Add(NewInputParameter("@p_cFunciones", SqlDbType.VarChar, dto.sFunciones));
                cmd.Parameters.Add(NewInputParameter("@p_cReferencia", SqlDbType.VarChar, dto.sReferencia));
                cmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                // siEstatus is bound as SqlDbType.TinyInt, whose range is 0 to 255. The read
                // methods fill this field with GetInt16.
                cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.TinyInt, dto.siEstatus));

                // Log-only text holding each value as it was bound, with dates in the current
                // culture's ToString format.
                QUERY = "usp_IpeUpdatePersonalExpProf"
                    + " @p_iCveExperienciaProfesional = " + (dto.iCveExperienciaProfesional == null ? "null" : dto.iCveExperienciaProfesional.ToString()) + ""
                    + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) + ""
                    + " @p_dPeriodoDesde = " + (dto.dPeriodoDesde == null ? "null" : dto.dPeriodoDesde.ToString()) + ""
                    + ", @p_dPeriodoHasta = " + (dto.dPeriodoHasta == null ? "null" : dto.dPeriodoHasta.ToString()) + ""
                    + ", @p_cCompania = " + (dto.sCompania == null ? "null" : dto.sCompania) + ""
                    + ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto) + ""
                    + ", @p_cFunciones = " + (dto.sFunciones == null ? "null" : dto.sFunciones) + ""
                    + ", @p_cReferencia = " + (dto.sReferencia == null ? "null" : dto.sReferencia) + ""
                    + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ""
                    + ", @p_iEstatus = " + (dto.siEstatus == null ? "null" : dto.siEstatus.ToString());

                Boolean retorna = false;
                // The affected-row count is stored in i but does not change the result. retorna
                // becomes true whenever ExecuteNonQuery returns without throwing, even if no row
                // matched the key.
                Int32 i = cmd.ExecuteNonQuery();
                retorna = true;

                return retorna;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDto - UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL : "
                                        + QUERY + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Sends neither iCveExperienciaProfesional nor siEstatus, and reads nothing back. This
        /// call leaves the dto's key unset, so finding the new record means reading it again, for
        /// example through the search method.
        /// </summary>
        public Boolean INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalExtendedDto dto)
        {
            String QUERY = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                cmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                cmd.Parameters.Add(NewInputParameter("@p_cCompania", SqlDbType.VarChar, dto.sCompania));
                cmd.Parameters.Add(NewInputParameter("@p_cPuesto", SqlDbType.VarChar, dto.sPuesto));
                cmd.Parameters.Add(NewInputParameter("@p_cFunciones", SqlDbType.VarChar, dto.sFunciones));
                cmd.Parameters.Add(NewInputParameter("@p_cReferencia", SqlDbType.VarChar, dto.sReferencia));
                cmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));

                QUERY = "usp_IpeCreatePersonalExpProf"
                    + " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) + ""
                    + " @p_dPeriodoDesde = " + (dto.dPeriodoDesde == null ? "null" : dto.dPeriodoDesde.ToString()) + ""
                    + ", @p_dPeriodoHasta = " + (dto.dPeriodoHasta == null ? "null" : dto.dPeriodoHasta.ToString()) + ""
                    + ", @p_cCompania = " + (dto.sCompania == null ? "null" : dto.sCompania) + ""
                    + ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto) + ""
                    + ", @p_cFunciones = " + (dto.sFunciones == null ? "null" : dto.sFunciones) + ""
                    + ", @p_cReferencia = " + (dto.sReferencia == null ? "null" : dto.sReferencia) + ""
                    + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + "";

                Boolean retorna = false;
                // As with update, true only means the procedure raised no SqlException.
                cmd.ExecuteNonQuery();
                retorna = true;

                return retorna;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDto - INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL : "
                                        + QUERY + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Deletes by iCveExperienciaProfesional together with sCurp. Whether both must match is up
        /// to the procedure.
        /// </summary>
        public Boolean DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalExtendedDto dto)
        {
            String QUERY = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveExperienciaProfesional", SqlDbType.Int, dto.iCveExperienciaProfesional));
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                QUERY = "usp_IpeDeletePersonalExpProf @p_iCveExperienciaProfesional = "
                    + (dto.iCveExperienciaProfesional == null ? "null" : dto.iCveExperienciaProfesional.ToString())
                    + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                Boolean retorna = false;
                // Returns true once the call completes, whether or not any row was removed.
                cmd.ExecuteNonQuery();
                retorna = true;
                return retorna;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDto - DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL : "
                                        + QUERY + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
