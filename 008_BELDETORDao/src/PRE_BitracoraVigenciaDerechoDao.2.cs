/*
 * Writes one log record and reads two "last date" values through stored procedures, all run on the
 * connection and transaction given to the constructor. The two readers build their parameters,
 * take the first column of the first row the procedure returns and parse it as a date. The methods
 * share no state besides that connection and transaction, so they can be called in any order.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao
{
    public class PRE_BitracoraVigenciaDerechoDao : AbstractDao
    {
        //SPs
        private const string SP_UPDATE_BITACORA = "usp_RRE_ActulizaBitacoraVigencia";
        private const string SP_GET_ULTIMA_FECHA_CONSULTA = "usp_UltimaFechaValidacion";
        private const string SP_GET_ULTIMA_FECHA_CONSULTA_NOINSCRITOS = "usp_UltimaFechaValidacionNoInscritos";

        public PRE_BitracoraVigenciaDerechoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public bool UPDATE_BITACORA(VigenciaDto dto)
        {
            SqlCommand Comando = GetNewCommand(SP_UPDATE_BITACORA);
            Comando.CommandType = CommandType.StoredProcedure;
            Comando.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar,
                                                     dto.sCurp));
            Comando.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int,
                                                     dto.iMes));
            Comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int,
                                                     dto.iAnio));
            Comando.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar,
                                                     dto.sSala));
            Comando.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int,
                                                     dto.iPeriodo));
            // The status text must hold an integer: a null string becomes 0, and non-numeric text
            // throws FormatException before the command runs.
            Comando.Parameters.Add(NewInputParameter("@p_iEstatusSindo", SqlDbType.Int,
                                                     Convert.ToInt32(dto.sEstatusSolicitud)));

            // Database errors from ExecuteNonQuery are not caught here, so the method returns true
            // only when the command completed.
            bool isSuccess = false;
            Comando.ExecuteNonQuery();
            isSuccess = true;

            return isSuccess;
        }

        public DateTime ULTIMA_FECHA_CONSULTA(VigenciaDto dto)
        {
            // Year followed by a two-digit month, built by string concatenation rather than
            // addition: iAnio 2000 with iMes 7 gives "200007", and with iMes 11 gives "200011".
            string NSS; 

            //control de mes de ultima actividad
            if (dto.iMes < 10)
            {
                NSS = dto.iAnio + dto.iMes.ToString().Trim().PadLeft(2,'0');
            }
            else
            {
                NSS = dto.iAnio + dto.iMes.ToString().Trim();
            }

            SqlCommand Comando = GetNewCommand(SP_GET_ULTIMA_FECHA_CONSULTA);
            Comando.CommandType = CommandType.StoredProcedure;
            Comando.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.Char,
                                                     dto.sCurp));
            Comando.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.Char,
                                                     NSS));
            Comando.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int,
                                                     dto.iPeriodo));
             // Parsing uses the current culture; when the procedure returns no row, ExecuteScalar
             // yields null and ToString throws, and a DBNull value gives an empty string that
             // Parse rejects.
             return DateTime.Parse(Comando.ExecuteScalar().ToString());
        }

        public DateTime ULTIMA_FECHA_CONSULTA_NOINSCRITOS(string NSS)
        {
            SqlCommand Comando = GetNewCommand(SP_GET_ULTIMA_FECHA_CONSULTA_NOINSCRITOS);
            Comando.CommandType = CommandType.StoredProcedure;
            Comando.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar,
                                                     NSS));
             // Parsing fails in the same way when no date comes back for the given NSS.
             return DateTime.Parse(Comando.ExecuteScalar().ToString());
        }
    }
}
