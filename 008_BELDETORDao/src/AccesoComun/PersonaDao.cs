/*
 * Runs the persona stored procedures, one method each: insert, update, delete, a count by
 * identifier and three reads. Every method follows one pattern: it gets a command for the
 * procedure from the base class, binds DTO fields as input parameters and builds a readable call
 * text used only for logging. It then executes the command and, for reads, maps each row to a
 * PersonaDto by column position. The connection and transaction given to the constructor go to the
 * base class, and nothing here commits or rolls back. A SqlException is logged with the call text
 * and thrown again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.AccesoComun
{
    public class PersonaDao : AbstractDao
    {
        #region Propiedades

        #region Stores Procedures

        /// <summary>
        /// Procedure names used by the methods below; the read procedures must return their columns
        /// in the order the mapping loops read them.
        /// </summary>
        private const string SP_INSERT_PERSONA = "usp_CreatePersonas";
        private const string SP_SEARCH_PERSONA_BY_DATOS_PERSONA = "usp_ReadPersonasAll";
        private const string SP_SEARCH_PERSONA_BY_OID = "usp_ReadPersonasGetByOID";
        private const string SP_SAERCH_PERSONA = "usp_ReadPersonasDV";
        private const string SP_DELETE_PERSONA = "usp_DeletePersonas";
        private const string SP_COUNT_OID_PERSONA = "usp_ReadPersonasCountOID";
        private const string SP_UPDATE_PERSONA = "usp_UpdatePersonas";        
        
        #endregion

        #endregion
        
        #region Constructors

        /// <summary>
        /// Keeps no state of its own; both arguments pass unchanged to the base constructor, which
        /// GetNewCommand belongs to.
        /// </summary>
        public PersonaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        #endregion

        #region Metodos

        /// <summary>
        /// Inserts one persona from all six DTO fields and returns true once the procedure has run;
        /// a failure reaches the caller as an exception, never as false.
        /// </summary>
        public bool INSERT_PERSONA(PersonaDto dto)
        {
            // Stays empty until the parameters are bound, so a SqlException raised before that
            // point is logged with no call text.
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_INSERT_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure;                

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                cmd.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sAp_pat));
                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sAp_mat));
                cmd.Parameters.Add(NewInputParameter("@p_cstrEmail", SqlDbType.VarChar, dto.sEMail));
                cmd.Parameters.Add(NewInputParameter("@p_dtFecAlta", SqlDbType.DateTime, dto.dFechaAlta));

                // Log text only: each null field prints as the word null, and dFechaAlta is shown
                // with the current culture's short date format, so its time part does not appear
                // in the log.
                traceDB = "usp_CreatePersonas @p_cOIDPersona = " + ((dto.sOIDPersona == null)  ? "null" : dto.sOIDPersona) +
                                                            ", @p_cstrNombre = " + ((dto.sNombre == null)  ? "null" : dto.sNombre) +
                                                            ", @p_cstrAp_pat = " + ((dto.sAp_pat == null)  ? "null" : dto.sAp_pat) +
                                                            ", @p_cstrAp_mat = " + ((dto.sAp_mat == null)  ? "null" : dto.sAp_mat) +
                                                            ", @p_cstrEmail = " + ((dto.sEMail == null)  ? "null" : dto.sEMail) +
                                                            ", @p_dtFecAlta = " + ((dto.dFechaAlta == null)  ? "null" : dto.dFechaAlta.Value.ToShortDateString());

                bool resultado = false;
                // The affected-row count is discarded, so a call that inserts no row still returns
                // true.
                cmd.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - INSERT_PERSONA : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the surnames, name and identifier from the DTO as filters; which of them narrow
        /// the result, and how null values are treated, is decided by the procedure.
        /// </summary>
        public List<PersonaDto> SEARCH_PERSONA_BY_DATOS_PERSONA(PersonaDto dto)
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_PERSONA_BY_DATOS_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure; 

                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sAp_pat));
                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sAp_mat));
                cmd.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));

                traceDB = "usp_ReadPersonasAll @p_cstrAp_pat = " + ((dto.sAp_pat == null)  ? "null" : dto.sAp_pat)  +                            
                         ", @p_cstrAp_mat = " + ((dto.sAp_mat == null)  ? "null" : dto.sAp_mat)  +                         
                         ", @p_cstrNombre = " + ((dto.sNombre == null)  ? "null" : dto.sNombre)  +
                         ", @p_cOIDPersona = " + ((dto.sOIDPersona == null)  ? "null" : dto.sOIDPersona)  ;

                
                // The reader is closed only after every row has been read, and each row becomes
                // one new PersonaDto.
                SqlDataReader reader = cmd.ExecuteReader();
                List<PersonaDto> dtos = new List<PersonaDto>();

                while (reader.Read())
                {
                    PersonaDto dtoR;
                    // Columns are read by position, i going from 0 to 5 into sOIDPersona, sNombre,
                    // sAp_pat, sAp_mat, sEMail and dFechaAlta, so reordering the procedure's
                    // columns would put values in the wrong fields.
                    int i = 0;
                    dtoR = new PersonaDto();
                    dtoR.sOIDPersona = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sNombre = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sAp_pat = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sAp_mat = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sEMail = DBNullToNotNull.GetString(reader, i++);
                    dtoR.dFechaAlta = DBNullToNotNull.GetDateTime(reader, i++);

                    dtos.Add(dtoR);
                }
                reader.Close();
                // An empty list, not null, comes back when no row matches.
                return dtos;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - SEARCH_PERSONA_BY_DATOS_PERSONA : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists personas with only sOIDPersona and sNombre filled from the first two columns; the
        /// other fields keep whatever a new PersonaDto holds.
        /// </summary>
        public List<PersonaDto> SAERCH_PERSONA()
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SAERCH_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure;       
                
                // The procedure takes no parameters, so its name alone is the log text.
                traceDB = SP_SAERCH_PERSONA;

                SqlDataReader reader = cmd.ExecuteReader();
                List<PersonaDto> dtos = new List<PersonaDto>();

                while (reader.Read())
                {
                    PersonaDto dtoR;
                    int i = 0;
                    dtoR = new PersonaDto();
                    dtoR.sOIDPersona = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sNombre = DBNullToNotNull.GetString(reader, i++);                    
                    dtos.Add(dtoR);
                }
                reader.Close();
                return dtos;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - SAERCH_PERSONA : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the scalar produced by the count procedure for sOIDPersona.
        /// </summary>
        public long COUNT_OID_PERSONA(PersonaDto dto)
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_COUNT_OID_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure;                

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));

                traceDB = "usp_ReadPersonasCountOID @p_cOIDPersona = " + ((dto.sOIDPersona == null)  ? "null" : dto.sOIDPersona); 

                long resultado = 0;
                // Convert.ToInt64 turns a null scalar, which occurs when no row comes back, into
                // 0; a DBNull value throws InvalidCastException instead, which this method does
                // not catch or log.
                resultado = System.Convert.ToInt64(cmd.ExecuteScalar());
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - COUNT_OID_PERSONA : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes by sOIDPersona alone and returns true whenever the procedure runs, even when no
        /// row had that identifier.
        /// </summary>
        public bool DELETE_PERSONA(PersonaDto dto)
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_DELETE_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure;
                
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));

                traceDB = "usp_DeletePersonas @p_cOIDPersona = " + ((dto.sOIDPersona == null)  ? "null" : dto.sOIDPersona);


                bool resultado = false;
                cmd.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - DELETE_PERSONA : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Uses the same six-column mapping as the search by data but filters on sOIDPersona only;
        /// the list is empty when no row has that identifier.
        /// </summary>
        public List<PersonaDto> SEARCH_PERSONA_BY_OID(PersonaDto dto)
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_PERSONA_BY_OID);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                
                traceDB = "usp_ReadPersonasGetByOID @p_cOIDPersona = " + ((dto.sOIDPersona == null)  ? "null" : dto.sOIDPersona); 

                SqlDataReader reader = cmd.ExecuteReader();
                List<PersonaDto> dtos = new List<PersonaDto>();

                while (reader.Read())
                {
                    PersonaDto dtoR;
                    int i = 0;
                    dtoR = new PersonaDto();
                    dtoR.sOIDPersona = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sNombre = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sAp_pat = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sAp_mat = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sEMail = DBNullToNotNull.GetString(reader, i++);
                    dtoR.dFechaAlta = DBNullToNotNull.GetDateTime(reader, i++);

                    dtos.Add(dtoR);
                }
                reader.Close();
                return dtos;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - SEARCH_PERSONA_BY_OID : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Parameters of a stored procedure are matched by name, so binding the date first does not
        /// change which procedure argument receives it.
        /// </summary>
        public bool UPDATE_PERSONA(PersonaDto dto)
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_UPDATE_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_ddtFecAlta", SqlDbType.DateTime, dto.dFechaAlta));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                cmd.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sAp_pat));
                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sAp_mat));
                cmd.Parameters.Add(NewInputParameter("@p_cstrEmail", SqlDbType.VarChar, dto.sEMail));

                traceDB = "usp_UpdatePersonas @p_ddtFecAlta = " + ((dto.dFechaAlta == null)  ? "null" : dto.dFechaAlta.Value.ToShortDateString()) +
                                                             ", @p_cOIDPersona = " + ((dto.sOIDPersona == null)  ? "null" : dto.sOIDPersona) +
                                                             ", @p_cstrNombre = " + ((dto.sNombre == null)  ? "null" : dto.sNombre) +
                                                             ", @p_cstrAp_pat = " + ((dto.sAp_pat == null)  ? "null" : dto.sAp_pat) +
                                                             ", @p_cstrAp_mat = " + ((dto.sAp_mat == null)  ? "null" : dto.sAp_mat) +
                                                             ", @p_cstrEmail = " + ((dto.sEMail == null)  ? "null" : dto.sEMail);
                
                bool resultado = false;
                // The row count is not checked, so true is returned whether zero or several rows
                // changed.
                int numrow = cmd.ExecuteNonQuery();                
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PersonaDao - UPDATE_PERSONA : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }
      #endregion
    }
}
