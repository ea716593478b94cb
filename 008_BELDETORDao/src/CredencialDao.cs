/*
 * Wraps a set of SQL Server stored procedures that create, read and update credential rows, keyed
 * mostly by the child CURP and folio carried in a CredencialDto or CredencialExtendedDto. Every
 * method follows the same path: it asks the AbstractDao base for a command named after one of the
 * procedure constants, binds the DTO fields as typed input parameters, and runs the command as a
 * scalar, a non-query or a reader. Each method also builds a readable text form of the call in a
 * local string. That string is never executed and only appears in the log line written when a
 * SqlException is caught and rethrown. Readers map columns by position, so each mapping depends on
 * the column order the matching procedure returns.
 */
#region

using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

#endregion

namespace BELDETOR.Dao
{
    /// <summary>
    /// Every command comes from the inherited GetNewCommand, so all calls run on the connection and
    /// transaction this instance was built with; the class keeps no state of its own beyond that.
    /// </summary>
    public class CredencialDao : AbstractDao
    {
        #region CONSTRUCTORS

        /// <summary>
        /// Hands the caller's connection and transaction to AbstractDao; the caller owns both and
        /// decides when to commit, roll back or close them.
        /// </summary>
        public CredencialDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { }

        #endregion

        #region PROCEDURE_NAMES

        /// <summary>
        /// Procedure names passed to GetNewCommand; the hand-built log strings repeat these names
        /// as literals, so a rename here needs the matching log text changed too.
        /// </summary>
        private const string SP_CREATE_OIDCLAVE_CREDENCIAL = "usp_ReadCredencialId";
        private const string SP_INSERT_CREDENCIAL = "usp_CreateCredencial";
        private const string SP_SEARCH_PERSONAS_BY_CURP = "usp_ReadCredencialPersona";
        private const string SP_UPDATE_CREDENCIAL = "usp_UpdateCredencial";
        private const string SP_GET_FOTO_CREDENCIAL = "usp_ReadCredencialNino";
        private const string SP_GET_CREDENCIAL = "usp_ReadCredencialAll";
        private const string SP_CLAVE_PERSONA_AUTORIZADA = "usp_ReadCredencialesCvePersona";
        private const string SP_GET_CREDENCIAL_DATO = "usp_ReadCredencialDato";
        private const string SP_GET_CREDENCIAL_BY_FOLIO_CURP = "usp_ReadCredencialFolio";
        private const string SP_GET_NINO_ASEGURADO_BY_CURP = "usp_ReadNinoAsegurado";
        private const string SP_GET_NINO_RESPONSABLE_BY_CVECURP = "usp_ReadNinoResponsableByCve";
        private const string SP_UPDATE_ESTATUS_CREDENCIAL = "usp_UpdateCredencialEstatus";
        private const string SP_GET_FOLIO_CREDENCIAL_HD = "usp_ReadCredencialesHuella";

        #endregion

        #region METHODS

        /// <summary>
        /// Runs the id procedure for one CURP and returns its single scalar value as a long.
        /// </summary>
        public long CREATE_OIDCLAVE_CREDENCIAL(CredencialDto dto)
        {
            string query = "";

            try
            {
                // The command text is the procedure name alone; the next line makes ADO.NET treat
                // it as a procedure call rather than a SQL batch.
                SqlCommand cmd = GetNewCommand(SP_CREATE_OIDCLAVE_CREDENCIAL);

                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_ccurpnino", SqlDbType.VarChar, dto.sCURPNino));
                // Log-only rendering of the call; a null CURP is shown as the word null so the
                // logged call still reads like a complete procedure call.
                query = "usp_ReadCredencialId "
                    + "@p_ccurpnino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                long result = 0;


                // Convert.ToInt64 turns a null scalar (no row returned) into 0, so a caller cannot
                // tell "no row" from a stored value of 0; a DBNull scalar throws
                // InvalidCastException instead, which the SqlException handler below does not
                // catch or log.
                result = Convert.ToInt64(cmd.ExecuteScalar());



                return result;
            }
            catch (SqlException sql)
            {
                // Only SqlException is logged, with the rendered call and the server message,
                // before it is rethrown to the caller.
                CommonLogger.EscribeLog("CredencialDao - CREATE_OIDCLAVE_CREDENCIAL : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }

        /// <summary>
        /// Inserts one credential row from the DTO, passing nullable fields straight through as
        /// parameters.
        /// </summary>
        public bool INSERT_CREDENCIAL(CredencialDto dto)
        {
            string query = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_CREDENCIAL);

                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.SmallInt, dto.siFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cPuedeImprimirse", SqlDbType.Bit, dto.bPuedeImprimirse));
                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroCredencial", SqlDbType.Int, dto.iNumeroCredencial));
                // The photo bytes go in as an Image parameter; a null array is passed on as is.
                cmd.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));

                // In this log text the photo renders as its type name (byte[].ToString gives
                // "System.Byte[]"), so the image contents never reach the log.
                query = "usp_CreateCredencial "
                    + "@p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino)
                    + ", @p_iFolio = " + ((!dto.siFolio.HasValue) ? "null" : dto.siFolio.ToString())
                    + ", @p_cPuedeImprimirse = " + ((!dto.bPuedeImprimirse.HasValue) ? "null" : dto.bPuedeImprimirse.ToString())
                    + ", @p_cCveEstatus = " + ((!dto.iCveEstatus.HasValue) ? "null" : dto.iCveEstatus.ToString())
                    + ", @p_cCveTipoPersona = " + ((!dto.iCveTipoPersona.HasValue) ? "null" : dto.iCveTipoPersona.ToString())
                    + ", @p_iNumeroCredencial = " + ((!dto.iNumeroCredencial.HasValue) ? "null" : dto.iNumeroCredencial.ToString())
                    + ", @p_pFoto = " + ((dto.btFoto == null) ? "null" : dto.btFoto.ToString());

                bool result = false;

                // The affected-row count is ignored; reaching the next line only means the
                // procedure raised no SqlException.
                cmd.ExecuteNonQuery();

                result = true;

                return result;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - INSERT_CREDENCIAL : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }

        /// <summary>
        /// Returns one CredencialExtendedDto per row the search procedure yields for the CURP; an
        /// empty result gives an empty list, not null.
        /// </summary>
        public List<CredencialExtendedDto> SEARCH_PERSONAS_BY_CURP(CredencialDto dto)
        {
            string query = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAS_BY_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                query = "usp_ReadCredencialPersona "
                    + "@p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                List<CredencialExtendedDto> result = new List<CredencialExtendedDto>();
                // The reader must be closed before another command runs on the same connection;
                // the Close below happens only on the normal path.
                SqlDataReader reader = cmd.ExecuteReader();

                while (reader.Read())
                {
                    // A fresh DTO per row, unlike the single-row readers below that reuse one
                    // instance across rows.
                    CredencialExtendedDto dtoTemp;
                    int index = 0;
                    dtoTemp = new CredencialExtendedDto();
                    // index walks the columns left to right, so the ten reads here must stay in
                    // the procedure's column order; for example sNombreAsegurado is column 0 and
                    // sCURPNino is column 9.
                    dtoTemp.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sParentesco = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sDescEstatus = DBNullToNotNull.GetString(reader, index++);
                    // DBNull.ToString() returns an empty string, so a NULL folio in column 3 is
                    // stored as -1 instead of going through GetSmallInt.
                    if (reader[index].ToString() == "")
                        dtoTemp.siFolio = -1;
                    else
                        dtoTemp.siFolio = DBNullToNotNull.GetSmallInt(reader, index);
                    // Advanced outside the if so both branches, which read the same column,
                    // consume exactly one position.
                    index++;
                    dtoTemp.iCveEstatus = DBNullToNotNull.GetInt16(reader, index++);
                    dtoTemp.iCveTipoPersona = DBNullToNotNull.GetInt16(reader, index++);
                    dtoTemp.sNSSCvePersonaAutorizada = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNSS = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    result.Add(dtoTemp);
                }
                reader.Close();

                return result;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - SEARCH_PERSONAS_BY_CURP : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }

        /// <summary>
        /// Updates the credential row named by the CURP with every field in the DTO, nulls
        /// included.
        /// </summary>
        public bool UPDATE_CREDENCIAL(CredencialDto dto)
        {
            string query = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_CREDENCIAL);

                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                // Parameter order here differs from the procedure's log text order only in
                // position, not in names; SqlClient binds stored-procedure parameters by name.
                cmd.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.SmallInt, dto.siFolio));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroCredencial", SqlDbType.Int, dto.iNumeroCredencial));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                cmd.Parameters.Add(NewInputParameter("@p_lPuedeImprimirse", SqlDbType.Bit, dto.bPuedeImprimirse));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // The issue date is logged with ToShortDateString, which follows the current
                // culture and drops the time part, so the log may show less than the DateTime
                // actually sent.
                query = "usp_UpdateCredencial "
                    + "@p_pFoto = " + ((dto.btFoto == null) ? "null" : dto.btFoto.ToString())
                    + ", @p_iCveEstatus = " + ((!dto.iCveEstatus.HasValue) ? "null" : dto.iCveEstatus.ToString())
                    + ", @p_iCveTipoPersona = " + ((!dto.iCveTipoPersona.HasValue) ? "null" : dto.iCveTipoPersona.ToString())
                    + ", @p_iFolio = " + ((!dto.siFolio.HasValue) ? "null" : dto.siFolio.ToString())
                    + ", @p_iNumeroCredencial = " + ((!dto.iNumeroCredencial.HasValue) ? "null" : dto.iNumeroCredencial.ToString())
                    + ", @p_dFechaEmision = " + ((!dto.dFechaEmision.HasValue) ? "null" : dto.dFechaEmision.Value.ToShortDateString())
                    + ", @p_lPuedeImprimirse = " + ((!dto.bPuedeImprimirse.HasValue) ? "null" : dto.bPuedeImprimirse.ToString())
                    + ", @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                bool result = false;

                // filasAfectadas is captured but never read; the method's true result depends only
                // on the call not throwing.
                int filasAfectadas = cmd.ExecuteNonQuery();

                result = true;

                return result;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - UPDATE_CREDENCIAL : " + query + " | Error: " + sql.Message);
                throw sql;
            }

        }


        /// <summary>
        /// Reads the photo and related names for one CURP, folio and person type, scoped by the
        /// unit and delegation values held in Constants.
        /// </summary>
        public CredencialExtendedDto GET_FOTO_CREDENCIAL(CredencialDto dto)
        {
            string query = "";

            try
            {
                // Stays null unless exactly one row comes back; see the count check after the read
                // loop.
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_FOTO_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.SmallInt, dto.siFolio));
                // Unit and delegation come from the shared Constants values, not from the DTO, so
                // callers cannot override them per call.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));

                query = "usp_ReadCredencialNino "
                    + "@p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino)
                    + ", @p_iFolio = " + ((!dto.siFolio.HasValue) ? "null" : dto.siFolio.ToString())
                    + ", @p_cCveNumeroUnidad = " + Constants.gsCveNumeroUnidad
                    + ", @p_cCveDelegacion = " + Constants.gsCveDelegacion
                    + ", @p_iCveTipoPersona = " + ((!dto.iCveTipoPersona.HasValue) ? "null" : dto.iCveTipoPersona.ToString());

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                // One DTO is reused for every row, so after the loop it holds the last row's
                // columns.
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    dtoTemp.sApellidoPaternoAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sApellidoMaternoAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sCURPAsegurado = DBNullToNotNull.GetString(reader, index++);
                    // Column 4 is read into btFoto through DBNullToNotNull.GetByte; the nine reads
                    // here follow the procedure's column order.
                    dtoTemp.btFoto = DBNullToNotNull.GetByte(reader, index++);
                    dtoTemp.sCveEsquema = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreGuarderia = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreDirectora = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Exactly one row is required: zero rows give null and so do two or more, for
                // example two matching rows make numRegistros 2 and the filled DTO is discarded.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_FOTO_CREDENCIAL : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Reads the full credential row for a CURP and folio into a plain CredencialDto.
        /// </summary>
        public CredencialDto GET_CREDENCIAL(CredencialDto dto)
        {
            string query = "";

            try
            {
                CredencialDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.SmallInt, dto.siFolio));

                query = "usp_ReadCredencialAll "
                    + "@p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino)
                    + ", @p_iFolio = " + ((!dto.siFolio.HasValue) ? "null" : dto.siFolio.ToString());

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                // Shared across rows like the other single-row readers; only its state after the
                // last row can be returned.
                CredencialDto dtoTemp = new CredencialDto();
                while (reader.Read())
                {
                    int index = 0;
                    // Eight columns in fixed order: CURP, folio, issue date, print flag, status,
                    // person type, credential number and photo.
                    dtoTemp.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.siFolio = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    dtoTemp.bPuedeImprimirse = DBNullToNotNull.GetBool(reader, index++);
                    dtoTemp.iCveEstatus = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.iCveTipoPersona = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.iNumeroCredencial = DBNullToNotNull.GetInt(reader, index++);
                    dtoTemp.btFoto = DBNullToNotNull.GetByte(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Same exactly-one-row rule: any count other than 1 returns null.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Looks up the authorized-person key for a CURP and folio, returning it in an otherwise
        /// empty extended DTO.
        /// </summary>
        public CredencialExtendedDto GET_CLAVE_PERSONA_AUTORIZADA(CredencialDto dto)
        {
            string query = "";

            try
            {
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_CLAVE_PERSONA_AUTORIZADA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.SmallInt, dto.siFolio));

                query = "usp_ReadCredencialesCvePersona "
                    + "@p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino)
                    + ", @p_iFolio = " + ((!dto.siFolio.HasValue) ? "null" : dto.siFolio.ToString());

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    // Only column 0 is read; any extra columns the procedure returns are ignored.
                    dtoTemp.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Returns null both when no key exists and when the procedure returns several
                // rows.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CLAVE_PERSONA_AUTORIZADA : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Reads holder and nursery names for a person type, CURP, NSS and authorized-person key,
        /// scoped by the shared unit and delegation values.
        /// </summary>
        public CredencialExtendedDto GET_CREDENCIAL_DATO(CredencialExtendedDto dto)
        {
            string query = "";

            try
            {
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIAL_DATO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoPersona", SqlDbType.Int, dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

                // This log text has no null guards: a null string concatenates as empty and a
                // Nullable without a value prints as an empty string, so missing fields show as
                // blanks rather than the word null.
                query = "usp_ReadCredencialDato "
                    + "@p_cCveTipoPersona = " + dto.iCveTipoPersona.ToString()
                    + ", @p_cCurpNino = " + dto.sCURPNino
                    + ", @p_cCveNumeroUnidad = " + Constants.gsCveNumeroUnidad
                    + ", @p_cCveDelegacion = " + Constants.gsCveDelegacion
                    + ", @p_cNSS = " + dto.sNSS
                    + ", @p_cCvePersonaAutorizada = " + dto.sCvePersonaAutorizada;

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    // Same name columns as GET_FOTO_CREDENCIAL but without the photo, so positions
                    // after the CURP shift down by one.
                    dtoTemp.sApellidoPaternoAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sApellidoMaternoAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sCURPAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sCveEsquema = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreGuarderia = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreDirectora = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Any row count other than exactly 1 yields null.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL_DATO : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Reads the credential and its authorized-person key for a given folio and CURP.
        /// </summary>
        public CredencialExtendedDto GET_CREDENCIAL_BY_FOLIO_CURP(CredencialDto dto)
        {
            string query = "";

            try
            {
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIAL_BY_FOLIO_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.SmallInt, dto.siFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                query = "usp_ReadCredencialFolio "
                    + "@p_iFolio = " + ((!dto.siFolio.HasValue) ? "null" : dto.siFolio.ToString())
                    + ", @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    // Column order starts with the folio before the CURP, the reverse of
                    // GET_CREDENCIAL, so the two mappings cannot be shared.
                    dtoTemp.siFolio = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    dtoTemp.bPuedeImprimirse = DBNullToNotNull.GetBool(reader, index++);
                    dtoTemp.iCveEstatus = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.iCveTipoPersona = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Any row count other than exactly 1 yields null.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL_BY_FOLIO_CURP : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Reads the holder name, responsible person and relationship for a CURP.
        /// </summary>
        public CredencialExtendedDto GET_NINO_ASEGURADO_BY_CURP(CredencialDto dto)
        {
            string query = "";

            try
            {
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_NINO_ASEGURADO_BY_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                query = "usp_ReadNinoAsegurado "
                    + "@p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    // Three positional columns; a procedure change that inserts a column before
                    // these would shift every value.
                    dtoTemp.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreResponsable = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sParentesco = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Any row count other than exactly 1 yields null.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_NINO_ASEGURADO_BY_CURP : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Same three name columns as GET_NINO_ASEGURADO_BY_CURP, filtered also by
        /// authorized-person key and returning that key as a fourth column.
        /// </summary>
        public CredencialExtendedDto GET_NINO_RESPONSABLE_BY_CVECURP(CredencialExtendedDto dto)
        {
            string query = "";

            try
            {
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_NINO_RESPONSABLE_BY_CVECURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                query = "usp_ReadNinoResponsableByCve "
                    + "@p_cCvePersonaAutorizada = " + ((dto.sCvePersonaAutorizada == null) ? "null" : dto.sCvePersonaAutorizada)
                    + ", @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    dtoTemp.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sNombreResponsable = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sParentesco = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.sCvePersonaAutorizada = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Any row count other than exactly 1 yields null.
                if (numRegistros == 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_NINO_RESPONSABLE_BY_CVECURP : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }


        /// <summary>
        /// Runs the status-update procedure with only the CURP; which status it sets is decided by
        /// the procedure, not by the DTO.
        /// </summary>
        public bool UPDATE_ESTATUS_CREDENCIAL(CredencialDto dto)
        {
            string query = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ESTATUS_CREDENCIAL);

                cmd.CommandType = System.Data.CommandType.StoredProcedure;


                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                query = "usp_UpdateCredencialEstatus "
                    + "@p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                bool result = false;

                // The row count is not checked, so a CURP matching no rows still returns true.
                int filasAfectadas = cmd.ExecuteNonQuery();

                result = true;

                return result;
            }
            catch (SqlException sql)
            {
                CommonLogger.EscribeLog("CredencialDao - UPDATE_ESTATUS_CREDENCIAL : " + query + " | Error: " + sql.Message);
                throw sql;
            }

        }


        /// <summary>
        /// Reads a credential row for a CURP and person type; unlike the other readers, it accepts
        /// more than one row.
        /// </summary>
        public CredencialExtendedDto GET_FOLIO_CREDENCIAL_HD(CredencialExtendedDto dto)
        {
            string query = "";

            try
            {
                CredencialExtendedDto credencialDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_FOLIO_CREDENCIAL_HD);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // Parameter names here are @p_cCURP and @p_cTipoPersona, not the @p_cCurpNino
                // names used elsewhere, and they must match this procedure's own signature.
                cmd.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cTipoPersona", SqlDbType.SmallInt, dto.iCveTipoPersona));

                // No log text is built in this method, so query stays empty and a logged error
                // shows only the method name and server message.
                int numRegistros = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                CredencialExtendedDto dtoTemp = new CredencialExtendedDto();
                while (reader.Read())
                {
                    int index = 0;
                    dtoTemp.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    dtoTemp.siFolio = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    dtoTemp.bPuedeImprimirse = DBNullToNotNull.GetBool(reader, index++);
                    dtoTemp.iCveEstatus = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.iCveTipoPersona = DBNullToNotNull.GetSmallInt(reader, index++);
                    // iNumeroCredencial is read with GetSmallInt here, while GET_CREDENCIAL reads
                    // the same field with GetInt; the column type this procedure returns must suit
                    // the reader used.
                    dtoTemp.iNumeroCredencial = DBNullToNotNull.GetSmallInt(reader, index++);
                    dtoTemp.btFoto = DBNullToNotNull.GetByte(reader, index++);
                    numRegistros++;
                }
                reader.Close();

                // Any row count of 1 or more returns the DTO, which then holds the last row read;
                // for example with three rows, the values come from the third.
                if (numRegistros >= 1)
                    credencialDto = dtoTemp;
                else
                    credencialDto = null;

                return credencialDto;
            }
            catch (SqlException sql)
            {
                // query is still empty at this point, so the logged line carries no rendered call.
                CommonLogger.EscribeLog("CredencialDao - GET_FOLIO_CREDENCIAL_HD : " + query + " | Error: " + sql.Message);
                throw sql;
            }
        }
        #endregion
    }
}
