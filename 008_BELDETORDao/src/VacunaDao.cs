/*
 * Reads vaccine rows through two stored procedures on the connection and transaction given to the
 * constructor, and maps each result row by column position into VacunaDto objects. One method
 * looks up a single vaccine by key and the other lists the vaccines of one type. Both build a
 * readable call text before executing, so a SqlException can be logged with the procedure and its
 * argument values and then rethrown to the caller.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class VacunaDao : AbstractDao
    {
        private const String SP_GET_VACUNAS_BY_CVEVACUNA = "usp_ReadVacunaCveVacuna";
        private const String SP_SEARCH_VACUNA_POR_TIPO = "usp_ReadVacuna";

        public VacunaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns the vaccine whose key matches dto.sCveVacuna, or null when the procedure returns
        /// no rows or more than one; only sCveVacuna is read from the argument.
        /// </summary>
        public VacunaDto GET_VACUNAS_BY_CVEVACUNA(VacunaDto dto)
        {
            String cadena = "";
            try
            {
                VacunaDto objVacuna = null;
                SqlCommand objCMD = base.GetNewCommand(SP_GET_VACUNAS_BY_CVEVACUNA);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                objCMD.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveVacuna", System.Data.SqlDbType.VarChar, dto.sCveVacuna));
                // This text is used only for logging, and a null key prints as the word null. It
                // is set before execution so the catch block can report which call failed.
                cadena = "usp_ReadVacunaCveVacuna @p_cCveVacuna = " + ((dto.sCveVacuna == null) ? "null" : dto.sCveVacuna);
                int contador = 0;
                SqlDataReader dataReader = objCMD.ExecuteReader();
                // One DTO is reused for every row, so a second row overwrites the first. The
                // counter then reaches 2 and the method returns null instead of either row.
                VacunaDto vacunaDto = new VacunaDto();
                while (dataReader.Read())
                {
                    int indice = 0;
                    // Columns are read by position in the order key, description, type id, so the
                    // procedure's result columns must keep that order.
                    vacunaDto.sCveVacuna = DBNullToNotNull.GetString(dataReader, indice++);
                    vacunaDto.sDescripcion = DBNullToNotNull.GetString(dataReader, indice++);
                    vacunaDto.iCveTipoVacuna = DBNullToNotNull.GetInt(dataReader, indice++);
                    contador++;
                }
                dataReader.Close();
                if (contador == 1)
                {
                    objVacuna = vacunaDto;
                }
                else
                {
                    objVacuna = null;
                }
                return objVacuna;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("VacunaDao - GET_VACUNAS_BY_CVEVACUNA : " + cadena + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every row for the type in dto.iCveTipoVacuna, each in its own new VacunaDto, or
        /// an empty list rather than null when nothing matches.
        /// </summary>
        public List<VacunaDto> SEARCH_VACUNA_POR_TIPO(VacunaDto dto)
        {
            String cadena = "";
            try
            {
                SqlCommand objCMD = base.GetNewCommand(SP_SEARCH_VACUNA_POR_TIPO);
                objCMD.CommandType = System.Data.CommandType.StoredProcedure;
                objCMD.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveTipoVacuna", System.Data.SqlDbType.Int, dto.iCveTipoVacuna));
                cadena = "usp_ReadVacuna @p_iCveTipoVacuna = " + dto.iCveTipoVacuna.ToString();
                SqlDataReader objDR = objCMD.ExecuteReader();
                List<VacunaDto> lista = new List<VacunaDto>();
                VacunaDto itemDto;
                while (objDR.Read())
                {
                    int Indice = 0;
                    itemDto = new VacunaDto();
                    itemDto.sCveVacuna = DBNullToNotNull.GetString(objDR, Indice++);
                    itemDto.sDescripcion = DBNullToNotNull.GetString(objDR, Indice++);
                    itemDto.iCveTipoVacuna = DBNullToNotNull.GetInt(objDR, Indice++);
                    lista.Add(itemDto);
                }
                objDR.Close();
                return lista;
            }
            catch (SqlException ex)
            {
                // Logs the call text and rethrows the same SqlException; any other exception type
                // passes through without being logged.
                CommonLogger.EscribeLog("VacunaDao - SEARCH_VACUNA_POR_TIPO : " + cadena + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
