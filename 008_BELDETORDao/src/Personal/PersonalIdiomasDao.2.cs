/*
 * Reads and writes a person's language records through stored procedures, one procedure per
 * operation. Each method gets a command from the base class's GetNewCommand, adds input parameters
 * with NewInputParameter, runs it, and maps result columns by position into DTOs through
 * DBNullToNotNull. Alongside the parameters each method builds a readable text of the call in
 * vSql, which is used only in the log line written when a SqlException occurs; the exception is
 * then thrown again. The connection and transaction given to the constructor are handed to
 * AbstractDao.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    public class PersonalIdiomasDao : AbstractDao
    {

        /// <summary>
        /// These procedure names become the command text, and every method sets
        /// CommandType.StoredProcedure. The sync procedure is the only one called with no
        /// parameters.
        /// </summary>
        private const string SP_GET_PERSONAL_IDIOMAS = "usp_IpeReadPersonalIdiomas";
        private const string SP_SEARCH_PERSONAL_IDIOMAS = "usp_IpeReadPersonalIdiomasAll";
        private const string SP_UPDATE_PERSONAL_IDIOMAS = "usp_IpeUpdatePersonalIdiomas";
        private const string SP_INSERT_PERSONAL_IDIOMAS = "usp_IpeCreatePersonalIdiomas";
        private const string SP_DELETE_PERSONAL_IDIOMAS = "usp_IpeDeletePersonalIdiomas";
        private const string SP_GET_PERSONAL_IDIOMAS_SYNC = "usp_ReadSyncPersonalIdiomas";
        public PersonalIdiomasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        //GET PERSONAL IDIOMAS
        public PersonalIdiomasExtendedDto GET_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            // vSql is declared outside the try block so that the catch block can log it. It is
            // filled only after the parameters are added, and it is never sent to the server.
            string vSql = "";
            try
            {
                PersonalIdiomasExtendedDto vDatosEncontrados = null;
                SqlCommand vSqlCommand = GetNewCommand(SP_GET_PERSONAL_IDIOMAS);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                // Both the record key and the curp are sent; how the procedure combines them in
                // its filter is decided by the procedure itself.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iCvePersonalIdiomas", SqlDbType.Int, dto.iCvePersonalIdiomas));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                #endregion
                #region LOG
                vSql = "usp_IpeReadPersonalIdiomas " +
                    "@p_iCvePersonalIdiomas = " + dto.iCvePersonalIdiomas.ToString() +
                    " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                #endregion

                // contRegistros counts the rows read, so the method can tell exactly one match
                // apart from no match or several matches.
                int contRegistros = 0;
                SqlDataReader vReader = vSqlCommand.ExecuteReader();
                // A single DTO is created before the loop and overwritten by each row. After
                // several rows it would hold only the last one, and the count check below throws
                // that case away.
                PersonalIdiomasExtendedDto vPersonalIdiomasDto = new PersonalIdiomasExtendedDto();
                while (vReader.Read())
                {
                    // Columns are read by position, so the procedure's select list must keep this
                    // order of ten columns: key, curp, language key, language description, study
                    // centre, spoken, written, comprehension, reading, status.
                    int i = 0;
                    vPersonalIdiomasDto.iCvePersonalIdiomas = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.sCurp = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.siCveIdioma = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.sDescIdioma = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.sCentroEstudios = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.siHablado = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siEscrito = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siComprension = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siLectura = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siEstatus = DBNullToNotNull.GetInt16(vReader, i++);
                    contRegistros++;
                }
                vReader.Close();

                // A DTO is returned only when exactly one row came back. For example, 0 rows gives
                // null, and 2 rows gives contRegistros = 2, which is also null. Callers must
                // therefore handle null both for no match and for an ambiguous match.
                if (contRegistros == 1)
                    vDatosEncontrados = vPersonalIdiomasDto;
                else { vDatosEncontrados = null; }

                return vDatosEncontrados;
            }
            catch (SqlException ex)
            {
                // Only a SqlException is logged with the call text; exceptions of any other type
                // pass through without a log entry.
                CommonLogger.EscribeLog("PersonalIdiomasDao - GET_PERSONAL_IDIOMAS : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //SEARCH PERSONAL IDIOMAS
        public List<PersonalIdiomasExtendedDto> SEARCH_PERSONAL_IDIOMAS(PersonalIdiomasDto dto)
        {
            string vSql = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_IDIOMAS);
                vSqlCommand.CommandType = CommandType.StoredProcedure;
                #region PARAMETROS
                // The search filters on curp alone; the key fields of dto are not sent.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                #endregion
                #region LOG
                vSql = "usp_IpeReadPersonalIdiomasAll " +
                    "@p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                #endregion

                SqlDataReader vReader = vSqlCommand.ExecuteReader();
                // The list starts empty and is returned even when no row matches, so this method
                // gives an empty list rather than null.
                List<PersonalIdiomasExtendedDto> vListPaginationDto = new List<PersonalIdiomasExtendedDto>();
                while (vReader.Read())
                {
                    // A new DTO for each row keeps the list entries independent. Reusing one
                    // object, as GET_PERSONAL_IDIOMAS does, would make every entry show the last
                    // row.
                    PersonalIdiomasExtendedDto vPersonalIdiomasDto = new PersonalIdiomasExtendedDto();
                    int i = 0;
                    // This uses the same ten-column positional layout as GET_PERSONAL_IDIOMAS, so
                    // a change to either procedure's select list needs the matching change in the
                    // reading code.
                    vPersonalIdiomasDto.iCvePersonalIdiomas = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.sCurp = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.siCveIdioma = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.sDescIdioma = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.sCentroEstudios = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.siHablado = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siEscrito = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siComprension = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siLectura = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siEstatus = DBNullToNotNull.GetInt16(vReader, i++);
                    vListPaginationDto.Add(vPersonalIdiomasDto);
                }
                vReader.Close();

                return vListPaginationDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - SEARCH_PERSONAL_IDIOMAS : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //UPDATE PERSONAL IDIOMAS
        public bool UPDATE_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            string vSql = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_UPDATE_PERSONAL_IDIOMAS);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                // The key, curp, language, study centre and the four skill values are sent.
                // siEstatus and sDescIdioma are not sent, so this update cannot change them.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iCvePersonalIdiomas", SqlDbType.Int, dto.iCvePersonalIdiomas));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iCveIdioma", SqlDbType.SmallInt, dto.siCveIdioma));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCentroEstudios", SqlDbType.VarChar, dto.sCentroEstudios));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcHablado", SqlDbType.SmallInt, dto.siHablado));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcEscrito", SqlDbType.SmallInt, dto.siEscrito));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcComprension", SqlDbType.SmallInt, dto.siComprension));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcLectura", SqlDbType.SmallInt, dto.siLectura));
                #endregion
                #region LOG
                vSql = "usp_IpeUpdatePersonalIdiomas " +
                    "@p_iCvePersonalIdiomas = " + dto.iCvePersonalIdiomas.ToString() +
                    ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    " @p_iCveIdioma = " + dto.siCveIdioma.ToString() +
                    ", @p_cCentroEstudios = " + (dto.sCentroEstudios == null ? "null" : dto.sCentroEstudios) +
                    ", @p_iPorcHablado = " + dto.siHablado.ToString() +
                    ", @p_iPorcEscrito = " + dto.siEscrito.ToString() +
                    ", @p_iPorcComprension = " + dto.siComprension.ToString() +
                    ", @p_iPorcLectura = " + dto.siLectura.ToString();
                #endregion

                bool vResultado = false;
                // vRegAfec is never checked. The method returns true whenever the procedure runs
                // without an exception, including when no row matched.
                int vRegAfec = vSqlCommand.ExecuteNonQuery();
                vResultado = true;

                return vResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - UPDATE_PERSONAL_IDIOMAS : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //INSERT PERSONAL IDIOMAS
        public bool INSERT_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            string vSql = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_INSERT_PERSONAL_IDIOMAS);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                // No record key is sent, so the key of the new row does not come from dto. The
                // other values match the update call.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iCveIdioma", SqlDbType.SmallInt, dto.siCveIdioma));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCentroEstudios", SqlDbType.VarChar, dto.sCentroEstudios));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcHablado", SqlDbType.SmallInt, dto.siHablado));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcEscrito", SqlDbType.SmallInt, dto.siEscrito));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcComprension", SqlDbType.SmallInt, dto.siComprension));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iPorcLectura", SqlDbType.SmallInt, dto.siLectura));
                #endregion
                #region LOG
                vSql = "usp_IpeCreatePersonalIdiomas " +
                    "@p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp) +
                    " @p_iCveIdioma = " + dto.siCveIdioma.ToString() +
                    ", @p_cCentroEstudios = " + (dto.sCentroEstudios == null ? "null" : dto.sCentroEstudios) +
                    ", @p_iPorcHablado = " + dto.siHablado.ToString() +
                    ", @p_iPorcEscrito = " + dto.siEscrito.ToString() +
                    ", @p_iPorcComprension = " + dto.siComprension.ToString() +
                    ", @p_iPorcLectura = " + dto.siLectura.ToString();
                #endregion

                bool vResultado = false;
                // As with the update, true means only that the call did not throw; the number of
                // affected rows is discarded.
                vSqlCommand.ExecuteNonQuery();
                vResultado = true;

                return vResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - INSERT_PERSONAL_IDIOMAS : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //DELETE PERSONAL IDIOMAS
        public bool DELETE_PERSONAL_IDIOMAS(PersonalIdiomasExtendedDto dto)
        {
            string vSql = "";
            try
            {
                SqlCommand vSqlCommand = GetNewCommand(SP_DELETE_PERSONAL_IDIOMAS);
                vSqlCommand.CommandType = CommandType.StoredProcedure;

                #region PARAMETROS
                // The row to delete is identified by the key and the curp together.
                vSqlCommand.Parameters.Add(NewInputParameter("@p_iCvePersonalIdiomas", SqlDbType.Int, dto.iCvePersonalIdiomas));
                vSqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                #endregion
                #region LOG
                vSql = "usp_IpeDeletePersonalIdiomas " +
                    "@p_iCvePersonalIdiomas = " + dto.iCvePersonalIdiomas.ToString() +
                    ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                #endregion

                bool vResultado = false;
                vSqlCommand.ExecuteNonQuery();
                vResultado = true;

                return vResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - DELETE_PERSONAL_IDIOMAS : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        //GET PERSONAL IDIOMAS
        public List<PersonalIdiomasDto> ObtenerPersonalIdiomasSync()
        {
            String vSql = "";
            // The command is built before the try block, so a failure here is not logged by this
            // method's catch block.
            SqlCommand vSqlCommand = GetNewCommand(SP_GET_PERSONAL_IDIOMAS_SYNC);
            vSqlCommand.CommandType = CommandType.StoredProcedure;
            // Because the call has no parameters, the log text is just the procedure name.
            vSql = SP_GET_PERSONAL_IDIOMAS_SYNC;
            SqlDataReader vReader = null;
            try
            {
                vReader = vSqlCommand.ExecuteReader();
                List<PersonalIdiomasDto> listaPersonalIdiomas = new List<PersonalIdiomasDto>();
                while (vReader.Read())
                {
                    // This fills the base PersonalIdiomasDto, not the extended one. The sync
                    // procedure returns eight columns in this order: key, curp, language key,
                    // study centre, written, comprehension, reading, status. This method sets
                    // neither a spoken value nor a language description.
                    PersonalIdiomasDto vPersonalIdiomasDto = new PersonalIdiomasDto();
                    int i = 0;
                    vPersonalIdiomasDto.iCvePersonalIdiomas = DBNullToNotNull.GetInt(vReader, i++);
                    vPersonalIdiomasDto.sCurp = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.siCveIdioma = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.sCentroEstudios = DBNullToNotNull.GetString(vReader, i++);
                    vPersonalIdiomasDto.siEscrito = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siComprension = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siLectura = DBNullToNotNull.GetInt16(vReader, i++);
                    vPersonalIdiomasDto.siEstatus = DBNullToNotNull.GetInt16(vReader, i++);
                    listaPersonalIdiomas.Add(vPersonalIdiomasDto);
                }
                return listaPersonalIdiomas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonalIdiomasDao - SP_GET_PERSONAL_IDIOMAS_SYNC : " + vSql + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The finally block closes the reader both after the normal return and when the
                // exception is thrown again. The null check covers the case where ExecuteReader
                // threw before vReader was assigned.
                if (vReader != null && !vReader.IsClosed)
                {
                    vReader.Close();
                }
            }
        }
    }

}
