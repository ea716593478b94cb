/*
 * Wraps five stored procedures that read and write links between a child, keyed by sCURPNino, and
 * authorized persons with a relationship code. Each method gets a command from the base class and
 * binds DTO fields as VarChar inputs. It also builds a readable call string for the log, then
 * executes the command. Reads map result columns by position into new DTOs, and writes return true
 * once the procedure has run. SEARCH_NINO_RESPONSABLE_SYNC lists rows for synchronization, and
 * UPDATE_NINO_RESPONSABLE_SYNC marks one row at a time by CURP and authorized-person key.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Factory;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// The connection and transaction given to the constructor are passed to AbstractDao, so every
    /// command this DAO creates works through that base class.
    /// </summary>
    public class NinoResponsableDao : AbstractDao
    {
        private const string SP_SEARCH_AUTORIZADOS_BY_CURP = "usp_ReadPersonasAutorizadasCURPNino";
        private const string SP_INSERT_NINO_RESPONSABLE = "usp_CreateNinosResponsable";
        private const string SP_UPDATE_NINO_RESPONSABLE = "usp_UpdateNinosResponsable";
        private const string SP_SEARCH_NINO_RESPONSABLE_SYNC = "usp_ReadSyncNinosResponsable";
        private const string SP_UPDATE_NINO_RESPONSABLE_SYNC = "usp_UpdateSyncNinosResponsable";

        public NinoResponsableDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }


        /// <summary>
        /// Returns an empty list when the procedure yields no rows.
        /// </summary>
        public List<PersonaAutorizadaDto> SEARCH_AUTORIZADOS_BY_CURP(NinoResponsableDto dto)
        {
            // Starts empty so the log line still has a value if the SqlException comes before the
            // string is built.
            string cadenaParametros = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_AUTORIZADOS_BY_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                // The parameter names here and below must match each procedure's declared names
                // exactly; the procedures do not share one spelling, for example @p_cCURPNino here
                // and @p_CURPNino in the sync update.
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                #region Cadena Parametros
                cadenaParametros = SP_SEARCH_AUTORIZADOS_BY_CURP + " ";
                // A null CURP is logged as the word null. For example, a CURP of X1 gives
                // "usp_ReadPersonasAutorizadasCURPNino @p_cCURPNino = X1".
                cadenaParametros = cadenaParametros + "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                #endregion

                SqlDataReader dataReader = cmd.ExecuteReader();
                List<PersonaAutorizadaDto> lPersonasAutorizadas = new List<PersonaAutorizadaDto>();
                while (dataReader.Read())
                {
                    PersonaAutorizadaDto registroPersonaAutorizada;
                    // Columns are read by ordinal, so the procedure must return the key first and
                    // the name second; a reordered result set would swap the fields without any
                    // error.
                    int i = 0;
                    registroPersonaAutorizada = new PersonaAutorizadaDto();
                    registroPersonaAutorizada.sCvePersonaAutorizada = DBNullToNotNull.GetString(dataReader, i++);
                    registroPersonaAutorizada.sNombre = DBNullToNotNull.GetString(dataReader, i++);
                    lPersonasAutorizadas.Add(registroPersonaAutorizada);
                }
                // The reader is closed before returning, since an open reader blocks further
                // commands on the same connection unless MARS is enabled.
                dataReader.Close();

                return lPersonasAutorizadas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - SEARCH_AUTORIZADOS_BY_CURP : " + cadenaParametros + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Adds one child–authorized-person link with its relationship code taken from sParentesco.
        /// </summary>
        public bool INSERT_NINO_RESPONSABLE(NinoResponsableDto dto)
        {
            string cadenaParametros = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_NINO_RESPONSABLE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_CvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                cmd.Parameters.Add(NewInputParameter("@p_CveParentesco", SqlDbType.VarChar, dto.sParentesco));

                #region Cadena Parametros
                cadenaParametros = SP_INSERT_NINO_RESPONSABLE + " ";
                cadenaParametros = cadenaParametros + "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", ";
                cadenaParametros = cadenaParametros + "@p_CvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada) + ", ";
                cadenaParametros = cadenaParametros + "@p_CveParentesco = " + (dto.sParentesco == null ? "null" : dto.sParentesco);
                #endregion

                // The result is true whenever ExecuteNonQuery returns without throwing, whatever
                // the affected-row count. A failure reaches the caller as an exception, not as
                // false.
                bool retorno = false;
                cmd.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - INSERT_NINO_RESPONSABLE : " + cadenaParametros + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Changes an existing link. It sends the same three DTO fields as the insert, but under
        /// parameter names with an extra c prefix.
        /// </summary>
        public bool UPDATE_NINO_RESPONSABLE(NinoResponsableDto dto)
        {
            string cadenaParametros = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_RESPONSABLE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));
                cmd.Parameters.Add(NewInputParameter("@p_cCveParentesco", SqlDbType.VarChar, dto.sParentesco));

                #region Cadena Parametros
                cadenaParametros = SP_UPDATE_NINO_RESPONSABLE + " ";
                cadenaParametros = cadenaParametros + "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", ";
                cadenaParametros = cadenaParametros + "@p_cCvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada) + ", ";
                cadenaParametros = cadenaParametros + "@p_cCveParentesco = " + (dto.sParentesco == null ? "null" : dto.sParentesco);
                #endregion

                bool retorno = false;
                // The affected-row count is read but not used. A call that matches no row still
                // returns true.
                int valor = cmd.ExecuteNonQuery();
                retorno = true;

                return retorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - UPDATE_NINO_RESPONSABLE : " + cadenaParametros + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /**
     * Busca registos de nino_responsable disponiles para sincronizar
     */
        public List<NinoResponsableDto> SEARCH_NINO_RESPONSABLE_SYNC()
        {
            string cadenaParametros = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_RESPONSABLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                #region Cadena Parametros
                // No parameters are bound, so the log string is just the procedure name.
                cadenaParametros = SP_SEARCH_NINO_RESPONSABLE_SYNC;
                #endregion

                int contador = 0;
                SqlDataReader dataReader = cmd.ExecuteReader();
                List<NinoResponsableDto> resultado = new List<NinoResponsableDto>();
                while (dataReader.Read())
                {
                    NinoResponsableDto responsable;
                    int i = 0;
                    responsable = new NinoResponsableDto();
                    // Ordinals 0 to 2 must be CURP, authorized-person key and relationship code,
                    // in that order. The DTOs returned here carry exactly the fields
                    // UPDATE_NINO_RESPONSABLE_SYNC later sends back.
                    responsable.sCURPNino = DBNullToNotNull.GetString(dataReader, i++);
                    responsable.sCvePersonaAutorizada = DBNullToNotNull.GetString(dataReader, i++);
                    responsable.sParentesco = DBNullToNotNull.GetString(dataReader, i++);
                    resultado.Add(responsable);
                    contador++;
                }
                dataReader.Close();

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - SEARCH_NINO_RESPONSABLE_SYNC : " + cadenaParametros + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /**
     * Marca registro nino_responsable como sincronizado
     */
        public bool UPDATE_NINO_RESPONSABLE_SYNC(NinoResponsableDto dto)
        {
            string cadenaParametros = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_RESPONSABLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_CvePersonaAutorizada", SqlDbType.VarChar, dto.sCvePersonaAutorizada));

                #region Cadena Parametros
                cadenaParametros = SP_UPDATE_NINO_RESPONSABLE_SYNC + " ";
                // Values in this log string are separated by a space rather than the comma the
                // other methods use.
                cadenaParametros = cadenaParametros + "@p_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + " ";
                cadenaParametros = cadenaParametros + "@p_CvePersonaAutorizada = " + (dto.sCvePersonaAutorizada == null ? "null" : dto.sCvePersonaAutorizada);
                #endregion

                bool retorno = false;
                int valor = cmd.ExecuteNonQuery();
                retorno = true;

                return retorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("NinoResponsableDao - SP_UPDATE_NINO_RESPONSABLE_SYNC : " + cadenaParametros + " | Error: " + ex.Message);
                // Unlike the other methods, this one rethrows a plain Exception carrying the
                // logged text, so callers that catch SqlException will not catch it. The original
                // SqlException is not attached as the inner exception.
                throw new Exception("NinoResponsableDao - SP_UPDATE_NINO_RESPONSABLE_SYNC : " + cadenaParametros + " | Error: " + ex.Message);
            }
        }

    }
}
