/*
 * Runs two stored procedures on Dosis data, a count and an insert, both keyed by vaccine code,
 * dose code and scheme id. Each method binds DTO fields as named input parameters and then
 * executes the command. A text rendering of the call is built only so that a SqlException can be
 * logged before it is rethrown.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class DosisDao : AbstractDao
    {
        /// <summary>
        /// Sent as command text with CommandType.StoredProcedure, so it must name an existing
        /// procedure whose parameter names match the ones bound below.
        /// </summary>
        private const String SP_COUNT_EXISTS_DOSIS = "usp_ReadDosisCount";

        private const String SP_INSERT_DOSIS = "usp_CreateDosis";

        /// <summary>
        /// Constructor Transaccional
        /// </summary>
        public DosisDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Returns the procedure's scalar as a long. Convert.ToInt64 turns a null scalar, which is
        /// what ExecuteScalar gives when no row is selected, into 0.
        /// </summary>
        public long COUNT_EXISTS_DOSIS(DosisDto dto)
        {
            String query = "";
            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_EXISTS_DOSIS);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEsquemaVacunacion", System.Data.SqlDbType.Int, dto.iCveEsquemaVacunacion));

                // This text is never sent to the server. Values print unquoted and null fields
                // print as the word null, e.g. ..., @p_cCveDosis = 1, @p_iCveEsquemaVacunacion =
                // null.
                query = "usp_ReadDosisCount @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis) + ", @p_iCveEsquemaVacunacion = " + (dto.iCveEsquemaVacunacion == null ? "null" : dto.iCveEsquemaVacunacion.ToString());

                long count = 0;
                count = Convert.ToInt64(sqlCommand.ExecuteScalar());
                return count;
            }

        catch (SqlException ex)
            {
                // Only a SqlException reaches this log; any other exception leaves the method
                // without a log line.
                CommonLogger.EscribeLog("DosisDao - COUNT_EXISTS_DOSIS : " + query + " | Error: " + ex.Message);
                throw ex;
            }

        }

        /// <summary>
        /// Returns true whenever the procedure runs without throwing, so the result is never false;
        /// a failure arrives as the rethrown SqlException.
        /// </summary>
        public Boolean INSERT_DOSIS(DosisDto dto)
        {
            String query = "";
            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_DOSIS);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDosis", System.Data.SqlDbType.VarChar, dto.sCveDosis));
                // Months are bound as SmallInt, so the value must lie in -32768..32767.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMeses", System.Data.SqlDbType.SmallInt, dto.siMeses));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEsquemaVacunacion", System.Data.SqlDbType.Int, dto.iCveEsquemaVacunacion));
                query = "usp_CreateDosis @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis) + ", @p_iMeses = " + (dto.siMeses == null ? "null" : dto.siMeses.ToString()) + ", @p_iCveEsquemaVacunacion = " + (dto.iCveEsquemaVacunacion == null ? "null" : dto.iCveEsquemaVacunacion.ToString());
                Boolean retorno = false;
                sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DosisDao - INSERT_DOSIS : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

    }
}
