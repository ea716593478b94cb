/*
 * Calls a stored procedure and maps each row by column position into a list of
 * PrioridadSolicitudDto. Unlike MotivoCancelacionDao, it has no try/catch, so a SqlException
 * reaches the caller without being logged.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    public class PrioridadSolicitudDao : AbstractDao
    {
        private const String SP_SEARCH_PRIORIDADES = "usp_ReadPrioridadesSolicitud";
        public PrioridadSolicitudDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        public List<PrioridadSolicitudDto> SEARCH_PRIORIDADES_SOLICITUD()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_PRIORIDADES);
            cmd.CommandType = CommandType.StoredProcedure;

            SqlDataReader reader = cmd.ExecuteReader();

            List<PrioridadSolicitudDto> list = new List<PrioridadSolicitudDto>();
            while (reader.Read())
            {
                PrioridadSolicitudDto item;
                // Positions are fixed: 0 is iId, 1 is cDescripcion, 2 is iPrioridad and 3 is
                // bActivo. Changing the procedure's column order would fill the wrong fields.
                Int32 col = 0;

                item = new PrioridadSolicitudDto();
                item.iId = DBNullToNotNull.GetInt(reader, col++);
                item.cDescripcion = DBNullToNotNull.GetString(reader, col++);
                item.iPrioridad = DBNullToNotNull.GetInt(reader, col++);
                item.bActivo = DBNullToNotNull.GetBool(reader, col++);

                list.Add(item);
            }

            reader.Close();

            // If no rows come back, the result is an empty list.
            return list;
        }
    }
}
