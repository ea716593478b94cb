/*
 * Serves the contracted-staff indicator report through two stored procedures.
 * SEARCH_PERSONAL_RPT_INDPERCONT filters by the turno key from the given DTO and maps each row, by
 * position, into a new DTO, turning the last decimal column into a percent string.
 * COUNT_INDICADOR_PERSONAL_CONTRATADO sends both of its filters as null and returns the scalar
 * result as a long. Each method logs a SqlException along with a text copy of the call, then
 * rethrows it.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    public class IndicadorPersonalContratadoDao : AbstractDao
    {
        #region CONSTANTES
        private const string SP_SEARCH_PERSONAL_RPT_INDPERCONT = "usp_IpeReadPersRptIndContratad";
        private const string SP_COUNT_INDICADOR_PERSONAL_CONTRATADO = "usp_IpeReadPersAsistenciaCount"; 
        #endregion

        public IndicadorPersonalContratadoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        #region READ
        /// <summary>
        /// Only dto.sCveTurno is read from the argument, so a null dto fails before any database
        /// call. The returned items are new instances, not the argument.
        /// </summary>
        public List<ReporteIndicadoresPersonalContratadoDto> SEARCH_PERSONAL_RPT_INDPERCONT(ReporteIndicadoresPersonalContratadoDto dto)
        {
            string _debugCommandText = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_RPT_INDPERCONT);
                mySqlCommand.CommandType = CommandType.StoredProcedure;
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));

                // Builds a readable copy of the call for the log, writing the word null when no
                // turno is given. For example, a turno of X logs the procedure name followed by
                // "@p_cCveTurno = X".
                _debugCommandText = SP_SEARCH_PERSONAL_RPT_INDPERCONT + " @p_cCveTurno = " + ((dto.sCveTurno == null) ? "null" : dto.sCveTurno);

                List<ReporteIndicadoresPersonalContratadoDto> _list = new List<ReporteIndicadoresPersonalContratadoDto>();

                SqlDataReader read = mySqlCommand.ExecuteReader();

                while (read.Read())
                {
                    // Twelve columns are read in a fixed order, from the sala number through the
                    // decimal indicator. The procedure's select list must match this order.
                    int _index = 0;
                    ReporteIndicadoresPersonalContratadoDto _dto = new ReporteIndicadoresPersonalContratadoDto();
                    _dto.sCveNumeroSala = DBNullToNotNull.GetString(read, _index++);
                    _dto.sDescSala = DBNullToNotNull.GetString(read, _index++);
                    _dto.siCveCategoria = DBNullToNotNull.GetInt16(read, _index++);
                    _dto.sDescCategoria = DBNullToNotNull.GetString(read, _index++);
                    _dto.iCapacidad = DBNullToNotNull.GetInt(read, _index++);
                    _dto.iNinosInscritos = DBNullToNotNull.GetInt(read, _index++);
                    _dto.iPlantillaTeorica = DBNullToNotNull.GetInt(read, _index++);
                    _dto.iPlantillaContratada = DBNullToNotNull.GetInt(read, _index++);
                    _dto.iPlazasNoCubiertas = DBNullToNotNull.GetInt(read, _index++);
                    _dto.iTotalAsistencias = DBNullToNotNull.GetInt(read, _index++);
                    _dto.iTotalFaltas = DBNullToNotNull.GetInt(read, _index++);
                    // The "p" format multiplies by 100 and adds the current culture's percent
                    // symbol with its default number of decimals. So 0.875 becomes 87.50 plus a
                    // percent sign under many cultures. Only the formatted text is stored on the
                    // DTO.
                    _dto.sIndicador = DBNullToNotNull.GetDecimal(read, _index++).ToString("p"); //NUEVO FORMATO 03/12/2014 
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IndicadorPersonalContratadoDao - SEARCH_PERSONAL_RPT_INDPERCONT : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Conteo de registros de los niños asistentes a las salas
        /// </summary>
        /// <returns></returns>
        public long COUNT_INDICADOR_PERSONAL_CONTRATADO()
        {
            string _debugCommandText = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_COUNT_INDICADOR_PERSONAL_CONTRATADO);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                //PARAMETROS
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cAnioMes", SqlDbType.Char, null));
                mySqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.Char, null));
                //PARAMETROS

                _debugCommandText = SP_COUNT_INDICADOR_PERSONAL_CONTRATADO + " @p_cAnioMes = null, @p_cCveNumeroSala = null";

                long _count = 0;
                // ExecuteScalar returns the first column of the first row. If no row comes back it
                // returns null, which Convert.ToInt64 turns into 0.
                _count = Convert.ToInt64(mySqlCommand.ExecuteScalar());
                return _count;
            }
            catch (SqlException ex)
            {
                // This log entry is labelled "IndicadorPersonalDao - COUNT_INDICADOR_PERSONAL"
                // instead of this class and method name, so search the logs by that text.
                CommonLogger.EscribeLog("IndicadorPersonalDao - COUNT_INDICADOR_PERSONAL : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion
    }
}
