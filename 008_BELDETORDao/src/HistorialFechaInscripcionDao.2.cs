/*
 * Data access for the enrolment-date history, through two stored procedures run on the connection
 * and transaction handed to the constructor. The insert sends all four dates of a change record
 * and reports success by returning true. The lookup sends the child key and new date, and returns
 * the previous enrolment date only when the procedure yields exactly one row. Both methods log a
 * SqlException with the method name before rethrowing it, so callers still see the failure.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class HistorialFechaInscripcionDao : AbstractDao
    {
        #region SP:

        /// <summary>
        /// Stored procedure that stores one enrolment-date change; its parameters are the child key
        /// and three dates.
        /// </summary>
        private const string SP_INSERT_HISTORIAL_FECHA_INSCRIPCION = "usp_CreateHistorialFechaInscripcion";
        /// <summary>
        /// Stored procedure that returns the earlier enrolment date for a child key and a new date.
        /// </summary>
        private const string SP_GET_FECHA_INSC_ANTERIOR = "usp_ReadhistorialfechainscripcionFecha";

        #endregion SP:

        #region Constructores:

        /// <summary>
        /// The caller supplies and owns the connection and transaction. Nothing in this class
        /// opens, commits or closes them.
        /// </summary>
        public HistorialFechaInscripcionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion Constructores:

        #region Metodos:

        /// <summary>
        /// Inserts one history row from the DTO. It returns true once the procedure runs without
        /// error, and otherwise the exception propagates, so false is never returned.
        /// </summary>
        public bool INSERT_HISTORIAL_FECHA_INSCRIPCION(HistorialFechaInscripcionDto dto)
        {
            string sSql = "";

            try
            {
                SqlCommand comando = GetNewCommand(SP_INSERT_HISTORIAL_FECHA_INSCRIPCION);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFechaInscripcionAnterior", SqlDbType.DateTime, dto.dFechaInscripcionAnterior));
                comando.Parameters.Add(NewInputParameter("@p_dFechaInscripcionNueva", SqlDbType.DateTime, dto.dFechaInscripcionNueva));
                comando.Parameters.Add(NewInputParameter("@p_dFechaCambio", SqlDbType.DateTime, dto.dFechaCambio));

                // Builds a readable copy of the call for the error log only; the command itself
                // uses the parameters above. The three dates are DateTime values, so
                // ToShortDateString is called on them directly and follows the current culture's
                // date format.
                sSql = "usp_CreateHistorialFechaInscripcion @p_cCurpNino = " + (dto.sCURPNino != null ? dto.sCURPNino : "null") + ", @p_dFechaInscripcionAnterior = " + dto.dFechaInscripcionAnterior.ToShortDateString() + ", @p_dFechaInscripcionNueva = " + dto.dFechaInscripcionNueva.ToShortDateString() + ", @p_dFechaCambio = " + dto.dFechaCambio.ToShortDateString();

                bool bRetorno = false;

                // The affected-row count is ignored, so the result is true even if the procedure
                // writes nothing.
                comando.ExecuteNonQuery();
                bRetorno = true;
                return bRetorno;
            }

            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("HistorialFechaInscripcionDao - INSERT_HISTORIAL_FECHA_INSCRIPCION : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }


        /// <summary>
        /// Looks up the previous enrolment date for the DTO's child key and new date. It returns a
        /// new DTO in which only dFechaInscripcionAnterior is filled, never the input object.
        /// </summary>
        public HistorialFechaInscripcionDto GET_FECHA_INSC_ANTERIOR(HistorialFechaInscripcionDto dto)
        {
            string sSql = "";

            try
            {
                HistorialFechaInscripcionDto oRetorno = null;

                SqlCommand comando = GetNewCommand(SP_GET_FECHA_INSC_ANTERIOR);
                comando.CommandType = CommandType.StoredProcedure;


                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFechaInscripcionNueva", SqlDbType.VarChar, dto.dFechaInscripcionNueva));

                int iContador = 0;

                SqlDataReader oReader = comando.ExecuteReader();
                HistorialFechaInscripcionDto oDto = new HistorialFechaInscripcionDto();

                // Every row overwrites the same oDto, and iContador counts the rows so the
                // single-row check below can reject other counts.
                while (oReader.Read())
                {
                    int iCampo = 0;
                    oDto.dFechaInscripcionAnterior = DBNullToNotNull.GetDateTime(oReader, iCampo++);

                    iContador++;
                }

                oReader.Close();

                // Zero rows or more than one row give null. For example, two rows leave iContador
                // at 2, so the DTO holding the last row is discarded.
                oRetorno = iContador == 1 ? oDto : null;

                return oRetorno;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("HistorialFechaInscripcionDao - GET_FECHA_INSC_ANTERIOR : " + sSql + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        #endregion Metodos:
    }
}
