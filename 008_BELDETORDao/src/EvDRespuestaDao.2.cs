using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Clase que concentra los métodos para la consulta de 'EvDRespuesta'.
    /// </summary>
    public class EvDRespuestaDao : AbstractDao
    {
        #region Variables

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de consultar las Respuestas Examen.
        /// </summary>
        private const string SP_SEARCH_EVD_RESPUESTA = "usp_ReadRespuesta";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de consultar la respuesta asociada a la calificación de la evaluación.
        /// </summary>
        private const string SP_GET_RESPUESTA_EVALUACION = "usp_Readtbl_EvDRespuesta";

        #endregion Variables

        #region Constructor

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="sqlConnection">Atributo de la conexión</param>
        /// <param name="sqlTransaction">Atributo de la transacción</param>
        public EvDRespuestaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
            //No es necesario colocar nada.
        }

        #endregion Constructor

        #region Métodos

        /// <summary>
        /// Método que obtiene los 'EvDRespuesta'.
        /// </summary>
        /// <param name="dto">Objeto 'EvDRespuestaDto'.</param>
        /// <returns>Colección de Objetos 'EvDRespuestaDto'.</returns>
        public List<EvDRespuestaDto> SEARCH_EVD_RESPUESTA(EvDRespuestaDto dto)
        {
            // Holds the command text for the log line in the catch block; it stays empty if
            // GetNewCommand itself throws.
            string sSQLCommand = "";
            try
            {
                SqlCommand Command = GetNewCommand(SP_SEARCH_EVD_RESPUESTA);
                Command.CommandType = CommandType.StoredProcedure;

                sSQLCommand = SP_SEARCH_EVD_RESPUESTA;

                // No parameters are added, so the dto argument is never read and the procedure
                // returns the full list of answer options.
                SqlDataReader Sqldr = Command.ExecuteReader();

                List<EvDRespuestaDto> oList = new List<EvDRespuestaDto>();

                while (Sqldr.Read())
                {
                    EvDRespuestaDto oDto;

                    // Columns are read by position, so the order below must match the column order
                    // of the procedure's result set.
                    int column = 0;

                    oDto = new EvDRespuestaDto();
                    oDto.sCveRespuesta = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sDsRespuesta = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.nValorRespuesta = DBNullToNotNull.GetDecimal(Sqldr, column++);
                    oDto.sColorRespuesta = DBNullToNotNull.GetString(Sqldr, column++);
                    
                    oList.Add(oDto);
                }

                // The reader is closed only on success; if Read or a conversion throws, it stays
                // open on the shared connection.
                Sqldr.Close();
                return oList;
            }
            catch (SqlException exs)
            {
                // Only SqlException is logged here; any other exception propagates without a log
                // entry.
                CommonLogger.EscribeLog("EvDRespuestaDao - SEARCH_EVD_RESPUESTA : " + sSQLCommand + " | Error: " + exs.Message);
                // Rethrowing with "throw exs" resets the stack trace to this line.
                throw exs;
            }
        }


        /// <summary>
        /// Método que obtiene la respuesta asociada a el resultado de la evaluación..
        /// </summary>
        /// <param name="dto">Objeto 'EvDRespuestaDto'.</param>
        /// <returns>Objetos 'EvDRespuestaDto'.</returns>
        public EvDRespuestaDto GET_RESPUESTA_EVALUACION(EvDRespuestaDto dto)
        {
            string sSQLCommand = "";
            try
            {
                EvDRespuestaDto oDto = null;
                SqlCommand Command = GetNewCommand(SP_GET_RESPUESTA_EVALUACION);
                Command.CommandType = CommandType.StoredProcedure;

                // The description is the only lookup key; a null description is sent as a
                // parameter and logged as "null".
                Command.Parameters.Add(NewInputParameter("@p_ccDsRespuesta", SqlDbType.VarChar, dto.sDsRespuesta));

                // This text is only for the log; it is not executed and its values are unquoted.
                sSQLCommand = "usp_Readtbl_EvDRespuesta" +
                " @p_ccDsRespuesta = " + (dto.sDsRespuesta == null ? "null" : dto.sDsRespuesta);

                int iCantidad = 0;

                SqlDataReader Sqldr = Command.ExecuteReader();
                // A single instance is reused across rows, so each row overwrites sCveRespuesta
                // and only the last row's value remains.
                EvDRespuestaDto respuesta = new EvDRespuestaDto();
                while (Sqldr.Read())
                {
                    int column = 0;

                    respuesta.sCveRespuesta = DBNullToNotNull.GetString(Sqldr, column++);
                    iCantidad++;
                }

                Sqldr.Close();

                // A result is returned only when the description matches exactly one row; zero or
                // several matches both give null.
                if (iCantidad == 1)
                    oDto = respuesta;
                else
                {
                    oDto = null;
                }

                return oDto;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDRespuestaDao - GET_RESPUESTA_EVALUACION : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }

        #endregion Métodos
    }
}
