/*
 * Reads and updates sala records through stored procedures, one public method per procedure
 * constant. Each method gets a command from GetNewCommand, adds its input parameters, executes it
 * and copies the reader's columns by position into NumeroSalaDto or NumeroSalaExtendedDto objects.
 * The single-record lookups return a DTO only when exactly one row comes back, and the list
 * searches return an empty list when nothing matches. On a SqlException most methods log a
 * readable text of the call held in lQuery, then rethrow.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class NumeroSalaDao : AbstractDao
    {

        #region SP's

        /// <summary>
        /// Each procedure name is used by exactly one method below. Several methods also repeat the
        /// same name by hand inside their lQuery text, so a rename must be made in both places.
        /// </summary>
        private const string SP_GET_NOMBRE_SALA_BY_CLAVE = "usp_ReadNumeroSalaDesc";
        private const string SP_GET_DESC_SALA_BY_CVE = "usp_ReadNumeroSala";
        private const string SP_SEARCH_DATOS_REPORTE_CTRL_NUTRICION = "usp_ReadSalaNumerosSala";
        private const string SP_GET_MIN_MAX_SALA = "usp_ReadMinMaxNumerosSala";
        private const string SP_GET_CVE_NUM_SALA_BY_DESC = "usp_ReadNumerosSalaCve";
        private const string SP_GET_EDAD_MINIMA_BY_CVE_NUM_SALA = "usp_ReadEdadMinimaSala";
        private const string SP_UPDATE_NUMERO_SALA_EDAD_MINIMA = "usp_UpdateNumerosSalaEdadMinima";
        private const string SP_SEARCH_DATOS_CBO_PREESCOLAR = "usp_ReadSalaCmbCambioSala";

        #endregion

        #region Constructors

        /// <summary>
        /// The caller's connection and transaction go to AbstractDao. Nothing in this class commits
        /// or rolls back, so the caller controls the transaction around these calls.
        /// </summary>
        public NumeroSalaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        #endregion

        #region Public Methods

        /// <summary>
        /// Looks up the clave and description of one sala by its clave. With no rows lDto stays
        /// null. With two or more rows lDto would hold the last row, but the lRetrieved check below
        /// still turns the result into null.
        /// </summary>
        public NumeroSalaDto GET_NOMBRE_SALA_BY_CLAVE(NumeroSalaDto dto)
        {
            String lQuery = "";

            try
            {
                NumeroSalaDto dtoR = null;

                SqlCommand lSqlCommand = GetNewCommand(SP_GET_NOMBRE_SALA_BY_CLAVE);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                // Text for the log only; the value actually sent is the parameter added above. A
                // null clave is written as the word null, and a clave of A1 logs as
                // "usp_ReadNumeroSalaDesc @p_cCveNumeroSala = A1".
                lQuery = "usp_ReadNumeroSalaDesc @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);

                int lRetrieved = 0;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                NumeroSalaDto lDto = null;
                while (lSqlDataReader.Read())
                {
                    // Columns are read by position through lIndex, so the procedure must return
                    // the clave first and the description second. Reordering its SELECT would swap
                    // the two fields without any error.
                    int lIndex = 0;
                    lDto = new NumeroSalaDto();
                    lDto.sCveNumeroSala = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lRetrieved++;
                }
                lSqlDataReader.Close();
                // Only a single match counts as found. Callers get null both when nothing matched
                // and when the clave matched several rows, and must test for it.
                if (lRetrieved == 1) dtoR = lDto;
                else dtoR = null;
                return dtoR;
            }
            catch (SqlException e)
            {
                // The call text and SQL message are logged before the same exception is rethrown.
                // Only SqlException is caught, so other exceptions pass through without a log
                // entry.
                CommonLogger.EscribeLog("NumeroSalaDao - GET_NOMBRE_SALA_BY_CLAVE : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Follows the same single-row pattern as GET_NOMBRE_SALA_BY_CLAVE but fills only
        /// sDescripcion. The returned DTO does not carry the clave back, so callers must keep their
        /// own copy.
        /// </summary>
        public NumeroSalaDto GET_DESC_SALA_BY_CVE(NumeroSalaDto dto)
        {
            String lQuery = "";

            try
            {
                NumeroSalaDto dtoR = null;

                SqlCommand lSqlCommand = GetNewCommand(SP_GET_DESC_SALA_BY_CVE);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                lQuery = "usp_ReadNumeroSala @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);

                int lRetrieved = 0;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                NumeroSalaDto lDto = null;
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    lDto = new NumeroSalaDto();
                    lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lRetrieved++;
                }
                lSqlDataReader.Close();
                if (lRetrieved == 1) dtoR = lDto;
                else dtoR = null;
                return dtoR;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_DESC_SALA_BY_CVE : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Returns one NumeroSalaExtendedDto per row that the procedure yields for the given unidad
        /// and delegación. When no rows match, the result is an empty list rather than null.
        /// </summary>
        public List<NumeroSalaExtendedDto> SEARCH_DATOS_REPORTE_CTRL_NUTRICION(NumeroSalaExtendedDto dto)
        {
            String lQuery = "";

            try
            {
                SqlCommand lSqlCommand = GetNewCommand(SP_SEARCH_DATOS_REPORTE_CTRL_NUTRICION);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                lSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));

                // Either parameter shows as null in the log when it is null. For example, unidad
                // 12 with no delegación logs "... @p_cCveNumeroUnidad = 12, @p_cCveDelegacion =
                // null".
                lQuery = "usp_ReadSalaNumerosSala @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                         ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<NumeroSalaExtendedDto> lList = new List<NumeroSalaExtendedDto>();
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    NumeroSalaExtendedDto lDto = new NumeroSalaExtendedDto();

                    // Twelve columns are read strictly in this order, ending at sCveRegimen, and a
                    // column added or moved in the procedure shifts every later field. Capacity
                    // and both ages are read with GetInt and the rest with GetString.
                    lDto.sCveNumeroSalaS = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sCveNumeroUnidad = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sCveDelegacion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.iCapacidad = DBNullToNotNull.GetInt(lSqlDataReader, lIndex++);
                    lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sCveNumeroSala = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sDescripcionCorta = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.iEdadMinima = DBNullToNotNull.GetInt(lSqlDataReader, lIndex++);
                    lDto.sUnidadEdadMinima = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.iEdadMaxima = DBNullToNotNull.GetInt(lSqlDataReader, lIndex++);
                    lDto.sUnidadMaxmia = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sCveRegimen = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);

                    lList.Add(lDto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - SEARCH_DATOS_REPORTE_CTRL_NUTRICION : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Reads one sala record chosen by the procedure from a flag. The bool is sent as a Bit,
        /// and Convert.ToString writes it to the log as True or False. As in the other lookups,
        /// anything other than exactly one row gives null.
        /// </summary>
        public NumeroSalaDto GET_MIN_MAX_SALA(bool dto)
        {
            String lQuery = "";

            try
            {
                NumeroSalaDto dtoR = null;

                SqlCommand lSqlCommand = GetNewCommand(SP_GET_MIN_MAX_SALA);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_iPrimerSala", SqlDbType.Bit, dto));

                lQuery = "usp_ReadMinMaxNumerosSala @p_iPrimerSala = " + Convert.ToString(dto);

                int lRetrieved = 0;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                NumeroSalaDto lDto = null;
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    lDto = new NumeroSalaDto();
                    // Reads the same eight columns, in the same order, as the last eight read by
                    // SEARCH_DATOS_REPORTE_CTRL_NUTRICION. It does not read that method's leading
                    // sala, unidad, delegación and capacity columns.
                    lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sCveNumeroSala = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sDescripcionCorta = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.iEdadMinima = DBNullToNotNull.GetInt(lSqlDataReader, lIndex++);
                    lDto.sUnidadEdadMinima = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.iEdadMaxima = DBNullToNotNull.GetInt(lSqlDataReader, lIndex++);
                    lDto.sUnidadMaxmia = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sCveRegimen = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lRetrieved++;
                }
                lSqlDataReader.Close();
                if (lRetrieved == 1) dtoR = lDto;
                else dtoR = null;
                return dtoR;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_MIN_MAX_SALA : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Works in reverse: finds the clave of a sala from its description, sent as VarChar. A
        /// description shared by two rows gives null because of the exactly-one-row rule.
        /// </summary>
        public NumeroSalaDto GET_CVE_NUM_SALA_BY_DESC(NumeroSalaDto dto)
        {
            String lQuery = "";

            try
            {
                NumeroSalaDto dtoR = null;

                SqlCommand lSqlCommand = GetNewCommand(SP_GET_CVE_NUM_SALA_BY_DESC);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                int lRetrieved = 0;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                NumeroSalaDto lDto = null;
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    lDto = new NumeroSalaDto();
                    lDto.sCveNumeroSala = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lRetrieved++;
                }
                lSqlDataReader.Close();
                if (lRetrieved == 1) dtoR = lDto;
                else dtoR = null;
                return dtoR;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_CVE_NUM_SALA_BY_DESC : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Reads the minimum age of one sala by clave. This column is read with GetSmallInt, while
        /// the other methods read iEdadMinima with GetInt, so this procedure's column is expected
        /// in its smallint form.
        /// </summary>
        public NumeroSalaDto GET_EDAD_MINIMA_BY_CVE_NUM_SALA(NumeroSalaDto dto)
        {
            String lQuery = "";

            try
            {
                NumeroSalaDto dtoR = null;

                SqlCommand lSqlCommand = GetNewCommand(SP_GET_EDAD_MINIMA_BY_CVE_NUM_SALA);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                int lRetrieved = 0;

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                NumeroSalaDto lDto = null;
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    lDto = new NumeroSalaDto();
                    lDto.iEdadMinima = DBNullToNotNull.GetSmallInt(lSqlDataReader, lIndex++);
                    lRetrieved++;
                }
                lSqlDataReader.Close();
                if (lRetrieved == 1) dtoR = lDto;
                else dtoR = null;
                return dtoR;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_EDAD_MINIMA_BY_CVE_NUM_SALA : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Runs the update with iEdadMinima sent as SmallInt. The method returns true whenever
        /// ExecuteNonQuery returns, whatever the row count. A SqlException is logged and rethrown
        /// instead of being turned into false.
        /// </summary>
        public bool UPDATE_NUMERO_SALA_EDAD_MINIMA(NumeroSalaExtendedDto dto)
        {
            String lQuery = "";

            try
            {
                SqlCommand lSqlCommand = GetNewCommand(SP_UPDATE_NUMERO_SALA_EDAD_MINIMA);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_iEdadMinima", SqlDbType.SmallInt, dto.iEdadMinima));

                bool lRetrieved = false;
                int iRowsAffected = lSqlCommand.ExecuteNonQuery();
                lRetrieved = true;
                return lRetrieved;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - UPDATE_NUMERO_SALA_EDAD_MINIMA : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        public List<NumeroSalaDto> SEARCH_DATOS_CBO_PREESCOLAR(NumeroSalaExtendedDto dto)
        {
            String lQuery = "";

            try
            {
                SqlCommand lSqlCommand = GetNewCommand(SP_SEARCH_DATOS_CBO_PREESCOLAR);
                lSqlCommand.CommandType = CommandType.StoredProcedure;

                lSqlCommand.Parameters.Add(NewInputParameter("@p_iMeses", SqlDbType.SmallInt, dto.iMes));

                SqlDataReader lSqlDataReader = lSqlCommand.ExecuteReader();
                List<NumeroSalaDto> lList = new List<NumeroSalaDto>();
                while (lSqlDataReader.Read())
                {
                    int lIndex = 0;
                    // Each item is created as a NumeroSalaExtendedDto but stored as NumeroSalaDto,
                    // and only the two base fields are filled. Callers that downcast get every
                    // extended field left at its default.
                    NumeroSalaDto lDto = new NumeroSalaExtendedDto();

                    lDto.sCveNumeroSala = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);
                    lDto.sDescripcion = DBNullToNotNull.GetString(lSqlDataReader, lIndex++);

                    lList.Add(lDto);
                }
                lSqlDataReader.Close();
                return lList;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - SEARCH_DATOS_CBO_PREESCOLAR : " + lQuery + " | Error: " + e.Message);
                throw e;
            }
        }

        #endregion
    }
}
