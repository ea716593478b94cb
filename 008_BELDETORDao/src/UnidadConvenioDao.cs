/*
 * Answers three integer queries by running a stored procedure and converting its scalar result.
 * usp_ReadTipoSolT4 and usp_ReadTipoSolT6 take the registro patronal from an EmpresaAseguradoDto,
 * and usp_ReadTipoSolT5 takes sNSS and sCURPNino from a NinoDto. Each method keeps only the
 * procedure name for its log line and rethrows a SqlException after logging it.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class UnidadConvenioDao : AbstractDao
    {
        //
        // Parametros SP
        //
        private const String SP_SEARCH_TIPO_4 = "usp_ReadTipoSolT4";
        private const String SP_SEARCH_TIPO_5 = "usp_ReadTipoSolT5";
        private const String SP_SEARCH_TIPO_6 = "usp_ReadTipoSolT6";
        public UnidadConvenioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Runs usp_ReadTipoSolT4 with the DTO's registro patronal and returns the first column of
        /// the first row as an int.
        /// </summary>
        public int SEARCH_TIPO_UNIDADCONVENIO(EmpresaAseguradoDto dto)
        {
            String SQL = "";
            int entero = 0;

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_4);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));

                SQL = SP_SEARCH_TIPO_4;

                // Convert.ToInt16 turns a null scalar (no rows) into 0 and throws
                // InvalidCastException on DBNull. A value outside -32768 to 32767 throws
                // OverflowException; neither exception is caught by the SqlException handler.
                entero = Convert.ToInt16(cmd.ExecuteScalar());
                return entero;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("UnidadConvenioDao - SP_SEARCH_TIPO_4 : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }

        /**
         * Realiza la consulta de un registro a través de la CURP del Niño
         * 
         * @param NinoDto dto - Objeto con los criterios de búsqueda necesarios
         * 
         * @return int - Indica el resultado de la consulta
        */
        public int SEARCH_TIPO_HERMANOENGUARDERIA(NinoDto dto)
        {
            String SQL = "";
            int entero = 0;

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_5);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cNss", SqlDbType.VarChar, dto.sNSS));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                // Only the procedure name is logged, not the NSS or CURP values.
                SQL = SP_SEARCH_TIPO_5;

                // The conversion works as in the first method: no rows yields 0, and the Int16
                // widens to the int return type.
                entero = Convert.ToInt16(cmd.ExecuteScalar());
                return entero;

            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("UnidadConvenioDao - SP_SEARCH_TIPO_5 : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }

        /**
         * Realiza la consulta a partir del registro patronal
         * 
         * @param EmpresaAseguradoDto dto - Objeto con los criterios de búsqueda necesarios
         * 
         * @return int - Indica el resultado de la consulta
        */
        public int SEARCH_TIPO_MISMOCENTROTRABAJO(EmpresaAseguradoDto dto)
        {
            String SQL = "";
            int entero = 0;

            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_6);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));

                SQL = SP_SEARCH_TIPO_6;

                // Example: a scalar of 1 returns 1, and an empty result set returns 0.
                entero = Convert.ToInt16(cmd.ExecuteScalar());
                return entero;
            }
            catch (SqlException sqlex)
            {
                BELDETOR.Framework.Logger.CommonLogger.EscribeLog("UnidadConvenioDao - SP_SEARCH_TIPO_6 : " + SQL + " | Error: " + sqlex.Message);
                throw sqlex;
            }
        }
    }
}
