/*
 * Runs three scalar stored procedures, one each for request types 4, 5 and 6, and returns the
 * number each yields. Types 4 and 6 are queried by @p_cRegistroPatronal, and type 5 by @p_cNss and
 * @p_cCurpNino. Each method logs the procedure name with a SqlException and rethrows it.
 */
using System;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class UnidadConvenioDao : AbstractDao
    {
        private const string SP_SEARCH_TIPO_4 = "usp_ReadTipoSolT4";
        private const string SP_SEARCH_TIPO_5 = "usp_ReadTipoSolT5";
        private const string SP_SEARCH_TIPO_6 = "usp_ReadTipoSolT6";

        public UnidadConvenioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public int SEARCH_TIPO_UNIDADCONVENIO(EmpresaAseguradoDto dto)
        {
            string log = "";
            int tipoSol = 0;
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_4);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));
               
                log = SP_SEARCH_TIPO_4;
                // ExecuteScalar returns the first column of the first row, or null when there is
                // no row, and Convert.ToInt16 turns null into 0. A database NULL throws
                // InvalidCastException and a value outside -32768..32767 throws OverflowException;
                // neither is caught here.
                tipoSol = Convert.ToInt16(cmd.ExecuteScalar());

                return tipoSol;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("UnidadConvenioDao - SP_SEARCH_TIPO_4 : " + log + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public int SEARCH_TIPO_HERMANOENGUARDERIA(NinoDto dto)
        {
            string log = "";
            int tipoSol = 0;
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_5);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cNss", SqlDbType.VarChar, dto.sNSS));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                
                log = SP_SEARCH_TIPO_5;
                // Same conversion as the type 4 lookup, so no rows give 0.
                tipoSol = Convert.ToInt16(cmd.ExecuteScalar());

                return tipoSol;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("UnidadConvenioDao - SP_SEARCH_TIPO_5 : " + log + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public int SEARCH_TIPO_MISMOCENTROTRABAJO(EmpresaAseguradoDto dto)
        {
            string log = "";
            int tipoSol = 0;
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_TIPO_6);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar,dto.sRegistroPatronal));
                
                log = SP_SEARCH_TIPO_6;
                // Uses the same input field as the type 4 lookup but a different procedure; the
                // two can return different numbers for the same DTO.
                tipoSol = Convert.ToInt16(cmd.ExecuteScalar());

                return tipoSol;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("UnidadConvenioDao - SP_SEARCH_TIPO_6 : " + log + " | Error: " + ex.Message);
                throw ex;
            }
        }


    }
}
