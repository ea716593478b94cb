/*
 * Wraps three stored procedures over dose rows identified by vaccine key, dose key and
 * vaccination-scheme number. The count check and the insert bind DosisDto fields as typed input
 * parameters on a command from the base class. The sync read maps each returned row back into a
 * DosisDto. As in DocumentosNinoDao, each method first writes a readable copy of the call into
 * sentencia, logs it with the message of any SqlException, and rethrows.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class DosisDao : AbstractDao
    {
        private const string SP_COUNT_EXISTS_DOSIS = "usp_ReadDosisCount";
        private const string SP_INSERT_DOSIS = "usp_CreateDosis";
        private const string SP_GET_DOSIS_SYNC = "usp_ReadSyncDosis";

        public DosisDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns the count procedure's scalar as a long. A missing row (null from ExecuteScalar)
        /// becomes 0 through Convert.ToInt64, so a caller can compare the result with 0 before
        /// calling INSERT_DOSIS.
        /// </summary>
        public long COUNT_EXISTS_DOSIS(DosisDto dto)
        {
            string sentencia = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_COUNT_EXISTS_DOSIS);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                command.Parameters.Add(NewInputParameter("@p_cCveDosis", SqlDbType.VarChar, dto.sCveDosis));
                // The count uses only vaccine, dose and scheme, not siMeses, so two doses that
                // differ only in months count as the same row.
                command.Parameters.Add(NewInputParameter("@p_iCveEsquemaVacunacion", SqlDbType.Int, dto.iCveEsquemaVacunacion));

                // Only the two string keys get the null check; the scheme number is concatenated
                // as is.
                sentencia = "usp_ReadDosisCount @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis) + ", @p_iCveEsquemaVacunacion = " + (dto.iCveEsquemaVacunacion);

                long retorno = 0;
                retorno = Convert.ToInt64(command.ExecuteScalar());

                return retorno;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DosisDao - COUNT_EXISTS_DOSIS : " + sentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        public bool INSERT_DOSIS(DosisDto dto)
        {
            string sentencia = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_INSERT_DOSIS);
                command.CommandType = System.Data.CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@p_cCveVacuna", SqlDbType.VarChar, dto.sCveVacuna));
                command.Parameters.Add(NewInputParameter("@p_cCveDosis", SqlDbType.VarChar, dto.sCveDosis));
                // Months go out as SmallInt, matching the GetInt16 read in ObtenerDosisSync.
                command.Parameters.Add(NewInputParameter("@p_iMeses", SqlDbType.SmallInt, dto.siMeses));
                command.Parameters.Add(NewInputParameter("@p_iCveEsquemaVacunacion", SqlDbType.Int, dto.iCveEsquemaVacunacion));


                sentencia = "usp_CreateDosis @p_cCveVacuna = " + (dto.sCveVacuna == null ? "null" : dto.sCveVacuna) + ", @p_cCveDosis = " + (dto.sCveDosis == null ? "null" : dto.sCveDosis) + ", @p_iMeses = " + dto.siMeses + ", @p_iCveEsquemaVacunacion = " + dto.iCveEsquemaVacunacion;

                 
                bool registerOk = false;

                // true here means only that no exception occurred; the affected-row count is
                // discarded.
                command.ExecuteNonQuery();
                registerOk = true;

                return registerOk;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DosisDao - INSERT_DOSIS : " + sentencia + " | Error: " + ex.Message);
                throw ex;
            }
        }
        /// <summary>
        /// Maps columns by position: 0 vaccine key, 1 dose key, 2 months read as Int16, 3 scheme
        /// number read as int. The procedure must return them in that order and with those types.
        /// No rows gives an empty list.
        /// </summary>
        public List<DosisDto> ObtenerDosisSync()
        {
            string sentencia = "";
            SqlCommand command = this.GetNewCommand(SP_GET_DOSIS_SYNC);
            command.CommandType = System.Data.CommandType.StoredProcedure;
            sentencia = SP_GET_DOSIS_SYNC;
            SqlDataReader reader = null;
            try
            {
                reader = command.ExecuteReader();
                List<DosisDto> editList = new List<DosisDto>();
                while (reader.Read())
                {
                    DosisDto dto;
                    int indice = 0;
                    dto = new DosisDto();
                    dto.sCveVacuna = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCveDosis = DBNullToNotNull.GetString(reader, indice++);
                    dto.siMeses = DBNullToNotNull.GetInt16(reader, indice++);
                    dto.iCveEsquemaVacunacion = DBNullToNotNull.GetInt(reader, indice++);
                    editList.Add(dto);
                }
                return editList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("DosisDao - SP_GET_DOSIS_SYNC : " + sentencia + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // Closing the reader in finally frees the connection for the next command, whether
                // the read succeeded or threw.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }
    }
}
