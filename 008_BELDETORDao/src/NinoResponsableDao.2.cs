/*
 * Stores and reads the links between a child, keyed by CURP, and the people authorized for that
 * child, with one stored procedure per public method. The constructor hands the connection and
 * transaction to AbstractDao, and each method gets its command from that base class's
 * GetNewCommand. Read methods map result columns by position into DTOs. Write methods report true
 * once ExecuteNonQuery returns without throwing. Each method first writes the procedure name and
 * parameter values into a text trace, so that on a SqlException the call can be logged next to the
 * error before it is thrown again.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text;

namespace BELDETOR.Dao
{
    public class NinoResponsableDao : AbstractDao
    {
        private const string SP_SEARCH_AUTORIZADOS_BY_CURP = "usp_ReadPersonasAutorizadasCURPNino";
        private const string SP_INSERT_NINO_RESPONSABLE = "usp_CreateNinosResponsable";
        private const string SP_UPDATE_NINO_RESPONSABLE = "usp_UpdateNinosResponsable";
        private const string SP_SEARCH_NINO_RESPONSABLE_SYNC = "usp_ReadSyncNinosResponsable";
        private const string SP_UPDATE_NINO_RESPONSABLE_SYNC = "usp_UpdateSyncNinosResponsable";

        /// <summary>
        /// Holds no state of its own, and no method here opens, commits or closes the connection or
        /// transaction, so that is left to the caller.
        /// </summary>
        public NinoResponsableDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

 
        /// <summary>
        /// Only dto.sCURPNino is read; the method returns one PersonaAutorizadaDto per result row,
        /// or an empty list when the procedure returns no rows.
        /// </summary>
        public List<PersonaAutorizadaDto> SEARCH_AUTORIZADOS_BY_CURP(NinoResponsableDto dto)
        {
            // Declared outside the try block so the catch block can log whatever part of the call
            // had been traced before the failure.
            StringBuilder spLogger = new StringBuilder();
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_AUTORIZADOS_BY_CURP);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));


                spLogger.Append(SP_SEARCH_AUTORIZADOS_BY_CURP);
                // A null CURP is written as the word null, so the logged call still shows which
                // parameter was missing.
                spLogger.Append(" @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino));


                SqlDataReader dr = cmd.ExecuteReader();
                List<PersonaAutorizadaDto> lstPersonasAutorizadas = new List<PersonaAutorizadaDto>();


                while (dr.Read())
                {
                    PersonaAutorizadaDto personaAutorizada;

                    // The column index restarts at 0 for every row: column 0 fills
                    // sCvePersonaAutorizada and column 1 fills sNombre, so the procedure's column
                    // order must match this sequence.
                    int contador = 0;
                    personaAutorizada = new PersonaAutorizadaDto();
                    personaAutorizada.sCvePersonaAutorizada = DBNullToNotNull.GetString(dr, contador++);
                    personaAutorizada.sNombre = DBNullToNotNull.GetString(dr, contador++);
                    lstPersonasAutorizadas.Add(personaAutorizada);
                }

                // The reader is closed before returning, so the next command on the same
                // connection does not run while it is still open.
                dr.Close();

                return lstPersonasAutorizadas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - SEARCH_AUTORIZADOS_BY_CURP : " + spLogger + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public bool INSERT_NINO_RESPONSABLE(NinoResponsableDto dto)
        {
            StringBuilder spLogger = new StringBuilder();
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_NINO_RESPONSABLE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_CvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                cmd.Parameters.Add(NewInputParameter("@p_CveParentesco", SqlDbType.VarChar, dto.sParentesco));

                spLogger.Append(SP_INSERT_NINO_RESPONSABLE);
                spLogger.Append(" @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino));
                spLogger.Append(", @p_CvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada));
                spLogger.Append(", @p_CveParentesco = " + (dto.sParentesco == null ? "null" : dto.sParentesco));

                bool saved = false;
                // The affected-row count is not looked at, so a call that inserts nothing still
                // returns true.
                cmd.ExecuteNonQuery();
                saved = true;

                return saved;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - INSERT_NINO_RESPONSABLE : " + spLogger + " | Error: " + ex.Message);
                throw ex;
            }
        }



        /// <summary>
        /// Same shape as the insert, but with the c-prefixed parameter names this procedure expects
        /// for the person key and kinship.
        /// </summary>
        public bool UPDATE_NINO_RESPONSABLE(NinoResponsableDto dto)
        {
            StringBuilder spLogger = new StringBuilder();
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_RESPONSABLE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                cmd.Parameters.Add(NewInputParameter("@p_cCveParentesco", SqlDbType.VarChar, dto.sParentesco));

                spLogger.Append(SP_UPDATE_NINO_RESPONSABLE);
                spLogger.Append(" @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino));
                spLogger.Append(", @p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada));
                spLogger.Append(", @p_cCveParentesco = " + (dto.sParentesco == null ? "null" : dto.sParentesco));



                bool saved = false;
                // Since the row count is never compared, an update that matches no row also
                // returns true.
                int response = cmd.ExecuteNonQuery();
                saved = true;

                return saved;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - UPDATE_NINO_RESPONSABLE : " + spLogger + " | Error: " + ex.Message);
                throw ex;
            }
        }
    


        /// <summary>
        /// Takes no input; each row becomes a NinoResponsableDto with CURP, authorized-person key
        /// and kinship, read in that column order (0, 1, 2).
        /// </summary>
        public List<NinoResponsableDto> SEARCH_NINO_RESPONSABLE_SYNC()
        {
            StringBuilder spLogger = new StringBuilder();
            // The command is created before the try block, so a failure here is not logged by this
            // method's catch.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_RESPONSABLE_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            spLogger.Append(SP_SEARCH_NINO_RESPONSABLE_SYNC);

            int cuenta = 0;
            SqlDataReader dr = null;
            try
            {
                dr = cmd.ExecuteReader();
                List<NinoResponsableDto> lstNinos = new List<NinoResponsableDto>();

                while (dr.Read())
                {
                    NinoResponsableDto nino;

                    int contador = 0;
                    nino = new NinoResponsableDto();
                    nino.sCURPNino = DBNullToNotNull.GetString(dr, contador++);
                    nino.sCvePersonaAutorizada = DBNullToNotNull.GetString(dr, contador++);
                    nino.sParentesco = DBNullToNotNull.GetString(dr, contador++);

                    lstNinos.Add(nino);
                    cuenta = cuenta + 1;
                }



                return lstNinos;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - SEARCH_NINO_RESPONSABLE_SYNC : " + spLogger + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Runs on both the success path and the exception path; the null check covers an
                // ExecuteReader that threw before assigning dr.
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
            }
        }

        /// <summary>
        /// Only the CURP and authorized-person key are sent, so a DTO from
        /// SEARCH_NINO_RESPONSABLE_SYNC can be passed back as it is, and its kinship value is
        /// ignored.
        /// </summary>
        public bool UPDATE_NINO_RESPONSABLE_SYNC(NinoResponsableDto dto)
        {
            StringBuilder spLogger = new StringBuilder();
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_RESPONSABLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_CvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

                spLogger.Append(SP_UPDATE_NINO_RESPONSABLE_SYNC);
                spLogger.Append(" @p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino));
                spLogger.Append(" @p_CvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada));

                bool saved = false;
                int response = cmd.ExecuteNonQuery();
                saved = true;

                return saved;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - SP_UPDATE_NINO_RESPONSABLE_SYNC : " + spLogger + " | Error: " + ex.Message);
                // Unlike the other methods, this one throws a plain Exception whose message
                // repeats the logged text, so callers must catch Exception rather than
                // SqlException.
                throw new Exception("NinoResponsableDao - SP_UPDATE_NINO_RESPONSABLE_SYNC : " + spLogger + " | Error: " + ex.Message);
            }

        }
    }
}
