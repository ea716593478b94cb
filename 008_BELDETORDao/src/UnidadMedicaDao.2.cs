/*
 * Reads medical-unit data through three stored procedures: the full list, a list filtered by
 * delegation key, and one record for a child's CURP from usp_ReadValoracionMedica. The two lists
 * map the same three columns by position into UnidadMedicaDto. The single record maps named
 * columns into UnidadMedicaExtendedDto, and two of its parameters come from Constants rather than
 * from the input. A SqlException is logged with the call text and rethrown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Dao
{
    public class UnidadMedicaDao : AbstractDao
    {
        private const string SP_SEARCH_UNIDAD_MEDICA = "usp_ReadUnidadMedica";
        private const string SP_SEARCH_UNIDAD_MEDICA_BY_DELEGACION = "usp_ReadUnidadMedicaUnidad";
        private const string SP_GET_VALORACION_MEDICA = "usp_ReadValoracionMedica"; 

        public UnidadMedicaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public List<UnidadMedicaDto> SEARCH_UNIDAD_MEDICA()
        {
            string procedimientoSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_UNIDAD_MEDICA);
                cmd.CommandType = CommandType.StoredProcedure;
                
                procedimientoSql = SP_SEARCH_UNIDAD_MEDICA;
                SqlDataReader dr = cmd.ExecuteReader();
                List<UnidadMedicaDto> lrlistUnidadMedica = new List<UnidadMedicaDto>();

                while (dr.Read())
                {
                    UnidadMedicaDto lrdtoUnidadMedica;
                    int index = 0;
                    lrdtoUnidadMedica = new UnidadMedicaDto();
                    // Column order is delegation key, medical unit key, name; an empty result
                    // gives an empty list.
                    lrdtoUnidadMedica.sCveDelegacion = DBNullToNotNull.GetString(dr, index++);
                    lrdtoUnidadMedica.sCveUnidadMedica = DBNullToNotNull.GetString(dr, index++);
                    lrdtoUnidadMedica.sNombre = DBNullToNotNull.GetString(dr, index++);

                    lrlistUnidadMedica.Add(lrdtoUnidadMedica);
                }

                dr.Close();

                return lrlistUnidadMedica;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("UnidadMedicaDao - SEARCH_UNIDAD_MEDICA : " + procedimientoSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public List<UnidadMedicaDto> SEARCH_UNIDAD_MEDICA_BY_DELEGACION(UnidadMedicaDto dto)
        {
            string procedimientoSql = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_UNIDAD_MEDICA_BY_DELEGACION);
                cmd.CommandType = CommandType.StoredProcedure;
                // A null key is sent as the text "null", not as a database NULL. The log text
                // below shows it as empty, because concatenating null adds nothing.
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion));

                procedimientoSql = "usp_ReadUnidadMedicaUnidad @p_cCveDelegacion = " + dto.sCveDelegacion;
                SqlDataReader dr = cmd.ExecuteReader();
                List<UnidadMedicaDto> lrlistUnidadMedica = new List<UnidadMedicaDto>();

                while (dr.Read())
                {
                    UnidadMedicaDto lrdtoUnidadMedica;
                    int index = 0;
                    lrdtoUnidadMedica = new UnidadMedicaDto();
                    // Same positional mapping as SEARCH_UNIDAD_MEDICA, so both procedures must
                    // return delegation key, unit key and name in that order.
                    lrdtoUnidadMedica.sCveDelegacion = DBNullToNotNull.GetString(dr, index++);
                    lrdtoUnidadMedica.sCveUnidadMedica = DBNullToNotNull.GetString(dr, index++);
                    lrdtoUnidadMedica.sNombre = DBNullToNotNull.GetString(dr, index++);

                    lrlistUnidadMedica.Add(lrdtoUnidadMedica);
                }

                dr.Close();

                return lrlistUnidadMedica;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("UnidadMedicaDao - SEARCH_UNIDAD_MEDICA_BY_DELEGACION : " + procedimientoSql + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns a DTO even when no row is found: with no rows it is a freshly constructed
        /// UnidadMedicaExtendedDto. With several rows the last row's values win, because the same
        /// object is overwritten each time.
        /// </summary>
        public UnidadMedicaExtendedDto GET_VALORACION_MEDICA(UnidadMedicaExtendedDto dto) 
        {
            string procedimientoSql = "";
            try
            {
                UnidadMedicaExtendedDto lrDto = null;
                
                SqlCommand cmd = GetNewCommand(SP_GET_VALORACION_MEDICA);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Unit number and delegation are read from static members of Constants, so the
                // result depends on their values at call time, not on the input DTO.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                

                // Written out with null for missing values and built before ExecuteReader, so a
                // failure there is logged with the full call text.
                procedimientoSql = string.Concat("usp_ReadValoracionMedica @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)) +
                    ", @p_cCveNumeroUnidad = " + (Constants.gsCveNumeroUnidad == null ? "null" : Constants.gsCveNumeroUnidad) +
                    ", @p_cCveDelegacion = " + (Constants.gsCveDelegacion == null ? "null" : Constants.gsCveDelegacion);

                SqlDataReader dr = cmd.ExecuteReader();
                UnidadMedicaExtendedDto lrdtoUnidadMedica = new UnidadMedicaExtendedDto();

                while (dr.Read())
                {
                    // Columns are read by name, so their order does not matter, but a renamed
                    // column throws IndexOutOfRangeException. Convert.ToDateTime throws
                    // InvalidCastException on a NULL Fecha, while Convert.ToString turns a
                    // database NULL into an empty string.
                    lrdtoUnidadMedica.dFecha = Convert.ToDateTime(dr["Fecha"]);
                    lrdtoUnidadMedica.sNombre = Convert.ToString(dr["UMF"]);
                    lrdtoUnidadMedica.sCURPNino = Convert.ToString(dr["CURPNino"]);
                    lrdtoUnidadMedica.sNombreNino = Convert.ToString(dr["Nombre"]);
                    lrdtoUnidadMedica.sApellidoPaterno = Convert.ToString(dr["ApellidoPaterno"]);
                    lrdtoUnidadMedica.sApellidoMaterno = Convert.ToString(dr["ApellidoMaterno"]);
                    lrdtoUnidadMedica.sNSS = Convert.ToString(dr["NSS"]);
                    lrdtoUnidadMedica.sCveNumeroUnidad = Convert.ToString(dr["CveNumeroUnidad"]);
                    lrdtoUnidadMedica.sCveEsquema = Convert.ToString(dr["CveEsquema"]);
                    lrdtoUnidadMedica.sNombreDirectora = Convert.ToString(dr["Directora"]);
                    lrdtoUnidadMedica.sNombreGuarderia = Convert.ToString(dr["Guarderia"]);
                }

                dr.Close();
                
                lrDto = lrdtoUnidadMedica;

                return lrDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("UnidadMedicaDao - GET_VALORACION_MEDICA : " + procedimientoSql + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
