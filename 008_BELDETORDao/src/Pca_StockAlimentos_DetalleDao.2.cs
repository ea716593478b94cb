/*
 * Runs the stored procedures for food stock detail rows and maps their result rows into DTOs: a
 * sync read and sync update, two alarm queries, a per-item stock lookup and a filtered stock
 * report. Every method gets its command from the base class's GetNewCommand, which the constructor
 * feeds with the caller's connection and transaction, and marks it as a stored procedure call. The
 * readers walk the rows once and build new DTOs, either by column position or by column name. A
 * local sQuery string holds readable call text that is used only in the error log line. On a
 * SqlException, each method logs through CommonLogger and then rethrows.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond what the base class keeps, so each call depends only on the
    /// connection and transaction passed in at construction.
    /// </summary>
    public class Pca_StockAlimentos_DetalleDao : AbstractDao
    {
        //Procedimiento almacenado para buscar
        private const string SP_SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC = "usp_ReadSyncPca_StockAlimentos_Detalle";
        //Procedimiento almacenado para actualizar
        private const string SP_UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC = "usp_UpdateSyncPca_StockAlimentos_Detalle";

        /// <summary>
        /// Used by SEARCH_ALARMA_STOCK_ALIMENTOS.
        /// </summary>
        private const  string  SP_SEARCH_STOCK_ALIMENTOS= "usp_Pca_ReadAlarmaStock";

        /// <summary>
        /// Used by SEARCH_STOCK_ALIMENTOS_REP_ALARMA.
        /// </summary>
        private const string SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA = "usp_Pca_ReadAlarmaStockRep";

        /// <summary>
        /// Used by SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO.
        /// </summary>
        private const string SP_SEARCH_STOCK_POR_INGREDIENTE = "usp_Pca_ReadStockPorIngrediente";

        /// <summary>
        /// Used by SEARCH_STOCK_ALIMENTOS_REPORTE.
        /// </summary>
        private const string SP_SEARCH_STOCK_ALIMENTOS_REPORTE = "usp_Pca_ReadReporteStock";

        /// <summary>
        /// The connection and transaction go to AbstractDao, and every command in this class is
        /// built from them through GetNewCommand.
        /// </summary>
        public Pca_StockAlimentos_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{

		}

        /// <summary>
        /// Readsync para obtener informacion de los ingredientes utilizados en la cocina
        /// </summary>
        /// <returns></returns>
        public List<Pca_StockAlimentos_DetalleDto> SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC()
        {
            // Here the log text is only the procedure name, because this call sends no parameters.
            string sQuery = "";            
            SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            sQuery = SP_SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC;
            int i = 0;
            SqlDataReader dataReader = null;

            try
            {
                // The reader is closed in the finally block, so it is released whether the mapping
                // loop finishes or throws.
                dataReader = cmd.ExecuteReader(); ;

                List<Pca_StockAlimentos_DetalleDto> pca_StockAlimentos_DetalleDtoList = new List<Pca_StockAlimentos_DetalleDto>();
                while (dataReader.Read())
                {
                    Pca_StockAlimentos_DetalleDto Pca_StockAlimentos_DetalleDto;
                    // Columns are read by position, so the procedure must return them in this
                    // exact order: 0 detail key, 1 unit, 2 delegation, 3 schema, 4 locality, 5
                    // stock key, 6 presentation, 7 quantity, 8 entry date. Adding or reordering a
                    // column shifts every later field.
                    int index = 0;
                    Pca_StockAlimentos_DetalleDto = new Pca_StockAlimentos_DetalleDto();
                    Pca_StockAlimentos_DetalleDto.iCveStockAlimentosDetalle = DBNullToNotNull.GetInt(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.CveNumeroUnidad = DBNullToNotNull.GetString(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.CveDelegacion = DBNullToNotNull.GetString(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.CveEsquema = DBNullToNotNull.GetString(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.CveLocalidad = DBNullToNotNull.GetString(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.iCveStockAlimentos = DBNullToNotNull.GetInt(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.cPresentacion = DBNullToNotNull.GetString(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.dExistencia = DBNullToNotNull.GetDecimal(dataReader, index++);
                    Pca_StockAlimentos_DetalleDto.dFechaEntrada = DBNullToNotNull.GetDateTime(dataReader, index++);
                    pca_StockAlimentos_DetalleDtoList.Add(Pca_StockAlimentos_DetalleDto);
                    ++i;
                }
                return pca_StockAlimentos_DetalleDtoList;
            }
            catch(SqlException exc)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC : " + sQuery + " | Error: " + exc.Message);
                // Only SqlException is logged; any other exception type leaves the method
                // unlogged, and the finally block still runs in both cases.
                throw exc;
            }
            finally
            {
                // The reader is still null if ExecuteReader threw, and the IsClosed check avoids a
                // second Close.
                if (dataReader != null && !dataReader.IsClosed)
                {
                    dataReader.Close();
                }

            }
        }

        /// <summary>
        /// Readsync para actualizar la informacion de los alimentos
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC(Pca_StockAlimentos_DetalleDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                // Only the detail key and the four location keys are sent; presentation, quantity,
                // entry date and stock key are not passed to the procedure.
                cmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentosDetalle", SqlDbType.Int, dto.iCveStockAlimentosDetalle));
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // The four string keys must be non-null, because calling ToString on a null key
                // throws a NullReferenceException before the command runs, and that exception is
                // not caught or logged here.
                sQuery = "usp_UpdateSyncPca_StockAlimentos_Detalle " +
                " @p_iCveStockAlimentosDetalle = " + dto.iCveStockAlimentosDetalle.ToString() +
                " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() +
                " @p_CveDelegacion = " + dto.CveDelegacion.ToString() +
                " @p_CveEsquema = " + dto.CveEsquema.ToString() +
                " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                bool Result = false;


                int count = cmd.ExecuteNonQuery();
                // The result is true whenever ExecuteNonQuery returns, even if it affected zero
                // rows; failures surface only as exceptions.
                Result = true;
                return Result;

            }
            catch (SqlException exc)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC : " + sQuery + " | Error: " + exc.Message);
                // Callers receive a plain Exception whose message repeats the logged text, not the
                // original SqlException.
                throw new Exception("Pca_StockAlimentos_DetalleDao - UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC : " + sQuery + " | Error: " + exc.Message);
            }


        }


        /// <summary>
        /// Consulta para obtener la alarma de los alimentos.
        /// </summary>
        /// <returns></returns>
        public List<Pca_StockAlimentos_DetalleExtendedDto> SEARCH_ALARMA_STOCK_ALIMENTOS()
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS);
                cmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_STOCK_ALIMENTOS;
                // Columns here are read by name, so their order in the result set does not matter,
                // but the names must match exactly.
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                List<Pca_StockAlimentos_DetalleExtendedDto> dtos = new List<Pca_StockAlimentos_DetalleExtendedDto>();

                while (sqlDataReader.Read())
                {
                    // Each row builds a three-level graph: the ingredient name and stock type name
                    // go into the nested stock DTO, and the quantities and unit go on the outer
                    // DTO. Convert.ToString turns a NULL text column into an empty string.
                    // Convert.ToDecimal on a NULL number throws InvalidCastException, which is not
                    // a SqlException and so skips the log.
                    Pca_StockAlimentos_DetalleExtendedDto dto = new Pca_StockAlimentos_DetalleExtendedDto()
                    {
                        Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                        {
                            Pca_IngredienteDto = new Pca_IngredienteDto()
                            {
                                cDescripcion = Convert.ToString(sqlDataReader["NombreIngrediente"])
                            },
                            Pca_CatTipoStock = new Pca_CatTipoStock()
                            {
                                cDescripcion = Convert.ToString(sqlDataReader["NombreStock"])
                            }
                        },
                        dCantidadNecesaria = Convert.ToDecimal(sqlDataReader["CantidadNecesaria"]),
                        dExistencia = Convert.ToDecimal(sqlDataReader["Existencia"]),
                        dCantidadFaltante = Convert.ToDecimal(sqlDataReader["CantidadFaltante"]),
                        cUnidadMedidaPresentacion = Convert.ToString(sqlDataReader["UnidadMedidaPresentacion"])
                    };
                    dtos.Add(dto);
                }
                sqlDataReader.Close();

                return dtos;
            }
            catch (SqlException exc)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - GeneraAlarma : " + sQuery + " | Error: " + exc.Message);
                // The log label is "GeneraAlarma", not the method name, so search the log for that
                // label; the rethrown Exception carries only the message.
                throw new Exception(exc.Message);
            }
        }



        /// <summary>
        /// Devuelve los datos para el Reporte de los alimentos que presentan una alarma
        /// </summary>
        /// <returns></returns>
        public List<Pca_StockAlimentos_DetalleExtendedDto> SEARCH_STOCK_ALIMENTOS_REP_ALARMA()
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA);
                cmd.CommandType = CommandType.StoredProcedure;
                sQuery = SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA;
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                List<Pca_StockAlimentos_DetalleExtendedDto> dtos = new List<Pca_StockAlimentos_DetalleExtendedDto>();

                while (sqlDataReader.Read())
                {
                    // This report reads the stock type key instead of its name, plus ration per
                    // child, ration count, presentation capacity and required presentations. The
                    // ration count column must be returned as "NumeroRacines", exactly as spelled
                    // here. Convert.ToInt32 throws InvalidCastException if any integer column is
                    // NULL.
                    Pca_StockAlimentos_DetalleExtendedDto dto = new Pca_StockAlimentos_DetalleExtendedDto()
                    {
                        Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                        {
                            Pca_CatTipoStock = new Pca_CatTipoStock()
                            {
                                iCveCatTipoStock = Convert.ToInt32(sqlDataReader["CveTipoStock"])
                            },
                            Pca_IngredienteDto = new Pca_IngredienteDto()
                            {
                                cDescripcion = Convert.ToString(sqlDataReader["NombreIngrediente"])
                            },
                            cRacionNino = Convert.ToString(sqlDataReader["RacionPorNino"])
                        },
                        iNumeroRaciones = Convert.ToInt32(sqlDataReader["NumeroRacines"]),
                        cUnidadMedidaPresentacion = Convert.ToString(sqlDataReader["UnidadMedidaPresentacion"]),
                        dCantidadNecesaria = Convert.ToDecimal(sqlDataReader["CantidadNecesaria"]),
                        cPresentacion = Convert.ToString(sqlDataReader["CapacidadDePresentacion"]),
                        iPresentacionesRequeridas = Convert.ToInt32(sqlDataReader["PresentacionesRequeridas"])

                    };
                    dtos.Add(dto);
                }
                sqlDataReader.Close();

                return dtos;

            }

            catch (SqlException exc)
            {
                // Logged under the label "ReporteAlarmaStock".
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - ReporteAlarmaStock : " + sQuery + " | Error: " + exc.Message);
                throw new Exception(exc.Message);
            }
        }

        /// <summary>
        /// Devuelve la cantidad total  agrupada de stock por cveStockAlimentos 
        /// </summary>
        /// <param name="cveStockAlimentos"></param>
        /// <returns></returns>

        public Pca_StockAlimentos_DetalleExtendedDto SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO(int cveStockAlimentos)
        {
           string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_POR_INGREDIENTE);
                cmd.CommandType = CommandType.StoredProcedure; 
                // The key is sent as an int parameter, so a value of 0 reaches the procedure as 0.
                cmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", SqlDbType.Int, cveStockAlimentos));

                // This text is used only in the log and names a different parameter than the one
                // sent. For example, a key of 0 is logged as 'null', while a key of 15 is logged
                // as '15'.
                sQuery = "usp_Pca_ReadStockPorIngrediente @p_cIngrediente  = '" + (cveStockAlimentos == 0 ? "null" : cveStockAlimentos.ToString()) +"'";

                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                // The DTO is created before reading, so if there are no rows the caller gets an
                // empty DTO whose Pca_StockAlimentosDto is null. If there are several rows, each
                // one overwrites the fields, so only the last row survives.
                Pca_StockAlimentos_DetalleExtendedDto dto = new Pca_StockAlimentos_DetalleExtendedDto();
                  
                        while (sqlDataReader.Read())
                        {
                            // A new nested stock DTO is assigned on each row rather than updated,
                            // so no values from an earlier row remain.
                            dto.Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                            {
                                iCveStockAlimentos = Convert.ToInt32(sqlDataReader["CveStockAlimento"]),
                                Pca_IngredienteDto = new Pca_IngredienteDto()
                                {
                                    cDescripcion = Convert.ToString(sqlDataReader["NombreIngrediente"])
                                },
                                cRacionNino = Convert.ToString(sqlDataReader["RacionNino"])                                
                            };
                            dto.cPresentacion = Convert.ToString(sqlDataReader["Presentacion"]);
                            dto.dCantidadNecesaria = Convert.ToDecimal(sqlDataReader["CantidadNecesaria"]);
                            dto.dExistencia = Convert.ToDecimal(sqlDataReader["Existencia"]);
                            dto.cUnidadMedidaPresentacion = Convert.ToString(sqlDataReader["UnidadMedidaPresentacion"]);
                    }
                sqlDataReader.Close();

                 return dto;
              }

           catch (SqlException exc)
             {
                // Logged under the procedure's purpose name rather than the method name.
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - SEARCH_STOCK_POR_INGREDIENTE : " + sQuery + " | Error: " + exc.Message);
                throw new Exception(exc.Message);
             }
        }

        /// <summary>
        /// busqueda para el reporte de altimentos segun los parametros seleccionados
        /// </summary>
        /// <param name="bStock1"></param>
        /// <param name="bStock2"></param>
        /// <param name="bStock3"></param>
        /// <returns></returns>
        public List<Pca_StockAlimentos_DetalleExtendedDto> SEARCH_STOCK_ALIMENTOS_REPORTE(bool bStock1, bool bStock2, bool bStock3)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS_REPORTE);
                cmd.CommandType = CommandType.StoredProcedure;
                // Each flag goes to its own procedure parameter, and the caller's combination of
                // the three chooses which stock groups the report covers.
                cmd.Parameters.Add(NewInputParameter("@bStock1", bStock1));
                cmd.Parameters.Add(NewInputParameter("@bStock2", bStock2));
                cmd.Parameters.Add(NewInputParameter("@bStock3", bStock3));

                // This text is used only in the log: a false flag prints "0" and a true flag
                // prints "True". For example, (true, false, true) gives "@bStock1  = True,
                // @bStock2  = 0, @bStock3  = True".
                sQuery = "usp_Pca_ReadReporteStock @bStock1  = " + (!bStock1 ? "0" : bStock1.ToString()) + ", @bStock2  = " +
                        (!bStock2 ? "0" : bStock2.ToString()) + ", @bStock3  = " +
                        (!bStock3 ? "0" : bStock3.ToString());
                
                SqlDataReader sqlDataReader = cmd.ExecuteReader();

                List<Pca_StockAlimentos_DetalleExtendedDto> dtos = new List<Pca_StockAlimentos_DetalleExtendedDto>();

                while (sqlDataReader.Read())
                {
                    // Unlike the alarm queries, this procedure's columns carry type prefixes
                    // (iCveTipoStock, cNombreIngrediente and so on), and both the stock type key
                    // and its name are filled in.
                    Pca_StockAlimentos_DetalleExtendedDto dto = new Pca_StockAlimentos_DetalleExtendedDto()
                    {
                        Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                        {
                            Pca_CatTipoStock = new Pca_CatTipoStock()
                            {
                                iCveCatTipoStock = Convert.ToInt32(sqlDataReader["iCveTipoStock"]),
                                cDescripcion = Convert.ToString(sqlDataReader["cNombreTipoStock"])
                            },
                            Pca_IngredienteDto = new Pca_IngredienteDto()
                            {
                                cDescripcion = Convert.ToString(sqlDataReader["cNombreIngrediente"])
                            }
                        },
                        cPresentacion = Convert.ToString(sqlDataReader["cPresentacion"]),
                        dCantidadNecesaria = Convert.ToDecimal(sqlDataReader["dCantidadNecesaria"]),
                        dExistencia = Convert.ToDecimal(sqlDataReader["dExistencia"]),
                        dCantidadFaltante = Convert.ToDecimal(sqlDataReader["dCantidadFaltante"]),
                        cUnidadMedidaPresentacion = Convert.ToString(sqlDataReader["cUnidadMedidaPresentacion"])
                    };
                    dtos.Add(dto);
                }
                // The reader is closed only after all rows are mapped, and the list is empty if
                // the report returns no rows.
                sqlDataReader.Close();

                return dtos;
            }
            catch (SqlException exc)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - SEARCH_STOCK_ALIMENTOS_REPORTE : " + sQuery + " | Error: " + exc.Message);
                // As in the other readers, only the message of the SqlException is passed on,
                // after the log line is written.
                throw new Exception(exc.Message);
            }
        }

    }
}
