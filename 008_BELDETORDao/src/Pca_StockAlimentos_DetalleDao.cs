/*
 * Reads and updates food-stock detail rows through SQL Server stored procedures. Each method gets
 * a command, marks it as a stored procedure and adds any input parameters. It then runs the
 * command and maps the returned rows into DTOs by column position or by column name. One method
 * reads a sync set, one sends five key fields back for sync, and four read alarm, report and
 * per-item stock figures into nested extended DTOs. Each method stores a text form of its call in
 * a local string before executing, so a SqlException can be logged with it and then rethrown or
 * wrapped.
 */
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.Dao;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Adds no fields of its own. Every method builds its command with the inherited GetNewCommand
    /// and passes the connection and transaction it was constructed with on to AbstractDao.
    /// </summary>
    public class Pca_StockAlimentos_DetalleDao : AbstractDao
    {
        /* CONSTRUCTORS */

        public Pca_StockAlimentos_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }


        /* PUBLIC METHODS */

        #region SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC

        private const string SP_SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC = "usp_ReadSyncPca_StockAlimentos_Detalle";
        /// <summary>
        /// Returns each row of usp_ReadSyncPca_StockAlimentos_Detalle as a DTO, reading columns by
        /// position rather than by name. An empty result set gives an empty list, not null.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleDto> SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC()
        {
            string sentencia = String.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                // Set before execution so the catch block can log which procedure failed.
                sentencia = SP_SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC;

                int colIndex = 0;
                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_StockAlimentos_DetalleDto> d = new List<Pca_StockAlimentos_DetalleDto>();
                while (dr.Read())
                {
                    Pca_StockAlimentos_DetalleDto item;
                    // Reset for every row so each row starts again at column 0. The nine reads
                    // below must follow the procedure's column order: column 0 fills
                    // iCveStockAlimentosDetalle, column 4 fills CveLocalidad and column 8 fills
                    // dFechaEntrada. Reordering either side shifts every later value and can make
                    // a typed getter fail.
                    colIndex = 0;

                    item = new Pca_StockAlimentos_DetalleDto();

                    item.iCveStockAlimentosDetalle = DBNullToNotNull.GetInt(dr, colIndex++ );
                    item.CveNumeroUnidad = DBNullToNotNull.GetString(dr, colIndex++ );
                    item.CveDelegacion = DBNullToNotNull.GetString(dr, colIndex++ );
                    item.CveEsquema = DBNullToNotNull.GetString(dr, colIndex++ );
                    item.CveLocalidad = DBNullToNotNull.GetString(dr, colIndex++ );
                    item.iCveStockAlimentos = DBNullToNotNull.GetInt(dr, colIndex++ );
                    item.cPresentacion = DBNullToNotNull.GetString(dr, colIndex++ );
                    item.dExistencia = DBNullToNotNull.GetDecimal(dr, colIndex++ );
                    item.dFechaEntrada = DBNullToNotNull.GetDateTime(dr, colIndex++ );

                    
                    d.Add(item);
                }
                // Closing the reader frees the connection. SqlClient allows only one open reader
                // per connection unless multiple active result sets are enabled, so later commands
                // on the same connection depend on this.
                dr.Close();

                return d;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC : " + sentencia + " | Error: " + e.Message);
                // Rethrows the SqlException after logging, so callers can still catch it by type.
                // Exceptions of other types, such as a failed conversion, leave the method without
                // a log entry.
                throw e;
            }
        }

        #endregion


        #region UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC

        private const string SP_UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC = "usp_UpdateSyncPca_StockAlimentos_Detalle";
        /// <summary>
        /// Passes only the five key fields of dto to usp_UpdateSyncPca_StockAlimentos_Detalle;
        /// presentation, stock and entry date are not sent. Returns true whenever the procedure
        /// runs without an exception, so a failure shows up only as an exception.
        /// </summary>
        public bool UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC(Pca_StockAlimentos_DetalleDto dto)
        {
            string sentencia = String.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentosDetalle", SqlDbType.Int, dto.iCveStockAlimentosDetalle));
cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // Lists each parameter name followed by its value. For id 7 and unit U1 the text
                // begins "usp_UpdateSyncPca_StockAlimentos_Detalle  @p_iCveStockAlimentosDetalle =
                // 7 @p_CveNumeroUnidad = U1". Calling ToString on the string fields requires them
                // to be non-null.
                sentencia = SP_UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC + "  " + "@p_iCveStockAlimentosDetalle = " + dto.iCveStockAlimentosDetalle.ToString()+ 
						" @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString()+ 
						" @p_CveDelegacion = " + dto.CveDelegacion.ToString()+ 
						" @p_CveEsquema = " + dto.CveEsquema.ToString()+ 
						" @p_CveLocalidad = " + dto.CveLocalidad.ToString();
                bool bResult = false;
                int iResult;
                iResult = cmd.ExecuteNonQuery();

                bResult = true;

                return bResult;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC : " + sentencia + " | Error: " + e.Message);
                // The SqlException is replaced by a plain Exception whose message repeats the
                // procedure call and its parameter values. Callers must therefore catch Exception,
                // not SqlException.
                throw new Exception("Pca_StockAlimentos_DetalleDao - UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC : " + sentencia + " | Error: " + e.Message);
            }
        }

        #endregion

        #region Pca_StockAlimentos_Detalle

        private const string SP_SEARCH_STOCK_ALIMENTOS = "usp_Pca_ReadAlarmaStock";

        /// <summary>
        /// Reads the stock alarm list by column name. Each row builds a nested stock DTO holding
        /// only the ingredient and stock-type descriptions, plus the needed, existing and missing
        /// quantities and the presentation unit. Fields of the nested DTOs that are not set here
        /// keep their defaults.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleExtendedDto> SEARCH_ALARMA_STOCK_ALIMENTOS()
        {
            string sentencia = String.Empty;
             try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS);
                cmd.CommandType = CommandType.StoredProcedure;
           
                sentencia = SP_SEARCH_STOCK_ALIMENTOS;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_StockAlimentos_DetalleExtendedDto> d = new List<Pca_StockAlimentos_DetalleExtendedDto>();
                while (dr.Read())
                {
                    // Convert.ToDecimal throws InvalidCastException when a quantity column holds
                    // DBNull. An unknown column name makes the reader's indexer throw
                    // IndexOutOfRangeException. Neither is a SqlException, so both leave the
                    // method unlogged.
                    Pca_StockAlimentos_DetalleExtendedDto item = new Pca_StockAlimentos_DetalleExtendedDto ()
                    {
                        Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                        {
                            Pca_IngredienteDto = new Pca_IngredienteDto()
                            {
                                cDescripcion = Convert.ToString(dr["NombreIngrediente"])
                            },

                            Pca_CatTipoStock = new Pca_CatTipoStock()
                            {
                                cDescripcion = Convert.ToString(dr["NombreStock"])
                            }
                        },

                        dCantidadNecesaria = Convert.ToDecimal(dr["CantidadNecesaria"]),
                        dExistencia = Convert.ToDecimal(dr["Existencia"]),
                        dCantidadFaltante = Convert.ToDecimal(dr["CantidadFaltante"]),
                        cUnidadMedidaPresentacion = Convert.ToString(dr["UnidadMedidaPresentacion"])
                    };

                    
                    d.Add(item);
                }
                dr.Close();

                return d;

            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - GeneraAlarma : " + sentencia + " | Error: " + e.Message);
                // Only e.Message is carried into the new Exception, and the log entry is tagged
                // GeneraAlarma rather than with this method's name.
                throw new Exception(e.Message);
            }
        }

        #endregion

        #region Pca_StockAlimentos_Detalle

        private const string SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA = "usp_Pca_ReadAlarmaStockRep";

        /// <summary>
        /// Reads the alarm report rows. Unlike the alarm list, each row carries the stock-type key
        /// instead of its description, plus the per-child ration text and the ration count from the
        /// column named NumeroRacines. It also carries the presentation capacity and the number of
        /// presentations required.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleExtendedDto> SEARCH_STOCK_ALIMENTOS_REP_ALARMA()
        {
            string sentencia = String.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA);
                cmd.CommandType = CommandType.StoredProcedure;

                sentencia = SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA;

                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_StockAlimentos_DetalleExtendedDto> d = new List<Pca_StockAlimentos_DetalleExtendedDto>();
                while (dr.Read())
                {
                    Pca_StockAlimentos_DetalleExtendedDto item = new Pca_StockAlimentos_DetalleExtendedDto()
                    {
                        Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                        {
                            Pca_CatTipoStock = new Pca_CatTipoStock()
                            {
                                iCveCatTipoStock = Convert.ToInt32(dr["CveTipoStock"])
                            },
                            Pca_IngredienteDto = new Pca_IngredienteDto()
                            {
                                cDescripcion = Convert.ToString(dr["NombreIngrediente"])
                            },
                            cRacionNino = Convert.ToString(dr["RacionPorNino"])
                        },
                        iNumeroRaciones = Convert.ToInt32(dr["NumeroRacines"]),
                        cUnidadMedidaPresentacion = Convert.ToString(dr["UnidadMedidaPresentacion"]),
                        dCantidadNecesaria = Convert.ToDecimal(dr["CantidadNecesaria"]),
                        cPresentacion = Convert.ToString(dr["CapacidadDePresentacion"]),
                        iPresentacionesRequeridas = Convert.ToInt32(dr["PresentacionesRequeridas"])
                    };


                    d.Add(item);
                }
                dr.Close();

                return d;

            }
            catch (SqlException e)
            {
                // Logged under the tag ReporteAlarmaStock, and only e.Message is passed on to the
                // caller.
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - ReporteAlarmaStock : " + sentencia + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        #endregion

        #region Pca_StockAlimentos_Detalle_ByCveStockAlimentos

        private const string SP_SEARCH_STOCK_POR_INGREDIENTE = "usp_Pca_ReadStockPorIngrediente";

        /// <summary>
        /// Returns a single extended DTO for the given stock key and never returns null. Every row
        /// read overwrites the same object, so with several rows the last one wins. With no rows
        /// the DTO comes back just as its constructor left it, with none of these fields set.
        /// </summary>
        public Pca_StockAlimentos_DetalleExtendedDto SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO(int cveStockAlimentos)
        {
            string sentencia = String.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_POR_INGREDIENTE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", SqlDbType.Int, cveStockAlimentos));

                // The value 0 appears as 'null' only in this log text; the parameter itself still
                // carries 0. For key 15 the text ends "@p_cIngrediente  = '15'".
                sentencia = "usp_Pca_ReadStockPorIngrediente" + " " + "@p_cIngrediente " + " = '" + (cveStockAlimentos == 0 ? "null" : cveStockAlimentos.ToString()) + "'";
                SqlDataReader dr = cmd.ExecuteReader();
                Pca_StockAlimentos_DetalleExtendedDto d = new Pca_StockAlimentos_DetalleExtendedDto();
                while (dr.Read())
                {

                    // A fresh nested DTO is assigned for each row rather than the previous one
                    // being updated, so nothing from an earlier row stays in
                    // Pca_StockAlimentosDto.
                    d.Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                    {
                        iCveStockAlimentos = Convert.ToInt32(dr["CveStockAlimento"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto()
                        {
                            cDescripcion = Convert.ToString(dr["NombreIngrediente"])
                        },
                        cRacionNino = Convert.ToString(dr["RacionNino"])
                    };

                    d.cPresentacion = Convert.ToString(dr["Presentacion"]);
                    d.dCantidadNecesaria = Convert.ToDecimal(dr["CantidadNecesaria"]);
                    d.dExistencia = Convert.ToDecimal(dr["Existencia"]);
                    d.cUnidadMedidaPresentacion = Convert.ToString(dr["UnidadMedidaPresentacion"]);

                }
                dr.Close();

                return d;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - SEARCH_STOCK_POR_INGREDIENTE : " + sentencia + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        #endregion


        #region Pca_StockAlimentos_Detalle_ByStock

        private const string SP_SEARCH_STOCK_ALIMENTOS_REPORTE = "usp_Pca_ReadReporteStock";

        /// <summary>
        /// Reads the stock report. The three flags go to the procedure unchanged, and which rows
        /// they select is decided there. Each row fills the stock-type key and name, ingredient
        /// name, presentation, needed, existing and missing quantities, and unit.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleExtendedDto> SEARCH_STOCK_ALIMENTOS_REPORTE(bool bStock1, bool bStock2, bool bStock3)
        {
            string sentencia = String.Empty;
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS_REPORTE);
                cmd.CommandType = CommandType.StoredProcedure;

                // Uses the two-argument NewInputParameter overload, so no SqlDbType is given here,
                // unlike the other methods.
                cmd.Parameters.Add(NewInputParameter("@bStock1", bStock1));
                cmd.Parameters.Add(NewInputParameter("@bStock2", bStock2));
                cmd.Parameters.Add(NewInputParameter("@bStock3", bStock3));

                // Writes false as "0" and true through bool.ToString(). For flags (true, false,
                // true) the text is "usp_Pca_ReadReporteStock @bStock1  = True, @bStock2  = 0,
                // @bStock3  = True".
                sentencia = "usp_Pca_ReadReporteStock" + " " + "@bStock1 " + " = " + (bStock1 == false ? "0" : bStock1.ToString()) + ", @bStock2 " + " = " + (bStock2 == false ? "0" : bStock2.ToString()) + ", @bStock3 " + " = " + (bStock3 == false ? "0" : bStock3.ToString());
                SqlDataReader dr = cmd.ExecuteReader();
                List<Pca_StockAlimentos_DetalleExtendedDto> d = new List<Pca_StockAlimentos_DetalleExtendedDto>();
                while (dr.Read())
                {

                    Pca_StockAlimentos_DetalleExtendedDto item = new Pca_StockAlimentos_DetalleExtendedDto () 
                    {
                        Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                        {
                            Pca_CatTipoStock = new Pca_CatTipoStock ()
                            {
                                iCveCatTipoStock = Convert.ToInt32(dr["iCveTipoStock"]),
                                cDescripcion = Convert.ToString(dr["cNombreTipoStock"])
                            },
                            Pca_IngredienteDto = new Pca_IngredienteDto ()
                            {
                                 cDescripcion = Convert.ToString(dr["cNombreIngrediente"])
                            },
                        },
                        cPresentacion = Convert.ToString(dr["cPresentacion"]),
                        dCantidadNecesaria = Convert.ToDecimal(dr["dCantidadNecesaria"]),
                        dExistencia = Convert.ToDecimal(dr["dExistencia"]),
                        dCantidadFaltante = Convert.ToDecimal(dr["dCantidadFaltante"]),
                        cUnidadMedidaPresentacion = Convert.ToString(dr["cUnidadMedidaPresentacion"])                       
                    };
                    d.Add(item);
                }
                dr.Close();

                return d;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("Pca_StockAlimentos_DetalleDao - SEARCH_STOCK_ALIMENTOS_REPORTE : " + sentencia + " | Error: " + e.Message);
                throw new Exception(e.Message);
            }
        }

        #endregion
    }
}
