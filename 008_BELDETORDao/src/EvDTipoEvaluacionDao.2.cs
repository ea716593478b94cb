using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Sistema;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// clase que concentra los métodos para la consulta de 'Tipos de Evaluación' para la pantalla de carga de datos.
    /// </summary>
    public class EvDTipoEvaluacionDao : AbstractDao
    {
        #region Variables


        /// <summary>
        /// Nombre del Stored Procedure que se encarga de consultar la evaluación del menor de acuerdo al mes.
        /// </summary>
        private const string SP_EVALUACION_NINO_CIERRE_MES = "usp_ReadEvDProgramacionNinoExamenCierreMes";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de realizar el proceso de cambio de sala del menor.
        /// </summary>
        private const string SP_CREATE_EJECUTA_CAMBIOS_SALA = "usp_CreateSalasNinoCambio";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de extraer información de la tabla 'tbl_EvDTipoEvaluacion'.
        /// </summary>
        private const string SP_SEARCH_TIPO_EVALUACION = "usp_ReadTipoEvaluacionCargaDatos";

        /// <summary>
        /// Nombre del Stored Procedure que se encarga de realizar el proceso de cambio de sala del menor a sala de continuidad.
        /// </summary>
        private const string SP_CREATE_EJECUTA_CAMBIOS_SALA_CONTINUIDAD = "usp_CreateSalasNinoCambioContinuidad";

        #endregion Variables

        #region Constructor

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="sqlConnection">Atributo de la conexión</param>
        /// <param name="sqlTransaction">Atributo de la transacción</param>
        public EvDTipoEvaluacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
            //No es necesario colocar nada.
        }

        #endregion Constructor

        #region Métodos

        #region Cargar datos

        /// <summary>
        /// Método utilizado para consultar la evaluación del menor de acuerdo al mes seleccionado.
        /// </summary>
        /// <param name="dto">Objeto 'EvDTipoEvaluacionExtendedDto'.</param>
        /// <returns>Colección de Objetos de tipo 'EvDTipoEvaluacionExtendedDto'.</returns>
        public List<EvDTipoEvaluacionExtendedDto> SEARCH_EVALUACION_NINO_CIERRE_MES(EvDTipoEvaluacionExtendedDto dto)
        {
            // Holds the command text for the log; if the command cannot be created, the log line
            // shows it empty.
            string sSQLCommand = "";
            try
            {
                SqlCommand Command = GetNewCommand(SP_EVALUACION_NINO_CIERRE_MES);
                Command.CommandType = CommandType.StoredProcedure;
                // The month goes as TinyInt (1 to 12 fits), while the year goes as VarChar and is
                // converted from the number, for example 2023 becomes "2023".
                Command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.TinyInt, dto.iMes));
                Command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));
                              

                // This text is built only for the log; it mirrors the parameters but is never
                // executed.
                sSQLCommand = "usp_ReadEvDProgramacionNinoExamenCierreMes" +
                " @p_iMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) +
                ", @p_iAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());                
                // This extra semicolon is an empty statement and has no effect.
                ;

                List<EvDTipoEvaluacionExtendedDto> oList = new List<EvDTipoEvaluacionExtendedDto>();

                SqlDataReader Sqldr = Command.ExecuteReader();

                
                while (Sqldr.Read())
                {                   

                    int column = 0;

                    EvDTipoEvaluacionExtendedDto oDto;
                    oDto = new EvDTipoEvaluacionExtendedDto();
                    // Four positional columns are read: CURP, child's name, room description and
                    // evaluation type. The procedure must return them in that order.
                    oDto.sCURPNino = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sNombreMenor = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sDescSala = DBNullToNotNull.GetString(Sqldr, column++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(Sqldr, column++);                    

                    oList.Add(oDto);
                }

                // Closed only on the success path; an exception while reading leaves the reader
                // open on the connection.
                Sqldr.Close();
                return oList;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - SEARCH_EVALUACION_NINO_CIERRE_MES : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }

        /// <summary>
        /// Método utilizado para actualizar la sala del usuario.
        /// </summary>
        /// <param name="dto">Objeto 'EvDTipoEvaluacionExtendedDto'.</param>
        /// <returns>'True' si la actualización funciona exitosamente.</returns>
        public bool CREATE_EJECUTA_CAMBIOS_SALA(EvDTipoEvaluacionExtendedDto dto)
        {
            string sSQLCommand = "";
            try
            {
                // Runs the month-end room change for the given month and year; the selection of
                // children happens in the procedure.
                SqlCommand Command = GetNewCommand(SP_CREATE_EJECUTA_CAMBIOS_SALA);
                Command.CommandType = CommandType.StoredProcedure;
                Command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.TinyInt, dto.iMes));
                Command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));


                sSQLCommand = "usp_CreateSalasNinoCambio" +
                " @p_iMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) +
                ", @p_iAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());
                ;

                bool bResult = false;

                // Success means only that no exception was raised; the number of children moved is
                // not reported.
                Command.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException exs)
            {
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - CREATE_EJECUTA_CAMBIOS_SALA : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }

        /// <summary>
        /// Método utilizado para actualizar la sala del usuario a su respectiva sala de continuidad.
        /// </summary>
        /// <param name="dto">Objeto 'EvDTipoEvaluacionExtendedDto'.</param>
        /// <returns>'True' si la actualización funciona exitosamente.</returns>
        public bool CREATE_EJECUTA_CAMBIOS_SALA_CONTINUIDAD(EvDTipoEvaluacionExtendedDto dto)
        {
            string sSQLCommand = "";
            try
            {
                // This is the continuity-room variant of the month-end change, and it takes the
                // same month and year parameters.
                SqlCommand Command = GetNewCommand(SP_CREATE_EJECUTA_CAMBIOS_SALA_CONTINUIDAD);
                Command.CommandType = CommandType.StoredProcedure;
                Command.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.TinyInt, dto.iMes));
                Command.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));


                sSQLCommand = "usp_CreateSalasNinoCambioContinuidad" +
                " @p_iMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) +
                ", @p_iAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());
                ;

                bool bResult = false;

                Command.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException exs)
            {
                // The log label uses the constant's name, not the method name as the other methods
                // do.
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - SP_CREATE_EJECUTA_CAMBIOS_SALA_CONTINUIDAD : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }

        /// <summary>
        /// Método que obtiene la información de la tabla de tipos de evaluación para usar en el resumen de evaluación.
        /// </summary>
        /// <param name="dto">Objeto 'EvDTipoEvaluacionExtendedDto'.</param>
        /// <returns>Colección de Objetos de tipo 'EvDTipoEvaluacionExtendedDto'.</returns>
        public List<EvDTipoEvaluacionExtendedDto> SEARCH_TIPO_EVALUACION(EvDTipoEvaluacionExtendedDto dto)
        {
            string sSQLCommand = "";
            try
            {
                SqlCommand Command = GetNewCommand(SP_SEARCH_TIPO_EVALUACION);
                Command.CommandType = CommandType.StoredProcedure;
                // The filter is by child CURP and room number key; null values are passed through
                // to the procedure.
                Command.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                Command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));


                sSQLCommand = "usp_ReadTipoEvaluacionCargaDatos" +
                " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + 
                ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);


                List<EvDTipoEvaluacionExtendedDto> oList = new List<EvDTipoEvaluacionExtendedDto>();

                SqlDataReader Sqldr = Command.ExecuteReader();

                while (Sqldr.Read())
                {
                    EvDTipoEvaluacionExtendedDto oDto;

                    int column = 0;

                    oDto = new EvDTipoEvaluacionExtendedDto();
                    // The evaluation type is read as Int16, while the answer methods send it as
                    // TinyInt or SmallInt.
                    oDto.iCveTipoEvaluacion = DBNullToNotNull.GetInt16(Sqldr, column++);
                    oDto.sDsTipoEvaluacion = DBNullToNotNull.GetString(Sqldr, column++);                    

                    oList.Add(oDto);
                }

                Sqldr.Close();
                return oList;
            }
            catch (SqlException exs)
            {
                // The log label says SEARCH_COMBO_REPORTE_EVALUACION, which does not match this
                // method's name.
                CommonLogger.EscribeLog("EvDTipoEvaluacionDao - SEARCH_COMBO_REPORTE_EVALUACION : " + sSQLCommand + " | Error: " + exs.Message);
                throw exs;
            }
        }

        #endregion Cargar datos

        #endregion Métodos
    }
}
