/*
 * Records and looks up changes to a child's registration date through two stored procedures, on
 * the caller's connection and transaction. The insert stores the previous date, the new date and
 * the change date for a CURP. The lookup takes a CURP and a new date and returns the previous date
 * stored for that pair, but only when exactly one row matches. Failures are logged and the
 * SqlException is rethrown.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;

namespace BELDETOR.Dao
{
    public class HistorialFechaInscripcionDao : AbstractDao
    {
        private const string SP_INSERT_HISTORIAL_FECHA_INSCRIPCION = "usp_CreateHistorialFechaInscripcion";
        private const string SP_GET_FECHA_INSC_ANTERIOR = "usp_ReadhistorialfechainscripcionFecha";

        #region Constructor

        public HistorialFechaInscripcionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }
        #endregion

        #region Métodos Específicos

        /// <summary>
        /// All three dates are sent as DateTime, and the method returns true once the insert runs
        /// without an exception.
        /// </summary>
        public bool INSERT_HISTORIAL_FECHA_INSCRIPCION(HistorialFechaInscripcionDto dto)
        {
            string sqlCad = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_HISTORIAL_FECHA_INSCRIPCION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInscripcionAnterior", SqlDbType.DateTime, dto.dFechaInscripcionAnterior));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInscripcionNueva", SqlDbType.DateTime, dto.dFechaInscripcionNueva));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaCambio", SqlDbType.DateTime, dto.dFechaCambio));

                // The dates are logged with ToShortDateString, which drops the time part and
                // follows the current culture's date format, so the log can show a different
                // layout than the values actually sent.
                sqlCad = "usp_CreateHistorialFechaInscripcion @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) +
                        ", @p_dFechaInscripcionAnterior = " + dto.dFechaInscripcionAnterior.ToShortDateString() +
                        ", @p_dFechaInscripcionNueva = " + dto.dFechaInscripcionNueva.ToShortDateString() +
                        ", @p_dFechaCambio = " + dto.dFechaCambio.ToShortDateString();

                bool response = false;
                cmd.ExecuteNonQuery();
                response = true;
                return response;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("HistorialFechaInscripcionDao - INSERT_HISTORIAL_FECHA_INSCRIPCION : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Every returned row overwrites the same oResponse, so with several rows only the last
        /// previous date would be kept, but count then turns the result into null.
        /// </summary>
        public HistorialFechaInscripcionDto GET_FECHA_INSC_ANTERIOR(HistorialFechaInscripcionDto dto)
        {
            string sqlCad = "";
            try
            {
                HistorialFechaInscripcionDto response = null;

                SqlCommand cmd = GetNewCommand(SP_GET_FECHA_INSC_ANTERIOR);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // The new registration date is declared VarChar here, while the insert sends the
                // same field as DateTime.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInscripcionNueva", SqlDbType.VarChar, dto.dFechaInscripcionNueva));

                int count = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                HistorialFechaInscripcionDto oResponse = new HistorialFechaInscripcionDto();

                while (reader.Read())
                {
                    int i = 0;
                    oResponse.dFechaInscripcionAnterior = DBNullToNotNull.GetDateTime(reader, i++);
                    count = count + 1;
                }
                reader.Close();
                // Exactly one row returns the DTO holding the previous date; zero rows or, for
                // example, two rows give count 0 or 2 and return null, so callers must handle null
                // as no unique prior date.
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
                CommonLogger.EscribeLog("HistorialFechaInscripcionDao - GET_FECHA_INSC_ANTERIOR : "
                                        + sqlCad + " | Error: " + e.Message);
                throw e;
            }
        }

        #endregion

    }
}
