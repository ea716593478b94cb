/*
 * Reads and writes Pca_NinoTipoLacteoDto records keyed by sCURPNino through six stored procedures.
 * They list all records, look up one child's bottle count and total ration, count matches for a
 * CURP, and insert, update and delete. Every method runs one procedure on the connection and
 * transaction given to AbstractDao and builds a call string for logging only. On SqlException each
 * method logs that string with the message and rethrows the same exception object; other
 * exceptions pass through unlogged. No method here checks existence before inserting or updating,
 * so callers must do that themselves.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_NinoTipoLacteoDao : AbstractDao
    {
        private const String SP_SEARCH_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_ReadNinoFormulaLecheMaterna";
        private const String SP_GET_TOMAS_RACION_BY_CURP = "usp_Pca_ReadTomasRacionNino";
        private const String SP_COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_ReadNinoFormulaLecheMaternaExists";
        private const String SP_INSERT_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_CreateNinoFormulaLecheMaterna";
        private const String SP_UPDATE_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_UpdateNinoFormulaLecheMaterna";
        private const String SP_DELETE_NINO_FORMULA_LECHE_MATERNA = "usp_Pca_DeleteNinoFormulaLecheMaterna";

        public Pca_NinoTipoLacteoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Sends no parameters and maps each row into an extended DTO; if there are no rows, the
        /// result is an empty list.
        /// </summary>
        public List<Pca_NinoTipoLacteoExtendedDto> SEARCH_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_NINO_FORMULA_LECHE_MATERNA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                query = SP_SEARCH_NINO_FORMULA_LECHE_MATERNA;

                SqlDataReader reader = cmd.ExecuteReader();
                List<Pca_NinoTipoLacteoExtendedDto> list = new List<Pca_NinoTipoLacteoExtendedDto>();
                while (reader.Read())
                {
                    Pca_NinoTipoLacteoExtendedDto element;
                    int i = 0;
                    // Six columns are read by position in this order: sCURPNino, sNombreNino,
                    // sNombreLacteo, sDescSala, iTotalRacion, iNumeroBiberones. The four base
                    // fields are written through a cast to Pca_NinoTipoLacteoDto, and the other
                    // two on the extended type.
                    element = new Pca_NinoTipoLacteoExtendedDto();
                    ((Pca_NinoTipoLacteoDto)element).sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    element.sNombreNino = DBNullToNotNull.GetString(reader, i++);
                    ((Pca_NinoTipoLacteoDto)element).sNombreLacteo = DBNullToNotNull.GetString(reader, i++);
                    element.sDescSala = DBNullToNotNull.GetString(reader, i++);
                    ((Pca_NinoTipoLacteoDto)element).iTotalRacion = DBNullToNotNull.GetInt(reader, i++);
                    ((Pca_NinoTipoLacteoDto)element).iNumeroBiberones = DBNullToNotNull.GetInt(reader, i++);
                    list.Add(element);
                }
                // Closed before returning so the connection can run the next command.
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - SEARCH_NINO_FORMULA_LECHE_MATERNA : "
                    + query + " | Error: " + ex.Message);
                // Rethrows the caught SqlException after logging, so callers can still catch it by
                // type.
                throw ex;
            }
        }

        /// <summary>
        /// Looks up one child's bottle count and total ration by sCURPNino and returns a new DTO
        /// holding only those two fields, or null.
        /// </summary>
        public Pca_NinoTipoLacteoDto GET_TOMAS_RACION_BY_CURP(Pca_NinoTipoLacteoDto dto)
        {
            String query = "";
            try
            {
                Pca_NinoTipoLacteoDto dtoResult = null;
                SqlCommand cmd = GetNewCommand(SP_GET_TOMAS_RACION_BY_CURP);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                query = SP_GET_TOMAS_RACION_BY_CURP + " @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);
                int count = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                Pca_NinoTipoLacteoDto element = new Pca_NinoTipoLacteoDto();
                // Every row overwrites the same element and increments count, so after the loop
                // element holds the last row's values.
                while (reader.Read())
                {
                    int i = 0;
                    // iNumeroBiberones must be the first column and iTotalRacion the second;
                    // swapping them in the procedure would silently swap the values.
                    element.iNumeroBiberones = DBNullToNotNull.GetInt(reader, i++);
                    element.iTotalRacion = DBNullToNotNull.GetInt(reader, i++);
                    count++;
                }
                reader.Close();
                // Only a single row is accepted. With no rows count is 0, and with two rows for
                // the same CURP it is 2; both cases return null, even though element holds data in
                // the second.
                if (count == 1)
                    dtoResult = element;
                else
                    dtoResult = null;
                return dtoResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - GET_TOMAS_RACION_BY_CURP : "
                    + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the first column of the procedure's first row as an int. ExecuteScalar gives
        /// null when there are no rows, and Convert.ToInt32(null) yields 0, so an empty result
        /// counts as not existing.
        /// </summary>
        public int COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                // Unlike the other methods, this log text shows an empty CURP as empty text rather
                // than as null.
                query = SP_COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA + " @p_cCURPNino = "
                    + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                int count = 0;
                count = Convert.ToInt32(cmd.ExecuteScalar());
                return count;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA : "
                    + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserts the CURP, total ration and bottle count and returns true once the call
        /// completes; an insert rejected by the database raises SqlException rather than returning
        /// false.
        /// </summary>
        public bool INSERT_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_NINO_FORMULA_LECHE_MATERNA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iTotalRacion", System.Data.SqlDbType.Int, dto.iTotalRacion));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", System.Data.SqlDbType.Int, dto.iNumeroBiberones));
                query = SP_INSERT_NINO_FORMULA_LECHE_MATERNA + " @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino)
                    + ", @p_iTotalRacion = " + dto.iTotalRacion.ToString()
                    + ", @p_iNumeroBiberones = " + dto.iNumeroBiberones.ToString();
                Boolean result = false;
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - INSERT_NINO_FORMULA_LECHE_MATERNA : "
                    + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Updates the record for the CURP, including sNombreLacteo, which the insert does not
        /// send; true only means the call finished, even if no row matched.
        /// </summary>
        public bool UPDATE_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_NINO_FORMULA_LECHE_MATERNA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cNombreLacteo", System.Data.SqlDbType.VarChar, dto.sNombreLacteo));
                cmd.Parameters.Add(NewInputParameter("@p_iTotalRacion", System.Data.SqlDbType.Int, dto.iTotalRacion));
                cmd.Parameters.Add(NewInputParameter("@p_iNumeroBiberones", System.Data.SqlDbType.Int, dto.iNumeroBiberones));
                query = SP_UPDATE_NINO_FORMULA_LECHE_MATERNA + " @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino)
                    + ", @p_cNombreLacteo = " + (string.IsNullOrEmpty(dto.sNombreLacteo) ? "null" : dto.sNombreLacteo)
                    + ", @p_iTotalRacion = " + dto.iTotalRacion.ToString()
                    + ", @p_iNumeroBiberones = " + dto.iNumeroBiberones.ToString();
                Boolean result = false;
                int rowCount = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - UPDATE_NINO_FORMULA_LECHE_MATERNA : "
                    + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes by CURP and returns true when the call completes, whether or not a row was
        /// removed.
        /// </summary>
        public bool DELETE_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto dto)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_NINO_FORMULA_LECHE_MATERNA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", System.Data.SqlDbType.VarChar, dto.sCURPNino));
                query = SP_DELETE_NINO_FORMULA_LECHE_MATERNA + " @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino);
                Boolean result = false;
                cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_NinoTipoLacteoDao - DELETE_NINO_FORMULA_LECHE_MATERNA : "
                    + query + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
