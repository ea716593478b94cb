/*
 * Reads and writes ration-summary records through four stored procedures on the caller's
 * connection and transaction. Two methods serve synchronisation: one maps rows by column position
 * into Pca_ConcentradoRacionesDto, and one sends a record's key and location codes back.
 * SEARCH_CONCENTRADOS_RACIONES reads by column name and rebuilds, for each summary, a list of
 * minuta entries from a count plus the first-minuta and last-minuta columns.
 * INSERT_CONCENTRADO_RACIONES returns the scalar the procedure yields as an int. Each method keeps
 * a text form of its call only for logging, and on a SqlException it logs that text before
 * throwing.
 */
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class Pca_ConcentradoRacionesDao : AbstractDao
    {
        #region "Constructor"
        /// <summary>
        /// Passes the caller's connection and transaction to AbstractDao, whose GetNewCommand
        /// creates every command below; this class never opens, commits or closes them.
        /// </summary>
        public Pca_ConcentradoRacionesDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion

        #region "StoreProcedures"
        private const string SP_SEARCH_PCA_CONCENTRADO_RACIONES_SYNC = "usp_ReadSyncPca_ConcentradoRaciones";
        private const string SP_UPDATE_PCA_CONCENTRADO_RACIONES_SYNC = "usp_UpdateSyncPca_ConcentradoRaciones";
        private const string SP_SEARCH_CONCENTRADOS_RACIONES = "usp_Pca_ReadConcentradosRaciones";
        private const string SP_INSERT_CONCENTRADO_RACIONES = "usp_Pca_GenerarConcentradoRaciones";
        #endregion

        /// <summary>
        /// Returns an empty list when the procedure yields no rows.
        /// </summary>
        public List<Pca_ConcentradoRacionesDto> SEARCH_PCA_CONCENTRADO_RACIONES_SYNC()
        {
            string SQL = string.Empty;

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_CONCENTRADO_RACIONES_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                SQL = SP_SEARCH_PCA_CONCENTRADO_RACIONES_SYNC;

                var oRows = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<Pca_ConcentradoRacionesDto> lConcentradodosRaciones = new List<Pca_ConcentradoRacionesDto>();

                while (dr.Read())
                {
                    // Ordinal reads, so the procedure must return columns 0 to 9 in this order:
                    // key, unit, delegation, scheme, locality, creation date, start date, end
                    // date, Planeado, Automatico. Any shift in that order puts values into the
                    // wrong fields.
                    var column = 0;
                    Pca_ConcentradoRacionesDto item = new Pca_ConcentradoRacionesDto();
                    item.iCveConcentradoRaciones = DBNullToNotNull.GetInt(dr, column++);
                    item.CveNumeroUnidad = DBNullToNotNull.GetString(dr, column++);
                    item.CveDelegacion = DBNullToNotNull.GetString(dr, column++);
                    item.CveEsquema = DBNullToNotNull.GetString(dr, column++);
                    item.CveLocalidad = DBNullToNotNull.GetString(dr, column++);
                    item.dFechaCreacion = DBNullToNotNull.GetDateTime(dr, column++);
                    item.dFechaInicio = DBNullToNotNull.GetDateTime(dr, column++);
                    item.dFechaFin = DBNullToNotNull.GetDateTime(dr,column++);
                    item.bPlaneado = DBNullToNotNull.GetBool(dr, column++);
                    item.bAutomatico = DBNullToNotNull.GetBool(dr, column++);
                    lConcentradodosRaciones.Add(item);
                    oRows++;
                }

                dr.Close();
                return lConcentradodosRaciones;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - SEARCH_PCA_CONCENTRADO_RACIONES_SYNC : " + SQL + " | Error: " + ex.Message);
                // Rethrows the same SqlException object, so this is the only method in the class
                // whose caller receives a SqlException rather than a plain Exception.
                throw ex;
            }
        }

        /// <summary>
        /// Sends the record key and the four location codes, with the codes typed as VarChar. Dates
        /// and flags are not sent.
        /// </summary>
        public bool UPDATE_PCA_CONCENTRADO_RACIONES_SYNC(Pca_ConcentradoRacionesDto dto)
        {
            string SQL = string.Empty;

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_CONCENTRADO_RACIONES_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", SqlDbType.Int, dto.iCveConcentradoRaciones));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // Log text only, with the parts joined by spaces and no commas. ToString is called
                // on each of the four codes, so all four must be non-null when this text is built,
                // which happens before the command runs.
                SQL = "usp_UpdateSyncPca_ConcentradoRaciones  @p_iCveConcentradoRaciones = " + dto.iCveConcentradoRaciones.ToString() +
                                        " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() +
                                        " @p_CveDelegacion = " + dto.CveDelegacion.ToString() +
                                        " @p_CveEsquema = " + dto.CveEsquema.ToString() +
                                        " @p_CveLocalidad = " + dto.CveLocalidad.ToString();
                // Returns true once ExecuteNonQuery completes; the affected row count is not
                // checked.
                bool bClose = false;
                int retorno = sqlCommand.ExecuteNonQuery();
                bClose = true;
                return bClose;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - UPDATE_PCA_CONCENTRADO_RACIONES_SYNC : " + SQL + " | Error: " + ex.Message);
                throw new Exception(this.GetType().Name + " - UPDATE_PCA_CONCENTRADO_RACIONES_SYNC : " + SQL + " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Reads every summary by column name, so column order does not matter here, unlike the
        /// sync read. The result list is created before the try, and one summary is added per row.
        /// </summary>
        public List<Pca_ConcentradoRacionesDto> SEARCH_CONCENTRADOS_RACIONES()
        {
            string SQL = String.Empty;
            List<Pca_ConcentradoRacionesDto> lConcentradosRaciones = new List<Pca_ConcentradoRacionesDto>();
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_CONCENTRADOS_RACIONES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                SQL = SP_SEARCH_CONCENTRADOS_RACIONES;

                SqlDataReader dr = sqlCommand.ExecuteReader();

                while (dr.Read())
                {
                    Pca_ConcentradoRacionesDto item = new Pca_ConcentradoRacionesDto
                    {
                        iCveConcentradoRaciones = DBNullToNotNull.GetInt(dr, "CveConcentradoRaciones"),
                        dFechaCreacion = DBNullToNotNull.GetDateTime(dr, "FechaCreacion"),
                        dFechaInicio = DBNullToNotNull.GetDateTime(dr, "FechaInicio"),
                        dFechaFin = DBNullToNotNull.GetDateTime(dr, "FechaFin"),
                        bPlaneado = DBNullToNotNull.GetBool(dr, "Planeado"),
                        bAutomatico = DBNullToNotNull.GetBool(dr, "Automatico"),
                        Lista_Pca_MinutaDesarrolladaDto = new List<Pca_MinutaDesarrolladaDto>()
                    };

                    // MinutasGeneradas sets how many minuta entries the loop adds; a count of zero
                    // or less leaves the list empty.
                    Int32 totalMinutasActuales = DBNullToNotNull.GetInt(dr, "MinutasGeneradas");

                    // Only the first and last entries are filled from the row, and the middle
                    // entries are empty DTOs that just keep the count right. For example, a count
                    // of 3 gives [first number and date, empty, last number and date]. A count of
                    // 1 gives only the first entry, because the numeroMinuta == 1 test comes
                    // before the last-entry test, so the last-minuta columns are never read in
                    // that case.
                    for (int numeroMinuta = 1; numeroMinuta <= totalMinutasActuales; numeroMinuta++)
                    { 
                        Pca_MinutaDesarrolladaDto itemDetalle;

                        if(numeroMinuta == 1)
                        {
                         itemDetalle = new Pca_MinutaDesarrolladaDto(){
                                iNumeroMinuta = DBNullToNotNull.GetInt(dr, "NumeroPrimeraMinuta"),
                                dFechaAplicacion = DBNullToNotNull.GetDateTime(dr, "FechaPrimeraMinuta"),
                            };
                        }
                        else if (numeroMinuta == totalMinutasActuales)
                        {
                            itemDetalle = new Pca_MinutaDesarrolladaDto()
                            {
                                iNumeroMinuta = DBNullToNotNull.GetInt(dr, "NumeroUltimaMinuta"),
                                dFechaAplicacion = DBNullToNotNull.GetDateTime(dr, "FechaUltimaMinuta"),
                            };
                        }
                        else
                        {
                            itemDetalle = new Pca_MinutaDesarrolladaDto();
                        }
                        item.Lista_Pca_MinutaDesarrolladaDto.Add(itemDetalle);
                    
                    }

                    lConcentradosRaciones.Add(item);
                }

                dr.Close();
                return lConcentradosRaciones;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - SEARCH_CONCENTRADOS_RACIONES  : " + SQL + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Inserts a summary from its creation, start and end dates and its two flags; neither the
        /// key nor any location code is sent. It returns the procedure's scalar result as an int.
        /// </summary>
        public int INSERT_CONCENTRADO_RACIONES(Pca_ConcentradoRacionesDto concentradoRaciones)
        {
            string SQL = String.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_CONCENTRADO_RACIONES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaCreacion", SqlDbType.DateTime, concentradoRaciones.dFechaCreacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, concentradoRaciones.dFechaInicio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, concentradoRaciones.dFechaFin));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bPlaneado", SqlDbType.Bit, concentradoRaciones.bPlaneado));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bAutomatico", SqlDbType.Bit, concentradoRaciones.bAutomatico));
                // Log text only. The creation date is always written, while the start date, end
                // date and flags are written as null when unset. ToShortDateString uses the
                // current culture and drops the time, so a logged date can differ from the exact
                // value sent.
                SQL = "usp_Pca_GenerarConcentradoRaciones  @p_dFechaCreacion = " + concentradoRaciones.dFechaCreacion.ToShortDateString() +
                    ", @p_dFechaInicio = " + ((concentradoRaciones.dFechaInicio == null)? "null" : concentradoRaciones.dFechaInicio.Value.ToShortDateString()) +
                    ", @p_dFechaFin = " + ((concentradoRaciones.dFechaFin == null)?"null":concentradoRaciones.dFechaFin.Value.ToShortDateString()) +
                    ", @p_bPlaneado = " + ((concentradoRaciones.bPlaneado == null) ? "null" : concentradoRaciones.bPlaneado.ToString()) +
                    ", @p_bAutomatico = " + ((concentradoRaciones.bAutomatico == null) ? "null" : concentradoRaciones.bAutomatico.ToString());

                // ExecuteScalar returns the first column of the first row. Convert.ToInt32 turns a
                // null result (no rows) into 0 and throws InvalidCastException for DBNull, which
                // the SqlException catch below does not handle.
                Int32 concentradoRacionesGen = Convert.ToInt32(sqlCommand.ExecuteScalar());
                return concentradoRacionesGen;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog(this.GetType().Name + " - INSERT_CONCENTRADO_RACIONES : " + SQL + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

    
    }
}
