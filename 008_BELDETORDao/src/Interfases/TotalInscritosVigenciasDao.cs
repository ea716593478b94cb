/*
 * Reads a pair of counts, workers registered and current notices, from one stored procedure,
 * either for the whole unit or for a single sala. Both methods send the same seven parameters with
 * the same option value and take the delegation and unit keys from shared Constants rather than
 * from the dto. They differ only in whether the sala key is null or comes from the dto, and in
 * which pair of dto fields receives the counts. Each returns a filled dto only when the procedure
 * yields exactly one row, and null otherwise.
 */
using BELDETOR.Dto.Interfases;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Interfases
{
    /// <summary>
    /// Data access for the totals. The connection and optional transaction are handed to
    /// AbstractDao, and every command here is built by its GetNewCommand.
    /// </summary>
    public class TotalInscritosVigenciasDao : AbstractDao
    {
        #region Stored Procedures
        /// <summary>
        /// Both methods call this procedure, changing only the sala parameter and the dto fields
        /// that receive the result.
        /// </summary>
        private const string SP_GET_TOTAL_INSCRITOS_VIGENCIADOS = "conVigencias";
        #endregion Stored Procedures

        #region Constructores

        /// <summary>
        /// Constructor del objeto de acceso a datos
        /// </summary>
        /// <param name="sqlConnection">Conexion a la bse de datos.</param>
        /// <param name="sqlTransaction">Transaccion a utilizar o null en caso de no usar alguna.</param>
        public TotalInscritosVigenciasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion Constructores

        #region GET
        /// <summary>
        /// Funcion para obtneer el conteo de trabajadores inscritos y notificaciones vigentes en la delegacion
        /// </summary>
        /// <param name="dto">Filtro con anio, mes y periodo del reporte</param>
        /// <returns>Devuelve un TotalInscritosVigenciadosDto o null si no hay un unico registro</returns>
        public TotalInscritosVigenciadosDto GET_TOTAL_INSCRITOS_VIGENCIADOS(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
        {
            string queryString = "";
            try
            {
                TotalInscritosVigenciadosDto lstTotalCont = null;
                SqlCommand command = GetNewCommand(SP_GET_TOTAL_INSCRITOS_VIGENCIADOS);
                command.CommandType = CommandType.StoredProcedure;

                // Both methods send the same option value, so the unit-wide and sala queries are
                // told apart only by the sala parameter below.
                command.Parameters.Add(NewInputParameter("@Pi_Opcion", SqlDbType.TinyInt, 9));
                command.Parameters.Add(NewInputParameter("@Ps_CveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                command.Parameters.Add(NewInputParameter("@Ps_CveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                // The sala key is null here, while the sala variant passes dto.sCveNumeroSala; the
                // NSS parameter is null in both.
                command.Parameters.Add(NewInputParameter("@Ps_CveNumeroSala", SqlDbType.VarChar, null));
                // The report month is the year's digits followed by the month padded to two digits
                // by the "0#" format: month 7 becomes 07 and month 11 stays 11.
                command.Parameters.Add(NewInputParameter("@Ps_MesReporte", SqlDbType.VarChar, dto.iAnio.ToString() + dto.iMes.ToString("0#")));
                command.Parameters.Add(NewInputParameter("@Pi_Periodo", SqlDbType.TinyInt, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@Ps_NSS", SqlDbType.VarChar, null));

                int contador = 0;
                SqlDataReader responseReader = command.ExecuteReader();
                TotalInscritosVigenciadosDto totalCont = new TotalInscritosVigenciadosDto();
                // Every row overwrites the same two fields and increments contador, so with more
                // than one row the dto holds the last row's values. Columns are read by position,
                // inscritos at 0 and vigencias at 1.
                while (responseReader.Read())
                {
                    int index = 0;                    
                    totalCont.iTotalInscritos = DBNullToNotNull.GetSmallInt(responseReader, index++);
                    totalCont.iTotalVigencias = DBNullToNotNull.GetSmallInt(responseReader, index++);
                    contador++;
                }
                responseReader.Close();
                // Exactly one row is required: zero rows, or two rows, both give null, so callers
                // must treat null as meaning there is no single total.
                if (contador == 1)
                {
                    lstTotalCont = totalCont;
                }
                else { lstTotalCont = null; }
                return lstTotalCont;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("TotalInscritosVigenciasDao - SP_GET_TOTAL_INSCRITOS_VIGENCIADOS : " + queryString + " | Error: " + ex.Message);
                // Only SqlException is logged, and it is rethrown after logging; any other
                // exception passes through without a log line.
                throw ex;
            }
        }

        /// <summary>
        /// Funcion para obtener el conteo de trabajadores inscritos y notificaciones vigentes de la sala
        /// </summary>
        /// <param name="dto">Filtro con sala, anio, mes y periodo del reporte</param>
        /// <returns>Devuelve un TotalInscritosVigenciadosDto o null si no hay un unico registro</returns>
        public TotalInscritosVigenciadosDto GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
        {
            string queryString = "";
            try
            {
                TotalInscritosVigenciadosDto lstTotalCont = null;
                SqlCommand command = GetNewCommand(SP_GET_TOTAL_INSCRITOS_VIGENCIADOS);
                command.CommandType = CommandType.StoredProcedure;

                command.Parameters.Add(NewInputParameter("@Pi_Opcion", SqlDbType.TinyInt, 9));
                command.Parameters.Add(NewInputParameter("@Ps_CveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                command.Parameters.Add(NewInputParameter("@Ps_CveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@Ps_CveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                command.Parameters.Add(NewInputParameter("@Ps_MesReporte", SqlDbType.VarChar, dto.iAnio.ToString() + dto.iMes.ToString("0#")));
                command.Parameters.Add(NewInputParameter("@Pi_Periodo", SqlDbType.TinyInt, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@Ps_NSS", SqlDbType.VarChar, null));

                int contador = 0;
                SqlDataReader responseReader = command.ExecuteReader();
                TotalInscritosVigenciadosDto totalCont = new TotalInscritosVigenciadosDto();
                while (responseReader.Read())
                {
                    int index = 0;
                    // This uses the same positional read as the unit-wide method but fills the
                    // sala fields, so the other method's pair keeps whatever a new
                    // TotalInscritosVigenciadosDto holds.
                    totalCont.iTotalInscritosSala = DBNullToNotNull.GetSmallInt(responseReader, index++);
                    totalCont.iTotalVigenciasSala = DBNullToNotNull.GetSmallInt(responseReader, index++);
                    contador++;
                }
                responseReader.Close();
                // The same one-row rule applies: any row count other than one returns null.
                if (contador == 1)
                {
                    lstTotalCont = totalCont;
                }
                else { lstTotalCont = null; }

                return lstTotalCont;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("TotalInscritosVigenciasDao - GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion GET
    }
}
