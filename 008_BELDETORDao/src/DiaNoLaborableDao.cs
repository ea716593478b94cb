/*
 * Answers calendar questions about non-working days by calling stored procedures and one scalar
 * SQL function. COUNT_DIA and VERIFICA_DIA return a single scalar for one date. The two
 * SEARCH_DIAS_NO_LABORABLES_FECHA overloads list the non-working days for one date or for a
 * period. GET_DIA_NO_LABORABLE_DEL_AÑO runs a text query around a database function and sends the
 * date as a formatted string. Every method builds its log text before executing and, when it
 * catches an exception, writes that text with the error message and rethrows.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class DiaNoLaborableDao : AbstractDao
    {
        #region Constantes
        private const string SP_COUNT_DIA = "usp_ReadDiaNoLaborableCount";
        private const string SP_SEARCH_DIAS_NO_LABORABLES_FECHA = "usp_ReadDiaNoLaborableFecha";
        private const string SP_SEARCH_DIAS_NO_LABORABLES_PERIODO = "usp_ReadDiasNoLaborablesPeriodo";
        private const string SP_VERIFICA_DIANOLABORABLE = "usp_ReadValidaDiaNoLaborable";
        /// <summary>
        /// Despite the SP_ prefix, this names a scalar function, so it is called through a SELECT
        /// text query rather than as a stored procedure.
        /// </summary>
        private const string SP_GET_DIA_NO_LABORABLE_DEL_AÑO = "fDiaLaborableDeAnio";
        #endregion /Constantes

        #region Constructores
        public DiaNoLaborableDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion /Constructores

        #region Metodos
        
        public long COUNT_DIA(DiaNoLaborableDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiaNoLaborableDao.SP_COUNT_DIA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@dFechaProgramada", SqlDbType.DateTime, dto.dFechaProgramada));

                // ToShortDateString formats with the current culture; the resulting text is used
                // for the log only.
                cadenaLogEjec = DiaNoLaborableDao.SP_COUNT_DIA
                    + " @dFechaProgramada = " + dto.dFechaProgramada.ToShortDateString();

                long result = 0;
                // A null scalar from an empty result becomes 0 through Convert.ToInt64, whereas a
                // DBNull value throws InvalidCastException, which is not a SqlException and so is
                // not logged here.
                result = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return result;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - COUNT_DIA : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public List<DiaNoLaborableDto> SEARCH_DIAS_NO_LABORABLES_FECHA(DiaNoLaborableDto dto)
        {
            string cadenaLogEjec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiaNoLaborableDao.SP_SEARCH_DIAS_NO_LABORABLES_FECHA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@dFechaProgramada", SqlDbType.DateTime, dto.dFechaProgramada));

                cadenaLogEjec = DiaNoLaborableDao.SP_SEARCH_DIAS_NO_LABORABLES_FECHA
                    + " @dFechaProgramada = " + dto.dFechaProgramada.ToShortDateString();

                // The using block disposes the reader even when reading throws, and returning from
                // inside it still closes the reader first.
                using (SqlDataReader sqlDataReader = sqlCommand.ExecuteReader())
                {
                    List<DiaNoLaborableDto> diaNoLaborableDtos = new List<DiaNoLaborableDto>();
                    DiaNoLaborableDto diaNoLaborableDto;

                    while (sqlDataReader.Read())
                    {
                        int i = 0;

                        diaNoLaborableDto = new DiaNoLaborableDto();
                        // Column 0 holds the date and column 1 the description.
                        diaNoLaborableDto.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                        diaNoLaborableDto.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                        diaNoLaborableDtos.Add(diaNoLaborableDto);
                    }
                    return diaNoLaborableDtos;
                }
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - SEARCH_DIAS_NO_LABORABLES_FECHA : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Overload for a date range: it calls the period procedure, binds both dates from the two
        /// DTOs' dFechaProgramada values and logs under the same label as the single-date overload;
        /// only the procedure name in cadenaLogEjec tells the two apart.
        /// </summary>
        public List<DiaNoLaborableDto> SEARCH_DIAS_NO_LABORABLES_FECHA(DiaNoLaborableDto dtoFachaInicio, DiaNoLaborableDto dtoFechaFin)
        {
            string cadenaLogEjec = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiaNoLaborableDao.SP_SEARCH_DIAS_NO_LABORABLES_PERIODO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dtoFachaInicio.dFechaProgramada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dtoFechaFin.dFechaProgramada));
                cadenaLogEjec = DiaNoLaborableDao.SP_SEARCH_DIAS_NO_LABORABLES_PERIODO
                    + " @p_dFechaInicio = " + dtoFachaInicio.dFechaProgramada.ToShortDateString()
                    + ", @p_dFechaFin = " + dtoFechaFin.dFechaProgramada.ToShortDateString();

                using (SqlDataReader sqlDataReader = sqlCommand.ExecuteReader())
                {
                    List<DiaNoLaborableDto> diaNoLaborableDtos = new List<DiaNoLaborableDto>();
                    DiaNoLaborableDto diaNoLaborableDto;
                    while (sqlDataReader.Read())
                    {
                        int i = 0;
                        diaNoLaborableDto = new DiaNoLaborableDto();
                        // Only column 0 is read here, so each DTO's sDescripcion keeps its default
                        // value.
                        diaNoLaborableDto.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                        diaNoLaborableDtos.Add(diaNoLaborableDto);
                        diaNoLaborableDto = null;
                    }
                    return diaNoLaborableDtos;
                }
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - SEARCH_DIAS_NO_LABORABLES_FECHA : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Verifica si la fecha pasada es Domingo o está dentro de un rango
        /// no laborable.
        /// </summary>
        /// <param name="dto">Objeto conteniendo la fecha</param>
        /// <returns>Resultado de la validación devuelto por la base de datos</returns>
        public bool VERIFICA_DIA(DiaNoLaborableDto dto)
        {
            bool domingoONoLaborable = false;
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DiaNoLaborableDao.SP_VERIFICA_DIANOLABORABLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@dFechaProgramada", SqlDbType.DateTime, dto.dFechaProgramada));

                cadenaLogEjec = DiaNoLaborableDao.SP_VERIFICA_DIANOLABORABLE
                    + " @dFechaProgramada="
                    + dto.dFechaProgramada.ToShortDateString();

                // Convert.ToBoolean accepts a bit value or a number, where any nonzero value means
                // true; a null scalar gives false.
                domingoONoLaborable = Convert.ToBoolean(sqlCommand.ExecuteScalar());
                return domingoONoLaborable;
            }
            catch (Exception exception)
            {
                // This method catches every exception, not only SqlException, so a conversion
                // error from the scalar is also logged before it is rethrown.
                CommonLogger.EscribeLog("DiaNoLaborableDao - VERIFICA_DIA :"
                    + cadenaLogEjec + " | Error : " + exception.Message);
                throw exception;
            }
        }

        /// <summary>
        /// consulta los numero de dias del año desede la fecha pasada a regla 
        /// negocio, NO SE VALIDA FERIADO.
        /// </summary>
        /// <param name="dto">DiaNoLaborableDto :- </param>
        public int GET_DIA_NO_LABORABLE_DEL_AÑO(DiaNoLaborableDto dto)
        {
            string cadenaLogEjec = "";

            // The function name is concatenated from a constant, while the date still travels as
            // the @p_cFecha parameter.
            string variableSQL = "Select dbo." + DiaNoLaborableDao.SP_GET_DIA_NO_LABORABLE_DEL_AÑO + "(@p_cFecha)";
            try
            {
                SqlCommand cmd = GetNewCommand(variableSQL);
                cmd.CommandType = CommandType.Text;
                // The date is sent as text with a zero-padded day, a zero-padded month and a
                // four-digit year in that order. The '/' in the pattern is replaced by the current
                // culture's date separator, and the function must parse that layout.
                cmd.Parameters.Add(NewInputParameter("@p_cFecha", SqlDbType.VarChar, dto.dFechaProgramada.ToString("dd/MM/yyyy")));

                // The quoted literal exists only in the log string; the query that runs uses the
                // parameter.
                cadenaLogEjec = "Select dbo." + DiaNoLaborableDao.SP_GET_DIA_NO_LABORABLE_DEL_AÑO
                    + " ('" + dto.dFechaProgramada.ToString("dd/MM/yyyy") + "')";

                int count = 0;
                // A null scalar gives 0; any other value must convert to Int32.
                count = Convert.ToInt32(cmd.ExecuteScalar());
                return count;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - GET_DIA_NO_LABORABLE_DEL_AÑO : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        #endregion /Metodos
    }
}
