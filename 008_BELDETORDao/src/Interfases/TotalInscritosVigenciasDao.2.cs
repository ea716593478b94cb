/*
 * Reads two small-integer totals (inscritos and vigencias) from the conVigencias stored procedure
 * for one report month and period, either for the whole unit or for a single room. Both methods
 * build the same seven parameters from the static Constants fields and the request DTO. They
 * differ only in whether a room key is sent and which pair of DTO fields receives the two result
 * columns. A result is returned only when the procedure yields exactly one row; any other row
 * count gives null. SQL errors are logged through CommonLogger and rethrown to the caller.
 */
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Interfases;

namespace BELDETOR.Dao.Interfases
{
    /// <summary>
    /// Data access class for the conVigencias procedure; apart from its constant it has no fields
    /// of its own and relies on AbstractDao for commands.
    /// </summary>
    public class TotalInscritosVigenciasDao : AbstractDao
    {
        /// <summary>
        /// Both methods call this procedure with option 9 and are told apart only by the room
        /// parameter they send.
        /// </summary>
        const string SP_GET_TOTAL_INSCRITOS_VIGENCIADOS = "conVigencias";

        /// <summary>
        /// Connection and transaction are passed unchanged to the AbstractDao constructor; commands
        /// are then obtained through base.GetNewCommand.
        /// </summary>
        public TotalInscritosVigenciasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        { }

        /// <summary>
        /// Unit-wide query: sends null for room and NSS and fills iTotalInscritos and
        /// iTotalVigencias of the result.
        /// </summary>
        public TotalInscritosVigenciadosDto GET_TOTAL_INSCRITOS_VIGENCIADOS(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
        {
            string sQuery = "";
            try
            {                
                TotalInscritosVigenciadosDto oTotales = null;
                SqlCommand cmd = base.GetNewCommand(SP_GET_TOTAL_INSCRITOS_VIGENCIADOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pi_Opcion", SqlDbType.TinyInt, 9));
                // Delegation and unit come from the static Constants fields, not from the DTO, so
                // whatever those fields hold at call time is what the procedure receives.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CveNumeroSala", SqlDbType.VarChar, null));
                // Month key is the year digits followed by the month padded by the "0#" format, so
                // month 3 becomes "03" and month 11 stays "11".
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_MesReporte", SqlDbType.VarChar, dto.iAnio.ToString() + dto.iMes.ToString("0#")));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pi_Periodo", SqlDbType.TinyInt, dto.iPeriodo));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_NSS", SqlDbType.VarChar, null));                

                int i = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                TotalInscritosVigenciadosDto oTotalInscritosVigencias = new TotalInscritosVigenciadosDto();
                // Every row overwrites the same DTO and increments i, so only the last row's
                // values survive and i ends as the number of rows returned.
                while (dr.Read())
                {
                    int j = 0;
                    // Column 0 is read as the inscritos total and column 1 as the vigencias total,
                    // so the procedure's column order must match.
                    oTotalInscritosVigencias.iTotalInscritos = DBNullToNotNull.GetSmallInt(dr, j++);
                    oTotalInscritosVigencias.iTotalVigencias = DBNullToNotNull.GetSmallInt(dr, j++);
                    i++;
                }
                dr.Close();
                
                // Exactly one row is the only accepted shape: zero rows or two or more rows both
                // yield null, so callers must check for null.
                if (i == 1)
                    oTotales = oTotalInscritosVigencias;
                else
                    oTotales = null;

                return oTotales;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("TotalInscritosVigenciasDao - SP_GET_TOTAL_INSCRITOS_VIGENCIADOS : " + sQuery + " | Error: " + sqlEx.Message);
                // The same SqlException is rethrown after logging, so the caller still sees the
                // original failure type.
                throw sqlEx;
            }
        }

        public TotalInscritosVigenciadosDto GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS(PRE_VigenciaDerechoCierreDtoExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                TotalInscritosVigenciadosDto oTotales = null;
                SqlCommand cmd = base.GetNewCommand(SP_GET_TOTAL_INSCRITOS_VIGENCIADOS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pi_Opcion", SqlDbType.TinyInt, 9));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CveDelegacion", SqlDbType.VarChar, Constants.gsCveDelegacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CveNumeroUnidad", SqlDbType.VarChar, Constants.gsCveNumeroUnidad));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_MesReporte", SqlDbType.VarChar, dto.iAnio.ToString() + dto.iMes.ToString("0#")));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pi_Periodo", SqlDbType.TinyInt, dto.iPeriodo));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_NSS", SqlDbType.VarChar, null));

                int i = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                TotalInscritosVigenciadosDto oTotalInscritosVigencias = new TotalInscritosVigenciadosDto();
                while (dr.Read())
                {
                    int j = 0;
                    oTotalInscritosVigencias.iTotalInscritosSala = DBNullToNotNull.GetSmallInt(dr, j++);
                    oTotalInscritosVigencias.iTotalVigenciasSala = DBNullToNotNull.GetSmallInt(dr, j++);
                    i++;
                }
                dr.Close();

                // Same one-row rule as the unit-wide method: anything other than a single row
                // returns null.
                if (i == 1)
                    oTotales = oTotalInscritosVigencias;
                else
                    oTotales = null;

                return oTotales;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("TotalInscritosVigenciasDao - GET_TOTAL_INSCRITOS_VIGENCIADOS_SALAS : " + sQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
    }
}
