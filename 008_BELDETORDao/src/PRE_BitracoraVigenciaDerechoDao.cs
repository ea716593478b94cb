/*
 * Sends one update through a stored procedure and reads dates through two others. Each runs on the
 * connection and transaction passed to the constructor, using the base class's GetNewCommand.
 * UPDATE_BITACORA maps one VigenciaDto's fields to parameters. The two lookups each read one
 * scalar and parse it as a DateTime. No method catches exceptions.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dao;
using BELDETOR.Dto.WebServices;
using System.Data;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Summary description for PRE_BitracoraVigenciaDerechoDao
    /// </summary>
    public class PRE_BitracoraVigenciaDerechoDao : AbstractDao
    {
        /* STORE SP USP_RRE_ACTULIZABITACORAVIGENCIA Parametros*/
        private const String SP_UPDATE_BITACORA = "usp_RRE_ActulizaBitacoraVigencia";
        /* STORE SP USP_ULTIMAFECHAVALIDACION*/
        private const String SP_GET_ULTIMA_FECHA_CONSULTA = "usp_UltimaFechaValidacion";

        /* STORE SP USP_ULTIMAFECHAVALIDACIONNOINSCRITOS*/
        private const String SP_GET_ULTIMA_FECHA_CONSULTA_NOINSCRITOS = "usp_UltimaFechaValidacionNoInscritos";
        
        public PRE_BitracoraVigenciaDerechoDao(
            SqlConnection sqlConnection,
            SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// The affected-row count is not checked, so this returns true whenever ExecuteNonQuery
        /// completes, even if zero rows changed.
        /// </summary>
        public bool UPDATE_BITACORA(VigenciaDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_BITACORA);
            cmd.CommandType = System.Data.CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCurp));
            cmd.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
            cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));
            cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
            cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
            // sEstatusSolicitud must hold integer text. Convert.ToInt32 throws FormatException on
            // non-numeric text before the command runs, and turns a null string into 0.
            cmd.Parameters.Add(NewInputParameter("@p_iEstatusSindo", SqlDbType.Int, Convert.ToInt32(dto.sEstatusSolicitud)));


            Boolean exito = false;

            int rowsAffected = cmd.ExecuteNonQuery();
            exito = true;


            return exito;
        }

        public DateTime ULTIMA_FECHA_CONSULTA(VigenciaDto dto)
        {
            //Mes de Ingreso, de la nueva validación
            string vTemp;
            // dto.iAnio is an int joined to a string, giving the year's digits followed by a
            // two-digit month. iMes 7 appends "07", and iMes 11 appends "11" unchanged.
            if (dto.iMes < 10)
            {
                vTemp = dto.iAnio + dto.iMes.ToString().Trim().PadLeft(2,'0');//Agrega el cero si el mes es <10
            }
            else
            {
                vTemp = dto.iAnio + dto.iMes.ToString().Trim();
            }
            SqlCommand cmd = GetNewCommand(SP_GET_ULTIMA_FECHA_CONSULTA);
            cmd.CommandType = System.Data.CommandType.StoredProcedure;
            //Se manda la informacion completa para atender los diferentes escenarios posibles
            cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.Char, dto.sCurp));
            cmd.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.Char, vTemp));
            cmd.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));


            // If the procedure yields no rows, ExecuteScalar returns null and ToString throws
            // NullReferenceException. A DBNull result becomes an empty string, and DateTime.Parse
            // then throws FormatException. Parsing uses the current culture.
            return DateTime.Parse(cmd.ExecuteScalar().ToString());
        }

        public DateTime ULTIMA_FECHA_CONSULTA_NOINSCRITOS(String NSS)
        {
            SqlCommand cmd = GetNewCommand(SP_GET_ULTIMA_FECHA_CONSULTA_NOINSCRITOS);
            cmd.CommandType = System.Data.CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, NSS));


            // Reads the result the same way as ULTIMA_FECHA_CONSULTA, so the first column of the
            // first row must be non-null text that parses as a date.
            return DateTime.Parse(cmd.ExecuteScalar().ToString());
        }
    }
}
