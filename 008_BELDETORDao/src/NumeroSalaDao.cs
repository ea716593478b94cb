/*
 * Reads and updates room-number records through stored procedures, using a connection and
 * transaction supplied by the caller. Every method builds a command with GetNewCommand and binds
 * its input parameters. It then either reads the result set by column position into DTOs or runs a
 * non-query. Single-record lookups copy every row into one scratch DTO and return it only when
 * exactly one row came back; list lookups create a new DTO per row. Methods that read close their
 * reader before returning, and a SqlException is written to CommonLogger with the method name and
 * rethrown.
 */
using System;
using System.Collections.Generic;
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

        /// <summary>
        /// Procedure names kept as constants, but the methods below pass the names as literal
        /// strings, so renaming a procedure means editing the literal inside the method that calls
        /// it.
        /// </summary>
        private const string SP_GET_NOMBRE_SALA_BY_CLAVE = "usp_ReadNumeroSalaDesc";

        private const string SP_GET_DESC_SALA_BY_CVE = "usp_ReadNumeroSala";

        private const string SP_SEARCH_DATOS_REPORTE_CTRL_NUTRICION = "usp_ReadSalaNumerosSala";

        private const string SP_GET_MIN_MAX_SALA = "usp_ReadMinMaxNumerosSala";

        private const string SP_GET_CVE_NUM_SALA_BY_DESC = "usp_ReadNumerosSalaCve";

        private const string SP_GET_EDAD_MINIMA_BY_CVE_NUM_SALA = "usp_ReadEdadMinimaSala";

        private const string SP_UPDATE_NUMERO_SALA_EDAD_MINIMA = "usp_UpdateNumerosSalaEdadMinima";
        private const string SP_SEARCH_DATOS_CBO_PREESCOLAR = "usp_ReadSalaCmbCambioSala";


        /// <summary>
        /// The caller's connection and transaction are handed to AbstractDao; nothing in this class
        /// opens, commits, rolls back or closes them, so that stays with the caller.
        /// </summary>
        public NumeroSalaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Looks up a room by dto.sCveNumeroSala and returns a new DTO holding its key and
        /// description, or null when the procedure returns zero rows or more than one; the input
        /// DTO is not modified.
        /// </summary>
        public NumeroSalaDto GET_NOMBRE_SALA_BY_CLAVE(NumeroSalaDto dto)
        {
            string sSQL = "";

            try
            {
                NumeroSalaDto numeroSalaDto = null;

                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadNumeroSalaDesc");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                // Text form of the call, used only in the error log; a null key is written as the
                // word null so the logged line still reads as a complete call.
                sSQL = "usp_ReadNumeroSalaDesc @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);

                int iRowNumber = 0;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                // One scratch DTO is reused across all rows, so after the loop it holds the last
                // row's values; that is why the row count, not the DTO, decides what is returned.
                NumeroSalaDto numeroSalaDtoTmp = new NumeroSalaDto();

                while (dataReader.Read())
                {
                    int offsetColumn = 0;

                    // Columns are read by position, 0 for the key and 1 for the description, so
                    // the procedure's column order must match.
                    numeroSalaDtoTmp.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);

                    iRowNumber++;
                }

                dataReader.Close();

                // Example: one row returns the filled DTO; zero rows return null; two rows also
                // return null, even though the scratch DTO then holds the second row.
                if (iRowNumber == 1)
                    numeroSalaDto = numeroSalaDtoTmp;
                else
                {
                    numeroSalaDto = null;
                }


                return numeroSalaDto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_NOMBRE_SALA_BY_CLAVE : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Same single-row rule as GET_NOMBRE_SALA_BY_CLAVE against a different procedure, but only
        /// the description in column 0 is copied; sCveNumeroSala in the returned DTO is left unset
        /// rather than echoed from the input.
        /// </summary>
        public NumeroSalaDto GET_DESC_SALA_BY_CVE(NumeroSalaDto dto)
        {
            string sSQL = "";

            try
            {
                NumeroSalaDto numeroSalaDto = null;

                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadNumeroSala");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                sSQL = "usp_ReadNumeroSala @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);

                int iRowNumber = 0;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                NumeroSalaDto numeroSalaDtoTmp = new NumeroSalaDto();

                while (dataReader.Read())
                {
                    int offsetColumn = 0;

                    numeroSalaDtoTmp.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);

                    iRowNumber++;
                }

                dataReader.Close();

                if (iRowNumber == 1)
                    numeroSalaDto = numeroSalaDtoTmp;
                else
                {
                    numeroSalaDto = null;
                }


                return numeroSalaDto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_DESC_SALA_BY_CVE : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Lists the rooms for one unit and delegation, taken from dto.sCveNumeroUnidad and
        /// dto.sCveDelegacion; each row becomes a new NumeroSalaExtendedDto, and a result with no
        /// rows gives an empty list, never null.
        /// </summary>
        public List<NumeroSalaExtendedDto> SEARCH_DATOS_REPORTE_CTRL_NUTRICION(NumeroSalaExtendedDto dto)
        {
            String sSQL = "";

            try
            {
                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadSalaNumerosSala");
                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));


                // Both keys are written into the log text, each shown as null when missing.
                sSQL = "usp_ReadSalaNumerosSala @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                List<NumeroSalaExtendedDto> list = new List<NumeroSalaExtendedDto>();

                while (dataReader.Read())
                {
                    NumeroSalaExtendedDto dtoT;
                    int offsetColumn = 0;

                    dtoT = new NumeroSalaExtendedDto();
                    // Twelve columns are read by position 0 to 11, so inserting a column in the
                    // procedure shifts every later field; sCveNumeroSalaS comes from column 0 and
                    // sCveNumeroSala from column 5, two separate values.
                    dtoT.sCveNumeroSalaS = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sCveNumeroUnidad = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sCveDelegacion = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    // Capacity and both ages are read with GetInt, every other column with
                    // GetString.
                    dtoT.iCapacidad = DBNullToNotNull.GetInt(dataReader, offsetColumn++);
                    dtoT.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sDescripcionCorta = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.iEdadMinima = DBNullToNotNull.GetInt(dataReader, offsetColumn++);
                    dtoT.sUnidadEdadMinima = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.iEdadMaxima = DBNullToNotNull.GetInt(dataReader, offsetColumn++);
                    dtoT.sUnidadMaxmia = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    dtoT.sCveRegimen = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    list.Add(dtoT);
                }

                dataReader.Close();
                return list;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - SEARCH_DATOS_REPORTE_CTRL_NUTRICION : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        public NumeroSalaDto GET_MIN_MAX_SALA(bool dto)
        {
            string sSQL = "";

            try
            {
                NumeroSalaDto numeroSalaDto = null;

                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadMinMaxNumerosSala");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iPrimerSala", SqlDbType.Bit, dto));

                // Convert.ToString on a bool writes True or False into the log text.
                sSQL = "usp_ReadMinMaxNumerosSala @p_iPrimerSala = " + Convert.ToString(dto);

                int iRowNumber = 0;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                // Scratch DTO overwritten by every row; only returned when the count below is
                // exactly one.
                NumeroSalaDto numeroSalaDtoTmp = new NumeroSalaDto();

                while (dataReader.Read())
                {
                    int offsetColumn = 0;

                    numeroSalaDtoTmp.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.sDescripcionCorta = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.iEdadMinima = DBNullToNotNull.GetInt(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.sUnidadEdadMinima = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.iEdadMaxima = DBNullToNotNull.GetInt(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.sUnidadMaxmia = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDtoTmp.sCveRegimen = DBNullToNotNull.GetString(dataReader, offsetColumn++);

                    iRowNumber++;
                }

                dataReader.Close();

                if (iRowNumber == 1)
                    numeroSalaDto = numeroSalaDtoTmp;
                else
                {
                    numeroSalaDto = null;
                }


                return numeroSalaDto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_MIN_MAX_SALA : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Finds a room key by its description; only column 0 is copied, and null is returned
        /// unless exactly one row matches, so a description shared by two rooms yields null.
        /// </summary>
        public NumeroSalaDto GET_CVE_NUM_SALA_BY_DESC(NumeroSalaDto dto)
        {
            string sSQL = "";

            try
            {
                NumeroSalaDto numeroSalaDto = null;

                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadNumerosSalaCve");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                int iRowNumber = 0;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                NumeroSalaDto numeroSalaDtoTmp = new NumeroSalaDto();

                while (dataReader.Read())
                {
                    int offsetColumn = 0;

                    numeroSalaDtoTmp.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, offsetColumn++);

                    iRowNumber++;
                }

                dataReader.Close();

                if (iRowNumber == 1)
                    numeroSalaDto = numeroSalaDtoTmp;
                else
                {
                    numeroSalaDto = null;
                }


                return numeroSalaDto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_CVE_NUM_SALA_BY_DESC : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Reads the minimum age of one room by key into iEdadMinima; null is returned unless
        /// exactly one row comes back.
        /// </summary>
        public NumeroSalaDto GET_EDAD_MINIMA_BY_CVE_NUM_SALA(NumeroSalaDto dto)
        {
            string sSQL = "";

            try
            {
                NumeroSalaDto numeroSalaDto = null;

                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadEdadMinimaSala");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                int iRowNumber = 0;

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                NumeroSalaDto numeroSalaDtoTmp = new NumeroSalaDto();

                while (dataReader.Read())
                {
                    int offsetColumn = 0;

                    // Column 0 is read with GetSmallInt, unlike the GetInt reads of the age
                    // columns in the other methods.
                    numeroSalaDtoTmp.iEdadMinima = DBNullToNotNull.GetSmallInt(dataReader, offsetColumn++);

                    iRowNumber++;
                }

                dataReader.Close();

                if (iRowNumber == 1)
                    numeroSalaDto = numeroSalaDtoTmp;
                else
                {
                    numeroSalaDto = null;
                }


                return numeroSalaDto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - GET_EDAD_MINIMA_BY_CVE_NUM_SALA : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        /// <summary>
        /// Sends dto.iEdadMinima as the only parameter; no room key is passed, so which rows change
        /// is decided entirely inside the procedure.
        /// </summary>
        public Boolean UPDATE_NUMERO_SALA_EDAD_MINIMA(NumeroSalaExtendedDto dto)
        {
            string sSQL = "";

            try
            {

                SqlCommand sqlCommand = this.GetNewCommand("usp_UpdateNumerosSalaEdadMinima");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iEdadMinima", SqlDbType.SmallInt, dto.iEdadMinima));

                Boolean bResult = false;

                // The affected-row count in valor is not consulted; true is returned whenever the
                // call completes, and a SqlException is logged and rethrown, so this method never
                // returns false.
                int valor = sqlCommand.ExecuteNonQuery();

                bResult = true;

                return bResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - UPDATE_NUMERO_SALA_EDAD_MINIMA : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }

        public List<NumeroSalaDto> SEARCH_DATOS_CBO_PREESCOLAR(NumeroSalaExtendedDto dto)
        {
            string sSQL = "";

            try
            {
               

                SqlCommand sqlCommand = this.GetNewCommand("usp_ReadSalaCmbCambioSala");
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iMeses", SqlDbType.SmallInt, dto.iMes));

                SqlDataReader dataReader = sqlCommand.ExecuteReader();

                List<NumeroSalaDto> numeroSalaList = new List<NumeroSalaDto>();
                NumeroSalaDto numeroSalaDto;

                while (dataReader.Read())
                {
                    int offsetColumn = 0;

                    // Rows are created as NumeroSalaExtendedDto but stored in a
                    // List<NumeroSalaDto>, so callers see the base type unless they cast; only the
                    // two base fields are filled.
                    numeroSalaDto = new NumeroSalaExtendedDto();
                    numeroSalaDto.sCveNumeroSala = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    numeroSalaDto.sDescripcion = DBNullToNotNull.GetString(dataReader, offsetColumn++);
                    
                    

                    numeroSalaList.Add(numeroSalaDto);

                    
                }

                // Closing the reader before returning frees the shared connection, which can hold
                // only one open reader unless multiple active result sets are enabled.
                dataReader.Close();

                return numeroSalaList;



                
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("NumeroSalaDao - SEARCH_DATOS_CBO_PREESCOLAR : " + sSQL + " | Error: " + e.Message);
                throw e;
            }

        }
    }
}
