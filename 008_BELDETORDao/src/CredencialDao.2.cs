/*
 * Reads and writes child credential records through stored procedures, using a connection and
 * transaction that the caller supplies. Each public method gets a command for one procedure, binds
 * fields of the DTO it receives as input parameters, runs it, and copies result columns into
 * CredencialDto or CredencialExtendedDto objects, mostly by column position. Most single-record
 * lookups count the rows read and return null unless exactly one row came back. Every method that
 * binds parameters also builds a readable text of the call, and that text is written to the log
 * only when a SqlException is caught, before the exception is rethrown. The class has no fields
 * besides constant procedure names, so its methods need no particular calling order.
 */
#region

using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

#endregion

namespace BELDETOR.Dao
{
    /// <summary>
    /// Data access for credentials. GetNewCommand and NewInputParameter are not defined in this
    /// class, so they come from AbstractDao. Every method lets a caught SqlException reach the
    /// caller after logging it, so rollback or retry stays with whoever owns the transaction.
    /// </summary>
    public class CredencialDao : AbstractDao
    {
        #region Constantes

        /// <summary>
        /// Stored procedure names. Each method passes one of these to GetNewCommand, and most
        /// methods repeat the same name as a literal in their log text.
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
        private const string SP_UPDATE_ESTATUS_CREDENCIAL_ESPECIFICA = "usp_UpdateCredencialEstatusEspecifica";
        private const string SP_GET_FOLIO_CREDENCIAL_HD="usp_ReadCredencialesHuella";
        private const string SP_GET_CREDENCIALES_NINO = "usp_ReadCredencialesNino";
        private const string SP_GET_CREDENCIALES_NINO_SYNC = "usp_ReadSyncCredenciales";
      #endregion
        /// <summary>
        /// Nothing in this class opens, commits or closes the connection or transaction it
        /// receives. They are only handed to the base class, so their lifetime belongs to the
        /// caller.
        /// </summary>
        public CredencialDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
            
        }

       
        /// <summary>
        /// Ejecuta el SP que obtiene el id de la clave de credencial   
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public long CREATE_OIDCLAVE_CREDENCIAL(CredencialDto dto)
        {
            // Holds the call text for the log. It stays empty if the failure happens before the
            // text is built, so that log line would show no parameters.
            string sSQL = "";
            try
            {
                // This procedure is called with only the child's CURP and is expected to return a
                // single value in its first column.
                SqlCommand cmd = GetNewCommand(SP_CREATE_OIDCLAVE_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_ccurpnino", System.Data.SqlDbType.VarChar, dto.sCURPNino));

                // Built before execution so that a SqlException thrown by ExecuteScalar can be
                // logged together with the exact CURP that was sent.
                sSQL = "usp_ReadCredencialId" +
                    " @p_ccurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                long lResult = 0;
                // ExecuteScalar returns the first column of the first row. When there is no row it
                // returns null, and Convert.ToInt64(null) gives 0, so 0 means that nothing was
                // found.
                lResult = Convert.ToInt64(cmd.ExecuteScalar());
                return lResult;

            }
            catch (SqlException ex)
            {
                // Logs the procedure call and the database message, then rethrows the same
                // exception object.
                CommonLogger.EscribeLog("CredencialDao - CREATE_OIDCLAVE_CREDENCIAL : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que inserta la credencial del niño   
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool INSERT_CREDENCIAL(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Inserts one credential row. Seven DTO fields are bound by name, so their order
                // here does not matter to the procedure, but each name must match a procedure
                // parameter.
                SqlCommand cmd = GetNewCommand(SP_INSERT_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cPuedeImprimirse", System.Data.SqlDbType.Bit, dto.bPuedeImprimirse));
                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", System.Data.SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoPersona", System.Data.SqlDbType.Int, dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroCredencial", System.Data.SqlDbType.Int, dto.iNumeroCredencial));
                cmd.Parameters.Add(NewInputParameter("@p_pFoto", System.Data.SqlDbType.Image, dto.btFoto));
                                
                // Nullable fields appear as "null" in the log text. siFolio is written directly,
                // and btFoto.ToString() on a byte array prints the type name, not the image bytes,
                // so the photo content never reaches the log.
                sSQL = "usp_CreateCredencial" +
                    " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_iFolio = " + dto.siFolio.ToString() +
                    ", @p_cPuedeImprimirse = " + (!dto.bPuedeImprimirse.HasValue ? "null" : dto.bPuedeImprimirse.ToString()) +
                    ", @p_cCveEstatus = " + (!dto.iCveEstatus.HasValue ? "null" : dto.iCveEstatus.ToString()) +
                    ", @p_cCveTipoPersona = " + (!dto.iCveTipoPersona.HasValue ? "null" : dto.iCveTipoPersona.ToString()) +
                    ", @p_iNumeroCredencial = " + (!dto.iNumeroCredencial.HasValue ? "null" : dto.iNumeroCredencial.ToString()) +
                    ", @p_pFoto = " + (dto.btFoto==null ? "null" : dto.btFoto.ToString());

                bool bResult = false;
                // The row count returned by ExecuteNonQuery is not examined. The method reports
                // true whenever no exception is thrown, so false can never reach the caller.
                cmd.ExecuteNonQuery();
                bResult = true;
                return bResult;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - INSERT_CREDENCIAL : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }            
        }

        /// <summary>
        /// Ejecuta el SP que busca las personas por CURP 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<CredencialExtendedDto> SEARCH_PERSONAS_BY_CURP(CredencialDto dto)
        {
            // Stays empty until the parameter is bound. If an error happens before that, the log
            // shows no call text.
            string sSQL = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAS_BY_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                sSQL = "usp_ReadCredencialPersona" +
                    " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // One CredencialExtendedDto is created per row, so the list has as many entries as
                // the procedure returns rows. An empty list means no match for the CURP.
                List<CredencialExtendedDto> lstDto = new List<CredencialExtendedDto>();
                SqlDataReader dr = cmd.ExecuteReader();
                while (dr.Read())
                {
                    // Columns are read by position, so the procedure's select list must keep this
                    // order: name, relationship, status description, folio, status key, person
                    // type, then NSS of the authorized person, NSS, authorized person key and
                    // CURP. Adding or moving a column shifts every later field.
                    CredencialExtendedDto c;
                    int i = 0;
                    c = new CredencialExtendedDto();                    
                    c.sNombreAsegurado = DBNullToNotNull.GetString(dr, i++);
                    c.sParentesco = DBNullToNotNull.GetString(dr, i++);
                    c.sDescEstatus = DBNullToNotNull.GetString(dr, i++);
                    // A database NULL converts to an empty string through ToString, so a missing
                    // folio becomes -1 instead of a value. For example, a row whose fourth column
                    // is NULL yields siFolio = -1.
                    if (dr[i].ToString()=="")
                        c.siFolio = -1;
                    else    
                        c.siFolio = DBNullToNotNull.GetSmallInt(dr, i);
                    // The index is advanced outside the if/else because neither branch advances
                    // it. Without this line the status key would be read from the folio column.
                    i++;
                    c.iCveEstatus = DBNullToNotNull.GetInt16(dr, i++);
                    c.iCveTipoPersona = DBNullToNotNull.GetInt16(dr, i++);
                    c.sNSSCvePersonaAutorizada = DBNullToNotNull.GetString(dr, i++);
                    c.sNSS= DBNullToNotNull.GetString(dr, i++);
                    c.sCvePersonaAutorizada = DBNullToNotNull.GetString(dr, i++);
                    c.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    lstDto.Add(c);
                }
                // Closes the reader before returning. Another command on the same connection may
                // need the reader to be closed first.
                dr.Close();                
                return lstDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - SEARCH_PERSONAS_BY_CURP : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que actualiza la credencial del niño 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_CREDENCIAL(CredencialDto dto)
        {
            // Only used in the log when the update fails.
            string sSQL = "";
            try
            {
                // Updates an existing credential. The binding order here, starting with the photo
                // and ending with the CURP, differs from INSERT_CREDENCIAL, but the parameters are
                // matched by name.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_pFoto", System.Data.SqlDbType.Image, dto.btFoto));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", System.Data.SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", System.Data.SqlDbType.Int, dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroCredencial", System.Data.SqlDbType.Int, dto.iNumeroCredencial));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", System.Data.SqlDbType.DateTime, dto.dFechaEmision));
                cmd.Parameters.Add(NewInputParameter("@p_lPuedeImprimirse", System.Data.SqlDbType.Bit, dto.bPuedeImprimirse));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));

                sSQL = "usp_UpdateCredencial" +
                    " @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) +
                    ", @p_iCveEstatus = " + (!dto.iCveEstatus.HasValue ? "null" : dto.iCveEstatus.ToString()) +
                    ", @p_iCveTipoPersona = " + (!dto.iCveTipoPersona.HasValue ? "null" : dto.iCveTipoPersona.ToString()) +
                    ", @p_iFolio = " + dto.siFolio.ToString() +
                    ", @p_iNumeroCredencial = " + (!dto.iNumeroCredencial.HasValue ? "null" : dto.iNumeroCredencial.ToString()) +
                    ", @p_dFechaEmision = " + (!dto.dFechaEmision.HasValue ? "null" : dto.dFechaEmision.Value.ToShortDateString()) +
                    ", @p_lPuedeImprimirse = " + (!dto.bPuedeImprimirse.HasValue ? "null" : dto.bPuedeImprimirse.ToString()) +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool bResult=false;
                // iActualizados receives the number of affected rows, but the result does not
                // depend on it. An update that touches zero rows still returns true.
                int iActualizados = cmd.ExecuteNonQuery();
                bResult = true;
                return bResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - UPDATE_CREDENCIAL : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene la foto y los datos de la credencial del niño 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialExtendedDto GET_FOTO_CREDENCIAL(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Stays null unless exactly one row is read below.
                CredencialExtendedDto cDtoResult=null;
                SqlCommand cmd = GetNewCommand(SP_GET_FOTO_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));
                // Unit and delegation keys come from the shared Constants values, not from the
                // DTO. The row returned therefore depends on which unit and delegation those
                // values name at call time.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", System.Data.SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", System.Data.SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_iCveTipoPersona", System.Data.SqlDbType.Int, dto.iCveTipoPersona));

                sSQL = "usp_ReadCredencialNino" +
                    " @p_cCurpNino = " + (dto.sCURPNino==null ? "null" : dto.sCURPNino) +
                    ", @p_iFolio = " + dto.siFolio.ToString() +
                    ", @p_cCveNumeroUnidad = " + Constants.gsCveNumeroUnidad +
                    ", @p_cCveDelegacion = " + Constants.gsCveDelegacion +
                    ", @p_iCveTipoPersona = " + (!dto.iCveTipoPersona.HasValue ? "null" : dto.iCveTipoPersona.ToString());

                // Registros del reader
                int iRegReader = 0;

                // Columns are read by position: paternal surname, maternal surname and name of the
                // insured person, the insured person's CURP, photo, scheme key, childcare name,
                // director name and child name.
                SqlDataReader dr = cmd.ExecuteReader();
                // A single DTO is reused for every row, so if several rows arrive the later ones
                // overwrite the earlier ones. Only the row count decides whether the DTO is
                // returned.
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sApellidoPaternoAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sApellidoMaternoAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sCURPAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.btFoto = DBNullToNotNull.GetByte(dr, i++);
                    cDto.sCveEsquema = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreGuarderia = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreDirectora = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    iRegReader++;                    
                }
                dr.Close();
                // Exactly one row is required. No rows, or two or more rows (for example, the same
                // CURP and folio under two person types), give null, so callers cannot tell "not
                // found" apart from "ambiguous".
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_FOTO_CREDENCIAL : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene la credencial del niño 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialDto GET_CREDENCIAL(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Null unless the procedure returns exactly one row for this CURP and folio.
                CredencialDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));


                sSQL = "usp_ReadCredencialAll" +
                    " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_iFolio = " + dto.siFolio.ToString();

                //Ejecutando el SP que obtiene las credenciales por la CURP

                // Registros del reader
                int iRegReader = 0;

                // Expected columns in order: CURP, folio, issue date, printable flag, status key,
                // person type, credential number and photo. GET_CREDENCIALES_NINO reads the same
                // layout into a list.
                SqlDataReader dr = cmd.ExecuteReader();
                // Reused across rows, so with several rows only the last one's values survive, and
                // that case is then discarded by the count check.
                CredencialDto cDto = new CredencialDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    cDto.siFolio = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.dFechaEmision = DBNullToNotNull.GetDateTime(dr, i++);
                    cDto.bPuedeImprimirse = DBNullToNotNull.GetBool(dr, i++);
                    cDto.iCveEstatus = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iNumeroCredencial = DBNullToNotNull.GetInt(dr, i++);
                    cDto.btFoto = DBNullToNotNull.GetByte(dr, i++);
                    iRegReader++;
                }
                dr.Close();
                // Returns the DTO only when iRegReader is 1. For example, zero rows or three rows
                // both give null.
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene la clave de la persona autorizada de la credencial 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialExtendedDto GET_CLAVE_PERSONA_AUTORIZADA(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Null unless exactly one row matches the CURP and folio.
                CredencialExtendedDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_CLAVE_PERSONA_AUTORIZADA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));


                sSQL = "usp_ReadCredencialesCvePersona" +
                    " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    ", @p_iFolio = " + dto.siFolio.ToString();

                // Registros del reader
                int iRegReader = 0;

                // Only the first column is read, the authorized person key. The returned object
                // has no other fields filled from the database.
                SqlDataReader dr = cmd.ExecuteReader();
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(dr, i++);
                    iRegReader++;                    
                }
                dr.Close();
                // Two or more keys for the same CURP and folio give null rather than picking one.
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CLAVE_PERSONA_AUTORIZADA : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene los datos de la credencial de acuerdo a la curp y la persona autorizada 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialExtendedDto GET_CREDENCIAL_DATO(CredencialExtendedDto dto)
        {
            string sSQL = "";
            try
            {
                // Null unless exactly one row comes back for this combination of person type,
                // CURP, unit, delegation, NSS and authorized person key.
                CredencialExtendedDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIAL_DATO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // Takes a CredencialExtendedDto because it needs sNSS and sCvePersonaAutorizada,
                // which CredencialDto has no way to supply here.
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoPersona", System.Data.SqlDbType.Int, dto.iCveTipoPersona));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", System.Data.SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", System.Data.SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cNSS", System.Data.SqlDbType.VarChar, dto.sNSS));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                

                // Unlike the other methods, null values are not replaced by "null" in the log
                // text. A null string or an empty nullable prints as nothing, so an empty gap in
                // the log means the value was null or empty.
                sSQL = "usp_ReadCredencialDato" +
                    " @p_cCveTipoPersona = " + dto.iCveTipoPersona.ToString() +
                    ", @p_cCurpNino = " + dto.sCURPNino +
                    ", @p_cCveNumeroUnidad = " + Constants.gsCveNumeroUnidad +
                    ", @p_cCveDelegacion = " + Constants.gsCveDelegacion +
                    ", @p_cNSS = " + dto.sNSS +
                    ", @p_cCvePersonaAutorizada = " + dto.sCvePersonaAutorizada;

                // Registros del reader
                int iRegReader = 0;

                // Same column layout as GET_FOTO_CREDENCIAL except that there is no photo column,
                // so there are eight fields here instead of nine, and the positions after the
                // insured person's CURP shift by one.
                SqlDataReader dr = cmd.ExecuteReader();
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sApellidoPaternoAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sApellidoMaternoAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sCURPAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sCveEsquema = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreGuarderia = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreDirectora = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    iRegReader++;
                }
                dr.Close();
                // The same exactly-one-row rule as the other single lookups. Duplicates give null.
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL_DATO : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
                
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene la credencial por el folio y la curp
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialExtendedDto GET_CREDENCIAL_BY_FOLIO_CURP(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Null unless exactly one row matches the folio and CURP.
                CredencialExtendedDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIAL_BY_FOLIO_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.SmallInt, dto.siFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));


                sSQL = "usp_ReadCredencialFolio" +
                    " @p_iFolio = " + dto.siFolio.ToString() +
                    ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                //Ejecutando el SP que obtiene la credencial dependiendo del folio y la CURP.

                // Registros del reader
                int iRegReader = 0;

                // This procedure returns the folio before the CURP, the reverse of
                // usp_ReadCredencialAll. It also returns the authorized person key where the other
                // procedure has the credential number and photo.
                SqlDataReader dr = cmd.ExecuteReader();
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.siFolio = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    cDto.dFechaEmision = DBNullToNotNull.GetDateTime(dr, i++);
                    cDto.bPuedeImprimirse = DBNullToNotNull.GetBool(dr, i++);
                    cDto.iCveEstatus = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(dr, i++);
                    iRegReader++;
                }
                dr.Close();
                // Returns the filled DTO only for a single match.
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL_BY_FOLIO_CURP : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene el asegurado, el responsable y el parentesco del niño por la curp 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialExtendedDto GET_NINO_ASEGURADO_BY_CURP(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Null unless exactly one row is returned for the CURP.
                CredencialExtendedDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_NINO_ASEGURADO_BY_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                
                sSQL = "usp_ReadNinoAsegurado" +
                    " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // Registros del reader
                int iRegReader = 0;

                SqlDataReader dr = cmd.ExecuteReader();
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                // Reads three columns in order: insured person's name, responsible person's name
                // and relationship. A child with several responsible persons returns several rows
                // and so yields null.
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sNombreAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreResponsable = DBNullToNotNull.GetString(dr, i++);
                    cDto.sParentesco = DBNullToNotNull.GetString(dr, i++);
                    iRegReader++;
                }
                dr.Close();
                // A single row is required for a result.
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_NINO_ASEGURADO_BY_CURP : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que obtiene la información de un niño y la persona que representa al niño por la CvePersonaAutorizada y la CurpNiño.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public CredencialExtendedDto GET_NINO_RESPONSABLE_BY_CVECURP(CredencialExtendedDto dto)
        {
            string sSQL = "";
            try
            {
                // Null unless exactly one row matches both the authorized person key and the CURP.
                CredencialExtendedDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_NINO_RESPONSABLE_BY_CVECURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", System.Data.SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                sSQL = "usp_ReadNinoResponsableByCve" +
                    " @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada) +
                    ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // Registros del reader
                int iRegReader = 0;

                // Adds the authorized person key as a fourth column after the three read by
                // GET_NINO_ASEGURADO_BY_CURP.
                SqlDataReader dr = cmd.ExecuteReader();
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sNombreAsegurado = DBNullToNotNull.GetString(dr, i++);
                    cDto.sNombreResponsable = DBNullToNotNull.GetString(dr, i++);
                    cDto.sParentesco = DBNullToNotNull.GetString(dr, i++);
                    cDto.sCvePersonaAutorizada = DBNullToNotNull.GetString(dr, i++);
                    iRegReader++;
                }
                dr.Close();
                if (iRegReader == 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                // Zero or several rows give null.
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_NINO_RESPONSABLE_BY_CVECURP : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que actualiza el estatus de una credencial autorizada  
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_ESTATUS_CREDENCIAL(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Changes the status of credentials selected only by CURP. How many rows that
                // touches is decided by the procedure.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ESTATUS_CREDENCIAL);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", System.Data.SqlDbType.Int, dto.iCveEstatus));
                // There is no comma between the parameters in this log text. It is read only by
                // people tracing errors and is never executed.
                sSQL = "usp_UpdateCredencialEstatus" +
                    " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    " @p_iCveEstatus = " + (!dto.iCveEstatus.HasValue ? "null" : dto.iCveEstatus.ToString());

                bool bResult = false;
                // The affected row count is not checked. The method returns true whenever no
                // exception occurs.
                int iActualizados = cmd.ExecuteNonQuery();
                bResult = true;
                return bResult;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - UPDATE_ESTATUS_CREDENCIAL : "+sSQL+" | Error: " + ex.Message);
                throw (ex);
            }
        }

        /// <summary>
        /// Ejecuta el SP que actualiza el estatus de una credencial autorizada  
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_ESTATUS_CREDENCIAL_ESPECIFICA(CredencialDto dto)
        {
            // Only written to the log when a SqlException is caught.
            string sSQL = "";
            try
            {
                // Same as UPDATE_ESTATUS_CREDENCIAL but also passes the folio, so the procedure
                // can narrow the change to a single credential of the child.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ESTATUS_CREDENCIAL_ESPECIFICA);

                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", System.Data.SqlDbType.Int, dto.iCveEstatus));
                // The folio is bound as Int here, while the other methods bind it as SmallInt.
                cmd.Parameters.Add(NewInputParameter("@p_iFolio", System.Data.SqlDbType.Int, dto.siFolio));
                sSQL = "usp_UpdateCredencialEstatusEspecifica" +
                    " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                    " @p_iCveEstatus = " + (!dto.iCveEstatus.HasValue ? "null" : dto.iCveEstatus.ToString()) +
                    " @p_iFolio = " + dto.siFolio.ToString();

                bool bResult = false;
                // The result is true on any successful execution, whatever the affected row count
                // is.
                int iActualizados = cmd.ExecuteNonQuery();
                bResult = true;
                return bResult;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - UPDATE_ESTATUS_CREDENCIAL_ESPECIFICA : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }
        
        /// <summary>
        /// Ejecuta el SP que obtiene las credenciales del niño 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<CredencialDto> GET_CREDENCIALES_NINO(CredencialDto dto)
        {
            string sSQL = "";
            try
            {
                // Returns every credential of the child as a list, with no folio filter. The log
                // text and the log label below name usp_ReadCredencialAll and GET_CREDENCIAL, so
                // log entries from this method carry those names.
                SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIALES_NINO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                sSQL = "usp_ReadCredencialAll" +
                    " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // Uses the same positional column layout as GET_CREDENCIAL: CURP, folio, issue
                // date, printable flag, status key, person type, credential number and photo.
                SqlDataReader dr = cmd.ExecuteReader();
                List<CredencialDto> lstResult = new List<CredencialDto>();
                while (dr.Read())
                {
                    // A new DTO for each row, so unlike the single lookups no row overwrites
                    // another. An empty list means the child has no credentials.
                    CredencialDto cDto = new CredencialDto();
                    int i = 0;
                    cDto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    cDto.siFolio = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.dFechaEmision = DBNullToNotNull.GetDateTime(dr, i++);
                    cDto.bPuedeImprimirse = DBNullToNotNull.GetBool(dr, i++);
                    cDto.iCveEstatus = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iNumeroCredencial = DBNullToNotNull.GetInt(dr, i++);
                    cDto.btFoto = DBNullToNotNull.GetByte(dr, i++);
                    lstResult.Add(cDto);
                }
                dr.Close();                
                return lstResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_CREDENCIAL : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }


        /// <summary>
        /// Finds a credential for a CURP and person type. The result is not limited to a single
        /// match: with several rows, it returns the values of the last row read.
        /// </summary>
        public CredencialExtendedDto GET_FOLIO_CREDENCIAL_HD(CredencialExtendedDto dto)
        {
            // Never assigned after this, so a logged error from this method shows an empty call
            // text.
            string sSQL = "";
            try
            {
                CredencialExtendedDto cDtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_FOLIO_CREDENCIAL_HD);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // The parameter names here, @p_cCURP and @p_cTipoPersona, differ from the other
                // procedures, and the person type is bound as SmallInt.
                cmd.Parameters.Add(NewInputParameter("@p_cCURP", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cTipoPersona", System.Data.SqlDbType.SmallInt, dto.iCveTipoPersona));

                //Ejecutando el SP que obtiene las credenciales por la CURP

                // Registros del reader
                int iRegReader = 0;

                // The column order matches usp_ReadCredencialAll. The credential number, however,
                // is read with GetSmallInt instead of GetInt.
                SqlDataReader dr = cmd.ExecuteReader();
                CredencialExtendedDto cDto = new CredencialExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    cDto.sCURPNino = DBNullToNotNull.GetString(dr, i++);
                    cDto.siFolio = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.dFechaEmision = DBNullToNotNull.GetDateTime(dr, i++);
                    cDto.bPuedeImprimirse = DBNullToNotNull.GetBool(dr, i++);
                    cDto.iCveEstatus = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iCveTipoPersona = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.iNumeroCredencial = DBNullToNotNull.GetSmallInt(dr, i++);
                    cDto.btFoto = DBNullToNotNull.GetByte(dr, i++);
                    iRegReader++;
                }
                dr.Close();
                // Accepts one or more rows. For example, if two rows arrive, the DTO holds the
                // second row's folio and photo because each row overwrites the same object.
                if (iRegReader >= 1)
                    cDtoResult = cDto;
                else
                    cDtoResult = null;
                return cDtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - GET_FOLIO_CREDENCIAL_HD : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
        }


        /// <summary>
        /// Ejecuta el SP que obtiene las credenciales a sincronizar   
        /// </summary>
        /// <returns></returns>
        public List<CredencialDto> ObtieneCredencialSync()
        {
            // Returns all credentials that the sync procedure yields, reading columns by name, so
            // the procedure's column order does not matter, but the column names must match.
            string sSQL = "";
            SqlCommand cmd = GetNewCommand(SP_GET_CREDENCIALES_NINO_SYNC);
            cmd.CommandType = System.Data.CommandType.StoredProcedure;

            // The log text is just the procedure name because no parameters are sent.
            sSQL = SP_GET_CREDENCIALES_NINO_SYNC;
            // Declared outside the try block so that the finally block can close it. It stays null
            // if ExecuteReader throws.
            SqlDataReader dr = null;
            try
            {
                // If ExecuteReader throws, dr stays null and the finally block skips the Close
                // call.
                dr = cmd.ExecuteReader();
                List<CredencialDto> lstResult = new List<CredencialDto>();
                while (dr.Read())
                {
                    CredencialDto cDto = new CredencialDto();
                    int i = 0;
                    // ToString turns a NULL CURP into an empty string rather than null.
                    cDto.sCURPNino = dr["CURPNino"].ToString();
                    // Convert.ToInt16 throws InvalidCastException on DBNull, so Folio, CveEstatus
                    // and CveTipoPersona must be non-null. Convert.ToDateTime and
                    // Convert.ToBoolean likewise need FechaEmision and PuedeImprimirse. Such an
                    // exception is not a SqlException, so it is not logged here, but the finally
                    // block still closes the reader.
                    cDto.siFolio = Convert.ToInt16(dr["Folio"]);
                    cDto.dFechaEmision = Convert.ToDateTime(dr["FechaEmision"]);
                    cDto.bPuedeImprimirse = Convert.ToBoolean(dr["PuedeImprimirse"]);
                    cDto.iCveEstatus = Convert.ToInt16(dr["CveEstatus"]);
                    cDto.iCveTipoPersona = Convert.ToInt16(dr["CveTipoPersona"]);
                    // A NULL number reads as an empty string and becomes null. Otherwise the value
                    // is converted to Int16, so values above 32767 make Convert.ToInt16 throw
                    // OverflowException, and a valid value is widened back to int?.
                    cDto.iNumeroCredencial = string.IsNullOrEmpty(dr["NumeroCredencial"].ToString()) ? (int?)null : Convert.ToInt16(dr["NumeroCredencial"]);
                    // A NULL photo becomes null. A non-null value is cast straight to a byte
                    // array, so the column must hold binary data.
                    cDto.btFoto = string.IsNullOrEmpty(dr["Foto"].ToString()) ? null :
                                (Byte[])dr["Foto"];
                    lstResult.Add(cDto);
                }
                return lstResult;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CredencialDao - ObtieneCredencialSync : " + sSQL + " | Error: " + ex.Message);
                throw (ex);
            }
            finally
            {
                // Runs on success and on any exception, so the reader is closed even when a
                // conversion above fails. The IsClosed check avoids a second Close.
                if (dr != null && dr.IsClosed == false)
                {
                    dr.Close();
                }
            }
        }

    }
}
