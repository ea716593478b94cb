/*
 * Answers calendar questions about non-working days by running stored procedures and one scalar
 * SQL function on the connection and transaction passed to the constructor. Callers can count or
 * check a single date, and list the non-working days for one date or for a start–end range. They
 * can also get the integer that fDiaLaborableDeAnio returns for a date, and read the date that
 * usp_BuscarSiguienteDiaHabil returns. Each method builds a readable form of the call in _querylog
 * before executing, then logs that text with the error message before rethrowing. VERIFICA_DIA
 * catches every exception, while the other methods catch only SqlException.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class DiaNoLaborableDao : AbstractDao
    {
        #region Constantes
        private const string SP_COUNT_DIA = "usp_ReadDiaNoLaborableCount";
        private const string SP_SEARCH_DIAS_NO_LABORABLES_FECHA = "usp_ReadDiaNoLaborableFecha";
        private const string SP_SEARCH_DIAS_NO_LABORABLES_PERIODO = "usp_ReadDiasNoLaborablesPeriodo";
        private const string SP_VERIFICA_DIANOLABORABLE = "usp_ReadValidaDiaNoLaborable";
        
        #region Query
        private const string SP_GET_DIA_NO_LABORABLE_DEL_AÑO = "fDiaLaborableDeAnio";
        private const string SP_GET_SIGUIENTE_DIA_LABORABLE = "usp_BuscarSiguienteDiaHabil";
        #endregion

        #endregion

        #region Constructor
        /// <summary>
        /// Constructor de la clase DiaNoLaborableDao.
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public DiaNoLaborableDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        { 
        }

        #endregion

        #region Métodos CRUD
        /// <summary>
        /// ExecuteScalar gives the first column of the first row. Convert.ToInt64 turns a null
        /// result (no rows) into 0, but a DBNull value throws InvalidCastException.
        /// </summary>
        public long COUNT_DIA(DiaNoLaborableDto dto)
        {
            string _querylog = "";
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_COUNT_DIA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@dFechaProgramada", SqlDbType.DateTime, dto.dFechaProgramada));
                // ToShortDateString follows the current culture, so only the logged format varies
                // by machine; the parameter itself is sent as a DateTime.
                _querylog = "usp_ReadDiaNoLaborableCount @dFechaProgramada = " + dto.dFechaProgramada.ToShortDateString();

                long res = 0;
                res = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - COUNT_DIA : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Recupera los dias no laborables mediante una fecha
        /// de acuerdo a los filtros enviados como parametros.
        /// Almacenado(SP_SEARCH_DIAS_NO_LABORABLES_FECHA); Metodo="Search";
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<DiaNoLaborableDto> SEARCH_DIAS_NO_LABORABLES_FECHA(DiaNoLaborableDto dto)
        {
            string _querylog = string.Empty;
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_DIAS_NO_LABORABLES_FECHA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@dFechaProgramada", SqlDbType.DateTime, dto.dFechaProgramada));

                _querylog = "usp_ReadDiaNoLaborableFecha @dFechaProgramada = " + dto.dFechaProgramada.ToShortDateString();

                // This reader is closed here before returning, so the connection is free for the
                // next command.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<DiaNoLaborableDto> listDiaNoLaborable = new List<DiaNoLaborableDto>();
                DiaNoLaborableDto diaNoLaborable;

                while (sqlDataReader.Read())
                {
                    int nIndice = 0;
                    diaNoLaborable = new DiaNoLaborableDto();
                    // Columns are read by position: date first, then description.
                    diaNoLaborable.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlDataReader, nIndice++);
                    diaNoLaborable.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, nIndice++);

                    listDiaNoLaborable.Add(diaNoLaborable);
                }
                sqlDataReader.Close();

                return listDiaNoLaborable;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - SEARCH_DIAS_NO_LABORABLES_FECHA : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// This overload shares the method name but calls usp_ReadDiasNoLaborablesPeriodo. It takes
        /// the start date from the first DTO and the end date from the second, reading only
        /// dFechaProgramada from each.
        /// </summary>
        public List<DiaNoLaborableDto> SEARCH_DIAS_NO_LABORABLES_FECHA(DiaNoLaborableDto dtoFachaInicio, DiaNoLaborableDto dtoFechaFin)
        {
            string _querylog = string.Empty;
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_SEARCH_DIAS_NO_LABORABLES_PERIODO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dtoFachaInicio.dFechaProgramada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dtoFechaFin.dFechaProgramada));

                _querylog = "usp_ReadDiasNoLaborablesPeriodo @p_dFechaInicio = " + dtoFachaInicio.dFechaProgramada.ToShortDateString()
                    + ", @p_dFechaFin = " + dtoFechaFin.dFechaProgramada.ToShortDateString();

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                List<DiaNoLaborableDto> listDiaNoLaborable = new List<DiaNoLaborableDto>();
                DiaNoLaborableDto diaNoLaborable;

                while (sqlDataReader.Read())
                {
                    // Only the date column is mapped, so sDescripcion keeps its default value,
                    // unlike in the single-date search.
                    int nIndice = 0;
                    diaNoLaborable = new DiaNoLaborableDto();
                    diaNoLaborable.dFechaProgramada = DBNullToNotNull.GetDateTime(sqlDataReader, nIndice++);
                    listDiaNoLaborable.Add(diaNoLaborable);
                    diaNoLaborable = null;
                }
                sqlDataReader.Close();

                return listDiaNoLaborable;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - SEARCH_DIAS_NO_LABORABLES_FECHA : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Verifica si la fecha enviada como parametro es un dia no laborable.
        /// Almacenado(SP_VERIFICA_DIANOLABORABLE);
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool VERIFICA_DIA(DiaNoLaborableDto dto)
        {
            bool result = false;
            string _querylog = "";
            try
            {
                SqlCommand sqlCommand = base.GetNewCommand(SP_VERIFICA_DIANOLABORABLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@dFechaProgramada", SqlDbType.DateTime, dto.dFechaProgramada));

                _querylog = "usp_ReadValidaDiaNoLaborable @dFechaProgramada=" + dto.dFechaProgramada.ToShortDateString();

                // Convert.ToBoolean maps a numeric scalar so that nonzero is true: 1 gives true
                // and 0 gives false. A null result, as when no rows come back, gives false.
                result = Convert.ToBoolean(sqlCommand.ExecuteScalar());
                return result;
            }
            catch (Exception ex)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - VERIFICA_DIA :" + _querylog + " | Error : " + ex.Message);
                throw ex;
            }
        }

        public int GET_DIA_NO_LABORABLE_DEL_AÑO(DiaNoLaborableDto dto)
        {
            string _querylog = "";
            try
            {
                // Calls a scalar SQL function through a text command instead of a stored
                // procedure; the date is bound as a parameter, not concatenated into the SQL.
                SqlCommand sqlCommand = base.GetNewCommand("Select dbo.fDiaLaborableDeAnio(@p_cFecha)");
                sqlCommand.CommandType = CommandType.Text;
                // The date is sent as VarChar text in day/month/four-digit-year order, so the
                // fifth of March starts with "05/03". The "/" in the pattern is replaced by the
                // current culture's date separator, and the function receives the resulting
                // string.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cFecha", SqlDbType.VarChar, dto.dFechaProgramada.ToString("dd/MM/yyyy")));
                
                _querylog = "Select dbo.fDiaLaborableDeAnio ('" + dto.dFechaProgramada.ToString("dd/MM/yyyy") + "')";

                int res = 0;
                // Convert.ToInt32 gives 0 when the scalar result is null.
                res = Convert.ToInt32(sqlCommand.ExecuteScalar());
                return res;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - GET_DIA_NO_LABORABLE_DEL_AÑO : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public DateTime GET_SIGUIENTE_DIA_LABORABLE(DateTime fecha)
        {
            string _querylog = string.Empty;
            // When the procedure returns no rows, DateTime.MinValue is returned rather than an
            // exception being thrown.
            DateTime siguiente = DateTime.MinValue;
            try
            {

                SqlCommand sqlCommand = base.GetNewCommand(SP_GET_SIGUIENTE_DIA_LABORABLE);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@dFecha", SqlDbType.DateTime, fecha));

                _querylog = "usp_BuscarSiguienteDiaHabil @dFecha = " + fecha.ToShortDateString();

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();

                while (sqlDataReader.Read())
                {
                    // If several rows come back, each overwrites siguiente and the last one wins.
                    // The column is read by the name SiguienteDiaLaorable, so the procedure must
                    // return a column with exactly that name.
                    siguiente = Convert.ToDateTime(sqlDataReader["SiguienteDiaLaorable"]);
                }
                sqlDataReader.Close();

                return siguiente;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DiaNoLaborableDao - SP_GET_SIGUIENTE_DIA_LABORABLE : " + _querylog + " | Error: " + ex.Message);
                throw ex;
            }
        }

        #endregion
    }
}
