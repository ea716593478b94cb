/*
 * Data access for ration concentrate records through stored procedures. Two sync methods read the
 * rows the sync procedure returns and write location keys back for one record. A search returns
 * each concentrate with a list of its minutas built from counts in the row, and an insert creates
 * a record and returns the key the procedure hands back. The class holds only procedure names and
 * works on the connection and transaction handed to the base class, never opening, committing or
 * closing them. Each method composes a script string of the call for logging only. On a
 * SqlException it logs that string, then rethrows the exception as it is in the sync read and
 * wraps it in a new Exception elsewhere.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_ConcentradoRacionesDao : AbstractDao
    {
        private const string SP_SEARCH_PCA_CONCENTRADO_RACIONES_SYNC = "usp_ReadSyncPca_ConcentradoRaciones";
        private const string SP_UPDATE_PCA_CONCENTRADO_RACIONES_SYNC = "usp_UpdateSyncPca_ConcentradoRaciones";
        private const string SP_SEARCH_CONCENTRADOS_RACIONES = "usp_Pca_ReadConcentradosRaciones";
        private const string SP_INSERT_CONCENTRADO_RACIONES = "usp_Pca_GenerarConcentradoRaciones";

        /// <summary>
        /// The caller's connection and transaction go straight to the base class. Nothing in this
        /// class closes or commits them.
        /// </summary>
        public Pca_ConcentradoRacionesDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Maps each row by column name, so the order of columns in the result does not matter but
        /// the names must match exactly. An empty result gives an empty list.
        /// </summary>
        public List<Pca_ConcentradoRacionesDto> SEARCH_PCA_CONCENTRADO_RACIONES_SYNC()
        {
            string script = "";
            SqlCommand command = GetNewCommand(SP_SEARCH_PCA_CONCENTRADO_RACIONES_SYNC);
            command.CommandType = CommandType.StoredProcedure;
            script = SP_SEARCH_PCA_CONCENTRADO_RACIONES_SYNC;
            int i = 0;
            SqlDataReader dataReader = null;
            try
            {
                dataReader = command.ExecuteReader();

                List<Pca_ConcentradoRacionesDto> listResult = new List<Pca_ConcentradoRacionesDto>();

                while (dataReader.Read())
                {
                    Pca_ConcentradoRacionesDto concentradoC;
                    int j = 0;
                    concentradoC = new Pca_ConcentradoRacionesDto();
                    // Convert.ToInt32, ToDateTime and ToBoolean throw InvalidCastException on
                    // DBNull, so these columns must never be null. That exception is not a
                    // SqlException, so it escapes without being logged.
                    concentradoC.iCveConcentradoRaciones = Convert.ToInt32(dataReader["iCveConcentradoRaciones"]);
                    // A DBNull text column becomes an empty string here, because DBNull.ToString
                    // returns an empty string.
                    concentradoC.CveNumeroUnidad = dataReader["CveNumeroUnidad"].ToString();
                    concentradoC.CveDelegacion = dataReader["CveDelegacion"].ToString();
                    concentradoC.CveEsquema = dataReader["CveEsquema"].ToString();
                    concentradoC.CveLocalidad = dataReader["CveLocalidad"].ToString();
                    concentradoC.dFechaCreacion = Convert.ToDateTime(dataReader["dFechaCreacion"]);
                    // The nullable dates use that same empty-string test: a DBNull value maps to
                    // null, otherwise the value is unboxed directly, which requires the column to
                    // hold a datetime.
                    concentradoC.dFechaInicio = string.IsNullOrEmpty(dataReader["dFechaInicio"].ToString()) ? (DateTime?)null : (DateTime)dataReader["dFechaInicio"];
                    concentradoC.dFechaFin = string.IsNullOrEmpty(dataReader["dFechaFin"].ToString()) ? (DateTime?)null : (DateTime)dataReader["dFechaFin"];
                    concentradoC.bPlaneado = Convert.ToBoolean(dataReader["bPlaneado"]);
                    concentradoC.bAutomatico = Convert.ToBoolean(dataReader["bAutomatico"]);

                    listResult.Add(concentradoC);
                    i++;
                }

                return listResult;

            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_ConcentradoRacionesDao - SEARCH_PCA_CONCENTRADO_RACIONES_SYNC : " + script + " | Error: " + e.Message);
                // Rethrows the same SqlException object rather than wrapping it. Callers of this
                // method therefore see SqlException, while the other methods here surface a plain
                // Exception.
                throw e;
            }
            finally
            {
                // Closing in finally covers both the return and the throw path.
                if (dataReader != null && !dataReader.IsClosed)
                {
                    dataReader.Close();
                }
            }
        }

        /// <summary>
        /// Returns true once the call completes, whatever the affected-row count. Errors come back
        /// as exceptions, never as false.
        /// </summary>
        public Boolean UPDATE_PCA_CONCENTRADO_RACIONES_SYNC(Pca_ConcentradoRacionesDto dto)
        {
            string script = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_UPDATE_PCA_CONCENTRADO_RACIONES_SYNC);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", SqlDbType.Int, dto.iCveConcentradoRaciones));
                command.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                command.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // The log text separates parameters with spaces and no commas, so it is for
                // reading in the log, not for pasting and running.
                script = "usp_UpdateSyncPca_ConcentradoRaciones  @p_iCveConcentradoRaciones = "
                       + dto.iCveConcentradoRaciones.ToString()
                       + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString()
                       + " @p_CveDelegacion = " + dto.CveDelegacion.ToString()
                       + " @p_CveEsquema = " + dto.CveEsquema.ToString()
                       + " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                Boolean wasUpdated = false;
                int resultado = command.ExecuteNonQuery();
                wasUpdated = true;

                return wasUpdated;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_ConcentradoRacionesDao - UPDATE_PCA_CONCENTRADO_RACIONES_SYNC : " + script + " | Error: " + e.Message);
                throw new Exception("Pca_ConcentradoRacionesDao - UPDATE_PCA_CONCENTRADO_RACIONES_SYNC : " + script + " | Error: " + e.Message);
            }
        }



        /// <summary>
        /// Unlike the sync read, this maps columns whose names drop the type prefix, such as
        /// CveConcentradoRaciones and FechaCreacion. It reads them through DBNullToNotNull rather
        /// than Convert and fills no location keys.
        /// </summary>
        public List<Pca_ConcentradoRacionesDto> SEARCH_CONCENTRADOS_RACIONES()
        {
            string script = "";
            List<Pca_ConcentradoRacionesDto> listaConcentrados = new List<Pca_ConcentradoRacionesDto>();

            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_CONCENTRADOS_RACIONES);
                command.CommandType = CommandType.StoredProcedure;
                script = SP_SEARCH_CONCENTRADOS_RACIONES;

                SqlDataReader dataReader = command.ExecuteReader();

                while (dataReader.Read())
                {
                    Pca_ConcentradoRacionesDto dto = new Pca_ConcentradoRacionesDto();

                    dto.iCveConcentradoRaciones = BELDETOR.Framework.Util.DBNullToNotNull.GetInt(dataReader, "CveConcentradoRaciones");
                    dto.dFechaCreacion = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(dataReader, "FechaCreacion");
                    dto.dFechaInicio = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(dataReader, "FechaInicio");
                    dto.dFechaFin = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(dataReader, "FechaFin");
                    dto.bPlaneado = BELDETOR.Framework.Util.DBNullToNotNull.GetBool(dataReader, "Planeado");
                    dto.bAutomatico = BELDETOR.Framework.Util.DBNullToNotNull.GetBool(dataReader, "Automatico");

                    // The minuta list is rebuilt from count and first/last columns of the same
                    // row, not from separate rows, so only the first and last entries carry a
                    // number and date.
                    dto.Lista_Pca_MinutaDesarrolladaDto = new List<Pca_MinutaDesarrolladaDto>();

                    // Worked case: MinutasGeneradas 4 yields four entries. Entry 1 comes from
                    // NumeroPrimeraMinuta and FechaPrimeraMinuta, entries 2 and 3 are empty, and
                    // entry 4 comes from NumeroUltimaMinuta and FechaUltimaMinuta. With 1, only
                    // the first-minuta entry is made, because the i == 1 test is checked before
                    // the last-minuta test. With 0 or less, the list stays empty.
                    int minutasGeneradas = BELDETOR.Framework.Util.DBNullToNotNull.GetInt(dataReader, "MinutasGeneradas");
                    for (int i = 1; i <= minutasGeneradas; i++)
                    {
                        Pca_MinutaDesarrolladaDto minutaDesarrolladaDto;

                        if(i == 1)
                        {
                            minutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
                            {
                                iNumeroMinuta = BELDETOR.Framework.Util.DBNullToNotNull.GetInt(dataReader, "NumeroPrimeraMinuta"),
                                dFechaAplicacion = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(dataReader, "FechaPrimeraMinuta")
                            };
                        }
                        else if (i == minutasGeneradas)
                        {
                            minutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto()
                            {
                                iNumeroMinuta = BELDETOR.Framework.Util.DBNullToNotNull.GetInt(dataReader, "NumeroUltimaMinuta"),
                                dFechaAplicacion = BELDETOR.Framework.Util.DBNullToNotNull.GetDateTime(dataReader, "FechaUltimaMinuta")
                            };
                        }
                        else
                        {
                            // Middle entries are blank placeholders so that the list length still
                            // equals MinutasGeneradas.
                            minutaDesarrolladaDto = new Pca_MinutaDesarrolladaDto();
                        }                        

                        dto.Lista_Pca_MinutaDesarrolladaDto.Add(minutaDesarrolladaDto);
                    }                    

                    listaConcentrados.Add(dto);
                }
                // The reader must be closed before another command runs on the same connection,
                // unless multiple active result sets are enabled.
                dataReader.Close();

                return listaConcentrados;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_ConcentradoRacionesDao - " + "SEARCH_CONCENTRADOS_RACIONES" + "  : " + script + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        /// <summary>
        /// Runs the insert procedure and returns the first column of its first result row,
        /// converted to int.
        /// </summary>
        public int INSERT_CONCENTRADO_RACIONES(Pca_ConcentradoRacionesDto concentradoRaciones)
        {
            string script = "";
            try
            {
                SqlCommand command = GetNewCommand(SP_INSERT_CONCENTRADO_RACIONES);
                command.CommandType = CommandType.StoredProcedure;
                // The nullable start and end dates are passed without conversion. How a null value
                // becomes a SQL NULL is left to NewInputParameter.
                command.Parameters.Add(NewInputParameter("@p_dFechaCreacion", SqlDbType.DateTime, concentradoRaciones.dFechaCreacion));
                command.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, concentradoRaciones.dFechaInicio));
                command.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, concentradoRaciones.dFechaFin));
                command.Parameters.Add(NewInputParameter("@p_bPlaneado", SqlDbType.Bit, concentradoRaciones.bPlaneado));
                command.Parameters.Add(NewInputParameter("@p_bAutomatico", SqlDbType.Bit, concentradoRaciones.bAutomatico));

                // Dates are logged with ToShortDateString under the current culture, so times of
                // day do not appear. A null start or end date prints as null.
                script = "usp_Pca_GenerarConcentradoRaciones  @p_dFechaCreacion = " + concentradoRaciones.dFechaCreacion.ToShortDateString() + ", " +
                                                      "@p_dFechaInicio = " + (concentradoRaciones.dFechaInicio == null ? "null" : concentradoRaciones.dFechaInicio.Value.ToShortDateString()) + ", " +
                                                      "@p_dFechaFin = " + (concentradoRaciones.dFechaFin == null ? "null" : concentradoRaciones.dFechaFin.Value.ToShortDateString()) + ", " +
                                                      "@p_bPlaneado = " + (concentradoRaciones.bPlaneado == null ? "null" : concentradoRaciones.bPlaneado.ToString()) + ", " +
                                                      "@p_bAutomatico = " + (concentradoRaciones.bAutomatico == null ? "null" : concentradoRaciones.bAutomatico.ToString());

                // ExecuteScalar returns null when the procedure yields no rows, and
                // Convert.ToInt32 turns that into 0. A DBNull first value would throw
                // InvalidCastException instead, which is not caught here.
                int iCveConcentradoRaciones = Convert.ToInt32(command.ExecuteScalar());

                return iCveConcentradoRaciones;                
            }
            catch (SqlException sqlex)
            {
                CommonLogger.EscribeLog("Pca_ConcentradoRacionesDao - " + "INSERT_CONCENTRADO_RACIONES" + " : " + script + " | Error: " + sqlex.Message);
                throw new Exception(sqlex.Message);
            }


        }
    }
}
