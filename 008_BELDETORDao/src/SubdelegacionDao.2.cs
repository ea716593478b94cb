/*
 * Reads subdelegation records from two stored procedures. GET_SUBDELEGACION looks up one record by
 * delegation and subdelegation key, and ObtenerSubdelegacionSync returns every row the sync
 * procedure yields. Both map the same nine string columns by position into SubdelegacionDto, so
 * both procedures must return them in the same order. A SqlException is logged with the call text
 * and rethrown.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using BELDETOR.Dto;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class SubdelegacionDao : AbstractDao
    {
        private const string SP_GET_SUBDELEGACION = "usp_ReadSubDelegacionesDes";
        private const string SP_GET_SUBDELEGACION_SYNC = "usp_ReadSyncSubdelegaciones";

        public SubdelegacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns the record only when the procedure yields exactly one row; zero rows and several
        /// rows both give null, so a caller cannot tell a missing key from a repeated one.
        /// </summary>
        public SubdelegacionDto GET_SUBDELEGACION(SubdelegacionDto dto)
        {
            string log = "";
            try
            {
              
                SubdelegacionDto lrdtoSubdelegacion = null;

                SqlCommand cmd = GetNewCommand(SP_GET_SUBDELEGACION);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.VarChar, dto.sCveSubdelegacion));

                // Builds a readable call text for the error log and writes the word null for a
                // missing key, e.g. keys 01 and null give "usp_ReadSubDelegacionesDes
                // @p_cCveDelegacion = 01, @p_cCveSubdelegacion = null". It is set before
                // ExecuteReader, so a failure there is logged with it.
                log = string.Concat("usp_ReadSubDelegacionesDes @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)) +
                    ", @p_cCveSubdelegacion = " + (dto.sCveSubdelegacion == null ? "null" : dto.sCveSubdelegacion);

                int numRowsReturned = 0;
                SqlDataReader dr = cmd.ExecuteReader();

                // One DTO is reused across the loop, so each row overwrites the previous one; this
                // does no harm because a result with more than one row is dropped below.
                SubdelegacionDto subdelegacionRow = new SubdelegacionDto();

                while (dr.Read())
                {
                    // Column order: delegation key, subdelegation key, description, street,
                    // exterior number, interior number, postal code, colonia, city.
                    int index = 0;
                    subdelegacionRow.sCveDelegacion = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sCveSubdelegacion = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sDescripcion = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sCalle = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sNumeroExterior = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sNumeroInterior = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sCodigoPostal = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sColonia = DBNullToNotNull.GetString(dr, index++);
                    subdelegacionRow.sCiudad = DBNullToNotNull.GetString(dr, index++);

                    numRowsReturned++;
                }

                dr.Close();

                if (numRowsReturned == 1)
                    lrdtoSubdelegacion = subdelegacionRow;
                else
                    lrdtoSubdelegacion = null;

                return lrdtoSubdelegacion;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("SubdelegacionDao - GET_SUBDELEGACION : " + log + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Unlike GET_SUBDELEGACION, this creates a new DTO for each row and returns all the rows;
        /// an empty result gives an empty list.
        /// </summary>
        public List<SubdelegacionDto> ObtenerSubdelegacionSync()
        {

            string procedimientoSql = "";
            // The command is built before the try, so a SqlException raised here is not logged by
            // this method.
            SqlCommand cmd = GetNewCommand(SP_GET_SUBDELEGACION_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            procedimientoSql = SP_GET_SUBDELEGACION_SYNC;
            SqlDataReader tabla = null;

            try
            {
                tabla = cmd.ExecuteReader();

                List<SubdelegacionDto> listSubdelegacion = new List<SubdelegacionDto>();

                while (tabla.Read())
                {
                    SubdelegacionDto dtoSubdelegacion;
                    int index = 0;
                    dtoSubdelegacion = new SubdelegacionDto();

                    dtoSubdelegacion.sCveDelegacion = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sCveSubdelegacion = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sDescripcion = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sCalle = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sNumeroExterior = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sNumeroInterior = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sCodigoPostal = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sColonia = DBNullToNotNull.GetString(tabla, index++);
                    dtoSubdelegacion.sCiudad = DBNullToNotNull.GetString(tabla, index++);

                    listSubdelegacion.Add(dtoSubdelegacion);
                }

                return listSubdelegacion;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SubdelegacionDao - SP_GET_SUBDELEGACION_SYNC : " + procedimientoSql + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The finally block closes the reader on every exit, including the normal return
                // and a rethrown exception, provided ExecuteReader returned one.
                if (tabla != null && tabla.IsClosed == false)
                {
                    tabla.Close();
                }
            }
        }
    }
}
