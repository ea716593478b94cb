/*
 * Reads answer rows through two stored procedures, using a connection and transaction that the
 * caller passes to the base class; nothing here opens, commits or rolls them back.
 * SEARCH_EVD_RESPUESTA maps every returned row into a list. GET_RESPUESTA_EVALUACION looks up an
 * answer key by its description and gives a result only when exactly one row matches. Each method
 * keeps a readable form of its call only for the error log, then rethrows any SqlException so the
 * caller can decide how to end the transaction.
 */
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Dao
{
    public class EvDRespuestaDao : AbstractDao
    {
        private const string SP_SEARCH_EVD_RESPUESTA = "usp_ReadRespuesta";
        private const string SP_GET_RESPUESTA_EVALUACION = "usp_Readtbl_EvDRespuesta";

        #region Constructor

        public EvDRespuestaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        #endregion

        #region Métodos Específicos       

        /// <summary>
        /// The procedure is run with no parameters, and all of its rows are returned; an empty
        /// result set gives an empty list, not null.
        /// </summary>
        public List<EvDRespuestaDto> SEARCH_EVD_RESPUESTA(EvDRespuestaDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_EVD_RESPUESTA);
                cmd.CommandType = CommandType.StoredProcedure;
                // This is assigned before execution so the catch block can name the procedure that
                // failed; an exception raised inside GetNewCommand still logs an empty string
                // here.
                sqlCad = SP_SEARCH_EVD_RESPUESTA;

                SqlDataReader reader = cmd.ExecuteReader();
                List<EvDRespuestaDto> response = new List<EvDRespuestaDto>();

                while (reader.Read())
                {
                    EvDRespuestaDto o;
                    // Ordinals count up from 0 in the order of the assignments below, so the
                    // procedure must return key, description, value and color in exactly that
                    // order; reordering its SELECT would put values into the wrong fields without
                    // any error.
                    int i = 0;

                    o = new EvDRespuestaDto();
                    o.sCveRespuesta = DBNullToNotNull.GetString(reader, i++);
                    o.sDsRespuesta = DBNullToNotNull.GetString(reader, i++);
                    o.nValorRespuesta = DBNullToNotNull.GetDecimal(reader, i++);
                    o.sColorRespuesta = DBNullToNotNull.GetString(reader, i++);
                    response.Add(o);
                }
                // The reader is closed before returning because the shared connection cannot run
                // another command while a reader is open on it, unless multiple active result sets
                // are enabled.
                reader.Close();
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaDao - SEARCH_EVD_RESPUESTA : " + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Every row overwrites the same oResponse, and the row count decides the result: one row
        /// returns it, while zero or several rows return null. For example, a description that
        /// matches two rows gives count 2 and null, even though the key of the second row was read.
        /// </summary>
        public EvDRespuestaDto GET_RESPUESTA_EVALUACION(EvDRespuestaDto dto)
        {
            string sqlCad = "";
            try
            {
                EvDRespuestaDto response = null;

                SqlCommand cmd = GetNewCommand(SP_GET_RESPUESTA_EVALUACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_ccDsRespuesta", SqlDbType.VarChar, dto.sDsRespuesta));

                // A null description is written as the word null, so the log shows which lookup
                // failed without sending that text to the database.
                sqlCad = "usp_Readtbl_EvDRespuesta @p_ccDsRespuesta = " + (dto.sDsRespuesta == null ? "null" : dto.sDsRespuesta);

                int count = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                EvDRespuestaDto oResponse = new EvDRespuestaDto();

                while (reader.Read())
                {
                    int i = 0;
                    oResponse.sCveRespuesta = DBNullToNotNull.GetString(reader, i++);
                    count = count + 1;
                }
                reader.Close();
                if (count == 1)
                    response = oResponse;
                else
                {
                    response = null;
                }
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("EvDRespuestaDao - GET_RESPUESTA_EVALUACION : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        #endregion

    }
}
