/*
 * Reads medical unit data through three stored procedures on the constructor's connection and
 * transaction. SEARCH_UNIDAD_MEDICA lists every unit, and SEARCH_UNIDAD_MEDICA_BY_DELEGACION lists
 * the units for one delegation key; both map the same three columns into UnidadMedicaDto.
 * GET_VALORACION_MEDICA combines the CURP from the input with the static values
 * Constants.gsCveNumeroUnidad and Constants.gsCveDelegacion, read at call time, and returns an
 * extended DTO only when exactly one row comes back. Each method logs a SqlException with a
 * description of the call and rethrows it.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Dao
{
    public class UnidadMedicaDao : AbstractDao
    {
        //
        // Parametros SP
        //
        private const String SP_SEARCH_UNIDAD_MEDICA = "usp_ReadUnidadMedica";
        private const String SP_SEARCH_UNIDAD_MEDICA_BY_DELEGACION = "usp_ReadUnidadMedicaUnidad";

        private const String SP_GET_VALORACION_MEDICA = "usp_ReadValoracionMedica";


        public UnidadMedicaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /**
         * Realiza la consulta de Unidad médica
         * 
         * @return List<UnidadMedicaDto> - Lista de objetos encontrados
        */
        public List<UnidadMedicaDto> SEARCH_UNIDAD_MEDICA()
        {
            String SQL = "";
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_UNIDAD_MEDICA);
                cmd.CommandType = CommandType.StoredProcedure;
                // For this parameterless call only the procedure name goes to the log.
                SQL = SP_SEARCH_UNIDAD_MEDICA;
                SqlDataReader reader = cmd.ExecuteReader();

                List<UnidadMedicaDto> uDTOList = new List<UnidadMedicaDto>();

                while (reader.Read())
                {
                    UnidadMedicaDto uDTO;
                    int c = 0;
                    uDTO = new UnidadMedicaDto();
                    // Columns by position are delegation key, unit key and name. The query by
                    // delegation below reads the same order.
                    uDTO.sCveDelegacion = DBNullToNotNull.GetString(reader, c++);
                    uDTO.sCveUnidadMedica = DBNullToNotNull.GetString(reader, c++);
                    uDTO.sNombre = DBNullToNotNull.GetString(reader, c++);

                    uDTOList.Add(uDTO);
                }
                reader.Close();

                // An empty result gives an empty list.
                return uDTOList;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("UnidadMedicaDao - SEARCH_UNIDAD_MEDICA : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }
        /**
         * Realiza la consulta de Unidad médica
         * 
         * @param UnidadMedicaDto dto - Objeto con los criterios de búsqueda necesarios
         * 
         * @return List<UnidadMedicaDto> - Lista de objetos encontrados
        */
        public List<UnidadMedicaDto> SEARCH_UNIDAD_MEDICA_BY_DELEGACION(UnidadMedicaDto dto)
        {
            String SQL = "";
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_UNIDAD_MEDICA_BY_DELEGACION);
                cmd.CommandType = CommandType.StoredProcedure;
                // A null delegation key is sent as the four-letter string null, not as a database
                // NULL.
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion));
                // String concatenation turns a null key into nothing, so the log then shows an
                // empty value after the equals sign.
                SQL = "usp_ReadUnidadMedicaUnidad @p_cCveDelegacion = " + dto.sCveDelegacion;
                SqlDataReader reader = cmd.ExecuteReader();

                List<UnidadMedicaDto> uDTOList = new List<UnidadMedicaDto>();

                while (reader.Read())
                {
                    UnidadMedicaDto uDTO;
                    int c = 0;
                    uDTO = new UnidadMedicaDto();
                    uDTO.sCveDelegacion = DBNullToNotNull.GetString(reader, c++);
                    uDTO.sCveUnidadMedica = DBNullToNotNull.GetString(reader, c++);
                    uDTO.sNombre = DBNullToNotNull.GetString(reader, c++);

                    uDTOList.Add(uDTO);
                }
                reader.Close();

                return uDTOList;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("UnidadMedicaDao - SEARCH_UNIDAD_MEDICA_BY_DELEGACION : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }

        /**
         * Realiza la consulta de la valoración médica
         *
         * @param UnidadMedicaExtendedDto dto - Objeto con la información necesaria
         *
         * @return UnidadMedicaExtendedDto - Objeto encontrado
        */
        public UnidadMedicaExtendedDto GET_VALORACION_MEDICA(UnidadMedicaExtendedDto dto)
        {
            String SQL = "";
            try
            {
                UnidadMedicaExtendedDto retVal = null;
                SqlCommand cmd = GetNewCommand(SP_GET_VALORACION_MEDICA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The unit number and delegation come from the static Constants values, not from
                // the DTO.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));

                // This readable copy of the call is used only for the log, and each null value
                // prints as null.
                SQL = SP_GET_VALORACION_MEDICA + " @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                SQL += ", @p_cCveNumeroUnidad = " + ((Constants.gsCveNumeroUnidad == null) ? "null" : Constants.gsCveNumeroUnidad);
                SQL += ", @p_cCveDelegacion = " + ((Constants.gsCveDelegacion == null) ? "null" : Constants.gsCveDelegacion);
                int i = 0;

                SqlDataReader reader = cmd.ExecuteReader();

                // One DTO is reused for every row, so with several rows the last row's values
                // remain, but the count check below discards them.
                UnidadMedicaExtendedDto valor = new UnidadMedicaExtendedDto();
                while (reader.Read())
                {
                    int c = 0;
                   

                    // Column order is dFecha, sNombre, sCURPNino, sApellidoMaterno, sNombreNino,
                    // sApellidoPaterno, sNSS, sNombreGuarderia, sNombreDirectora,
                    // sCveNumeroUnidad. A change in the procedure's column order shifts values
                    // into the wrong fields without any error.
                    valor.dFecha = DBNullToNotNull.GetDateTime(reader, c++);
                    valor.sNombre = DBNullToNotNull.GetString(reader, c++);
                    valor.sCURPNino = DBNullToNotNull.GetString(reader, c++);
                    valor.sApellidoMaterno = DBNullToNotNull.GetString(reader, c++);
                    valor.sNombreNino = DBNullToNotNull.GetString(reader, c++);
                    valor.sApellidoPaterno = DBNullToNotNull.GetString(reader, c++);
                    valor.sNSS = DBNullToNotNull.GetString(reader, c++);
                    valor.sNombreGuarderia = DBNullToNotNull.GetString(reader, c++);
                    valor.sNombreDirectora = DBNullToNotNull.GetString(reader, c++);
                    valor.sCveNumeroUnidad = DBNullToNotNull.GetString(reader, c++);
                    i++;

                }
                reader.Close();
                // Example: one row returns the filled DTO, while zero rows, or two rows for the
                // same CURP, return null.
                if (i == 1)
                    retVal = valor;
                else
                {
                    retVal = null;
                }
                return retVal;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("UnidadMedicaDao - GET_VALORACION_MEDICA : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }

        }

    }

}
