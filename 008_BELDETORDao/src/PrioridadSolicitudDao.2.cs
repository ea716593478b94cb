/*
 * Reads request priorities through a stored procedure and returns each row as a
 * PrioridadSolicitudDto in a list. There is no try/catch here, so any exception reaches the caller
 * without being logged.
 */
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;

namespace BELDETOR.Dao
{
    public class PrioridadSolicitudDao : AbstractDao
    {
        private const string SP_SEARCH_PRIORIDADES = "usp_ReadPrioridadesSolicitud";

        public PrioridadSolicitudDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public List<PrioridadSolicitudDto> SEARCH_PRIORIDADES_SOLICITUD()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_PRIORIDADES);
            cmd.CommandType = CommandType.StoredProcedure;

            SqlDataReader reader = cmd.ExecuteReader();
            List<PrioridadSolicitudDto> list = new List<PrioridadSolicitudDto>();

            while (reader.Read())
            {
                PrioridadSolicitudDto prioridadporGrupo;
                int indice = 0;
                prioridadporGrupo = new PrioridadSolicitudDto();
                // Columns by ordinal: 0 id, 1 description, 2 numeric priority, 3 active flag.
                prioridadporGrupo.iId = DBNullToNotNull.GetInt(reader, indice++);
                prioridadporGrupo.cDescripcion = DBNullToNotNull.GetString(reader, indice++);
                prioridadporGrupo.iPrioridad = DBNullToNotNull.GetInt(reader, indice++);
                prioridadporGrupo.bActivo = DBNullToNotNull.GetBool(reader, indice++);
                list.Add(prioridadporGrupo);
            }
            reader.Close();
            // With no rows the loop never runs, and an empty list is returned.
            return list;
        }
    }
}
