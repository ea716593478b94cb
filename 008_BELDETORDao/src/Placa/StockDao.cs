/*
 * Reads and writes food stock data through stored procedures, using the connection and transaction
 * given to the constructor and passed on to AbstractDao. Every query and movement method follows
 * one pattern: get a command from GetNewCommand for a procedure name, add any input parameters,
 * and build a readable text of the call in vQuery. It then executes the command and either maps
 * each reader row into DTOs or reads back an output parameter. UPDATE_STOCK_ALIMENTOS and
 * CREATE_VALE_STOCK run the same movement procedure and differ in the values they send, chiefly
 * @p_bTipoMovimiento. On a SqlException each method writes vQuery and the message to CommonLogger
 * before throwing, and no method here commits or rolls back the transaction.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Placa;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;


namespace BELDETOR.Dao.Placa
{
    /// <summary>
    /// Keeps no state of its own; each call builds a new command on the connection and transaction
    /// handed to AbstractDao, so every call on one instance runs inside that same transaction.
    /// </summary>
    public class StockDao : AbstractDao
    {
        
        #region Consts
        
        /// <summary>
        /// Alarm query run with no parameters by SEARCH_ALARMA_STOCK_ALIMENTOS.
        /// </summary>
        private const string SP_SEARCH_STOCK_ALIMENTOS = "usp_Pca_ReadAlarmaStock";
        
        /// <summary>
        /// Alarm report query, also run with no parameters; its rows carry ration and presentation
        /// counts instead of existence.
        /// </summary>
        private const string SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA = "usp_Pca_ReadAlarmaStockRep";
		
        private const string SP_SEARCH_STOCK_INGREDIENTES = "usp_Pca_ReadIngredientesStock";

        private const string SP_SEARCH_STOCK_INGREDIENTES_EXISTENTES = "usp_Pca_ReadIngredientesExistentesStock";

        private const string SP_SEARCH_STOCK_POR_INGREDIENTE = "usp_Pca_ReadStockPorIngrediente";

        /// <summary>
        /// Holds the same procedure name as SP_CREATE_VALE_STOCK, so updating stock and creating a
        /// voucher run one procedure, told apart only by the parameter values each method sends.
        /// </summary>
        private const string SP_UPDATE_STOCK_ALIMENTOS = "usp_Pca_CreateMovimientosStock";

        private const string SP_CREATE_VALE_STOCK = "usp_Pca_CreateMovimientosStock";

        private const string SP_SEARCH_STOCK_ALIMENTOS_REPORTE = "usp_Pca_ReadReporteStock";
		
        private const string SP_SEARCH_VALE_STOCK = "usp_Pca_ReadValeAlmacen";
                                                                         
		#endregion Consts

        #region Constructors
        
        /// <summary>
        /// Constructor con la conexion y la transaccion
        /// </summary>
        public StockDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
		#endregion Constructors

        #region Public Methods

        /// <summary>
        /// Consulta de Stock de alimentos
        /// </summary>
        public List<tbl_Pca_StockAlimentos_DetalleExtendedDto> SEARCH_ALARMA_STOCK_ALIMENTOS()
        {
            // Starts empty so the catch block can always log it; it stays empty if GetNewCommand
            // itself throws a SqlException.
            string vQuery = "";
            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS); //Nombre del sp

                // Without StoredProcedure the procedure name would be sent as plain SQL text and
                // any parameters added later would not bind as procedure arguments.
                vCmd.CommandType = CommandType.StoredProcedure;

                vQuery = SP_SEARCH_STOCK_ALIMENTOS;

                // The reader is indexed by column name below, so every name must match the
                // procedure's result set; a missing name throws IndexOutOfRangeException, which is
                // not a SqlException and is therefore not logged here.
                SqlDataReader sqlReader = vCmd.ExecuteReader();

                List<tbl_Pca_StockAlimentos_DetalleExtendedDto> lstStock = new List<tbl_Pca_StockAlimentos_DetalleExtendedDto>();

                while (sqlReader.Read())
                {
                    // Fills only the descriptions of the nested ingredient and stock-type DTOs,
                    // not their keys. Convert.ToString turns a database null into an empty string,
                    // but Convert.ToDecimal on a null throws InvalidCastException, which escapes
                    // the catch unlogged.
                    tbl_Pca_StockAlimentos_DetalleExtendedDto stock = 
                        new tbl_Pca_StockAlimentos_DetalleExtendedDto
                            {
                                iCveStockAlimentos = new tbl_Pca_StockAlimentosDto
                                            {
                                                iCveIngrediente = new tbl_Pca_IngredienteDto {cDescripcion = Convert.ToString(sqlReader["NombreIngrediente"])},
                                                iCveCatTipoStock = new tbl_Pca_CatTipoStock {cDescripcion = Convert.ToString(sqlReader["NombreStock"])}                                         
                                            },
                                dCantidadNecesaria = Convert.ToDecimal(sqlReader["CantidadNecesaria"]),
                                dExistencia = Convert.ToDecimal(sqlReader["Existencia"]),
                                dCantidadFaltante =  Convert.ToDecimal(sqlReader["CantidadFaltante"]),
                                cUnidadMedidaPresentacion = Convert.ToString(sqlReader["UnidadMedidaPresentacion"])
                            };
                        lstStock.Add(stock);
                }
                // The reader is closed before returning; while it stays open, the shared
                // connection cannot run another command unless multiple active result sets are
                // enabled.
                sqlReader.Close();
                return lstStock;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - GeneraAlarma : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }

        /// <summary>
        /// Consulta de Stock de alimentos para Reporte de Alarma
        /// </summary>
        public List<tbl_Pca_StockAlimentos_DetalleExtendedDto> SEARCH_STOCK_ALIMENTOS_REP_ALARMA()
        {
            string vQuery = "";
            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                vQuery = SP_SEARCH_STOCK_ALIMENTOS_REP_ALARMA;

                SqlDataReader sqlReader = vCmd.ExecuteReader();

                List<tbl_Pca_StockAlimentos_DetalleExtendedDto> lstStock = new List<tbl_Pca_StockAlimentos_DetalleExtendedDto>();

                while (sqlReader.Read())
                {
                    // Unlike the plain alarm query, this mapping sets the stock-type key but not
                    // its description, and keeps ration per child and presentation capacity as
                    // text. The column names, including NumeroRacines, must stay exactly as the
                    // procedure returns them.
                    tbl_Pca_StockAlimentos_DetalleExtendedDto stock =
                        new tbl_Pca_StockAlimentos_DetalleExtendedDto
                        {
                            iCveStockAlimentos = new tbl_Pca_StockAlimentosDto()
                            {
                                iCveCatTipoStock = new tbl_Pca_CatTipoStock
                                {
                                    iCveCatTipoStock = Convert.ToInt32(sqlReader["CveTipoStock"])
                                },
                                iCveIngrediente = new tbl_Pca_IngredienteDto { cDescripcion = Convert.ToString(sqlReader["NombreIngrediente"]) },
                                cRacionNino = Convert.ToString(sqlReader["RacionPorNino"])
                            },
                            iNumeroRaciones = Convert.ToInt32(sqlReader["NumeroRacines"]),
                            cUnidadMedidaPresentacion = Convert.ToString(sqlReader["UnidadMedidaPresentacion"]),
                            dCantidadNecesaria = Convert.ToDecimal(sqlReader["CantidadNecesaria"]),
                            cPresentacion = Convert.ToString(sqlReader["CapacidadDePresentacion"]),
                            iPresentacionesRequeridas = Convert.ToInt32(sqlReader["PresentacionesRequeridas"])
                        };
                    lstStock.Add(stock);
                }
                sqlReader.Close();
                return lstStock;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - ReporteAlarmaStock : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }


	    /// <summary>
        /// Consulta de Ingredientes de stock
        /// </summary>
        /// <param name="iCveTipoStock">Tipo de stock</param>
        public List<Pca_BaseDto <int>> SEARCH_STOCK_INGREDIENTES(int iCveTipoStock)
        {
            string vQuery = "";
            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_STOCK_INGREDIENTES); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                // The type argument goes through as given, so a 0 is sent as 0, not as a database
                // null.
                vCmd.Parameters.Add(NewInputParameter("@p_iCveTipoStock", iCveTipoStock));                
               
                // Log text only: a type of 0 is written as "@p_iCveTipoStock  = null", while 3 is
                // written as "= 3"; the parameter above still carries the actual value.
                vQuery = "usp_Pca_ReadIngredientesStock " +
                          "@p_iCveTipoStock  = " + (iCveTipoStock == 0 ? "null" : iCveTipoStock.ToString());

                SqlDataReader sqlReader = vCmd.ExecuteReader();

                List<Pca_BaseDto <int>> lstIngredientesStock = new List<Pca_BaseDto <int>>();

                while (sqlReader.Read())
                {
                    // Id is filled from the stock-of-food key, not an ingredient key, which is the
                    // kind of key SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO and the movement methods
                    // take as input.
                    Pca_BaseDto<int> ingrediente = new Pca_BaseDto<int>()
                      {
                          Id = Convert.ToInt32(sqlReader["iCveStockAlimentos"]),
                          Descripcion = Convert.ToString(sqlReader["cIngrediente"])
                      };

                    lstIngredientesStock.Add(ingrediente);
                }
                sqlReader.Close();
                return lstIngredientesStock;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - SEARCH_STOCK_INGREDIENTES : " + vQuery + " | Error: " + sqlExc.Message);

                // Unlike the other methods, this one throws a plain Exception carrying only the
                // message, so callers that catch SqlException do not catch it and the SQL error
                // number and stack are not passed on.
                throw new Exception(sqlExc.Message);
            }
        }

        /// <summary>
        /// Consulta de Ingredientes de stock existentes
        /// </summary>
        /// <param name="iCveCatTipoStock">Tipo de stock</param>
        public List<Pca_BaseDto <int>> SEARCH_STOCK_INGREDIENTES_EXISTENTES(int iCveCatTipoStock)
        {
            string vQuery = "";
            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_STOCK_INGREDIENTES_EXISTENTES); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                // Sent as a typed Int parameter named @p_iStock; 0 goes through as the integer 0
                // even though the log text shows it as null.
                vCmd.Parameters.Add(NewInputParameter("@p_iStock", SqlDbType.Int, iCveCatTipoStock));

                vQuery = "usp_Pca_ReadIngredientesExistentesStock " +
                          "@p_iStock  = " + (iCveCatTipoStock == 0 ? "null" : iCveCatTipoStock.ToString());

                SqlDataReader sqlReader = vCmd.ExecuteReader();

                List<Pca_BaseDto <int>> lstIngredientesStock = new List<Pca_BaseDto <int>>();

                while (sqlReader.Read())
                {
                    // This procedure's key column is CveStockAlimentos without the i prefix used
                    // by SEARCH_STOCK_INGREDIENTES, so the two mappings cannot share column names.
                    Pca_BaseDto<int> ingrediente = new Pca_BaseDto<int>()
                    {
                        Id = Convert.ToInt32(sqlReader["CveStockAlimentos"]),
                        Descripcion = Convert.ToString(sqlReader["NombreIngrediente"])
                    };

                    lstIngredientesStock.Add(ingrediente);
                }
                sqlReader.Close();
                return lstIngredientesStock;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - SEARCH_STOCK_INGREDIENTES_EXISTENTES : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }

        /// <summary>
        /// Consulta la existencia de un ingrediente en Stock
        /// </summary>
        /// <param name="cveStockAlimentos">Cve del stock de alimentos</param>
        public tbl_Pca_StockAlimentos_DetalleExtendedDto SEARCH_EXISTENCIA_POR_CVESTOCKALIMENTO(int cveStockAlimentos)
        {
            string vQuery = "";
            try
            {
                // Looks up one stock entry by its stock-of-food key through
                // SP_SEARCH_STOCK_POR_INGREDIENTE.
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_STOCK_POR_INGREDIENTE); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                vCmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", SqlDbType.Int, cveStockAlimentos));
                               
                // Log text only, with the value quoted: a key of 7 is logged as "@p_cIngrediente
                // = '7'", while the command itself sends @p_iCveStockAlimentos = 7.
                vQuery = "usp_Pca_ReadStockPorIngrediente " +
                          "@p_cIngrediente  = '" + (cveStockAlimentos == 0 ? "null" : cveStockAlimentos.ToString()) + "'";

                SqlDataReader sqlReader = vCmd.ExecuteReader();

                // Created before the loop, so an empty result returns this DTO with none of its
                // fields set here, and when several rows come back each overwrites the last,
                // leaving only the final row's values.
                tbl_Pca_StockAlimentos_DetalleExtendedDto ingrediente = new tbl_Pca_StockAlimentos_DetalleExtendedDto();
                
                while (sqlReader.Read())
                {
                    ingrediente.iCveStockAlimentos = new tbl_Pca_StockAlimentosDto()
                    {
                        iCveStockAlimentos = Convert.ToInt32(sqlReader["CveStockAlimento"]),
                        iCveIngrediente = new tbl_Pca_IngredienteDto { cDescripcion = Convert.ToString(sqlReader["NombreIngrediente"]) },
                        cRacionNino = Convert.ToString(sqlReader["RacionNino"])
                    };
                    ingrediente.cPresentacion = Convert.ToString(sqlReader["Presentacion"]);
                    ingrediente.dCantidadNecesaria = Convert.ToDecimal(sqlReader["CantidadNecesaria"]);
                    ingrediente.dExistencia = Convert.ToDecimal(sqlReader["Existencia"]);
                    ingrediente.cUnidadMedidaPresentacion = Convert.ToString(sqlReader["UnidadMedidaPresentacion"]);
                }

                sqlReader.Close();
                return ingrediente;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - SEARCH_STOCK_POR_INGREDIENTE : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }


        /// <summary>
        /// Actualizar el Stock de alimentos
        /// </summary>
        /// <param name="iCveStockAlimento">Cve del stock a modificar</param>
        /// <param name="dPresentacion">Presentacion</param>
        /// <param name="cUnidadPresentacion">Unidad de la presentacion</param>
        /// <param name="dCantidadAIngresar">Cantidad a ingresar</param>
        /// <returns>Resultado de la operacion</returns>
        public int UPDATE_STOCK_ALIMENTOS(int iCveStockAlimento, decimal dPresentacion ,string cUnidadPresentacion, decimal dCantidadAIngresar)
        {
            string vQuery = "";

            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_UPDATE_STOCK_ALIMENTOS); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                // The four caller values go in first; justification and movement type are fixed by
                // this method.
                vCmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", iCveStockAlimento)); //Cve del Stock a modificar                
                vCmd.Parameters.Add(NewInputParameter("@p_dPresentacion", dPresentacion)); //Descripcion de la presentacion
                vCmd.Parameters.Add(NewInputParameter("@p_cUnidadPresentacion", cUnidadPresentacion));
                vCmd.Parameters.Add(NewInputParameter("@p_dCantidad", dCantidadAIngresar)); //Cantidad a ingresar
                // Sends the four-character text NULL as a string value, not DBNull, so the
                // procedure receives non-null text.
                vCmd.Parameters.Add(NewInputParameter("@p_cJustificacion", "NULL")); // Justificación NULL
                // Movement type 1 here, against 0 in CREATE_VALE_STOCK, is what separates the two
                // kinds of movement in the shared procedure.
                vCmd.Parameters.Add(NewInputParameter("@p_bTipoMovimiento", SqlDbType.Bit, 1));// bTipoMovimiento = 1

                // Declared as output so the procedure can return its operation result; the value
                // is only available after the command has run.
                SqlParameter vParam = new SqlParameter("@p_iResultadoOperacion", SqlDbType.BigInt);
                vParam.Direction = ParameterDirection.Output;
                vCmd.Parameters.Add(vParam);

                // Example: (12, 2.5, "kg", 10) is logged as "@p_iCveStockAlimentos = 12,
                // @p_dPresentacion = 2.5, @p_cUnidadPresentacion = 'kg', @p_dCantidad = 10, ...",
                // with the decimals formatted in the current culture; zeros and a null unit appear
                // as null.
                vQuery = "usp_Pca_CreateMovimientosStock " +
                          "@p_iCveStockAlimentos = " + (iCveStockAlimento == 0 ? "null" : iCveStockAlimento.ToString()) +
                          ", @p_dPresentacion = " + (dPresentacion == 0 ? "null" : dPresentacion.ToString()) +
                          ", @p_cUnidadPresentacion = '" + (cUnidadPresentacion == null ? "null" : cUnidadPresentacion.ToString()) +
                          "', @p_dCantidad = " + (dCantidadAIngresar == 0 ? "null" : dCantidadAIngresar.ToString()) +
                          ", @p_cJustificacion = NULL, @p_bTipoMovimiento = 1";

                int iResultadoOpracion = 0;
                // ExecuteNonQuery has to finish before the output parameter is read, or its Value
                // is still unset.
                vCmd.ExecuteNonQuery();
                // The BigInt result is narrowed with Convert.ToInt32: a value outside the int
                // range throws OverflowException and a database null throws InvalidCastException,
                // and neither is a SqlException, so neither is logged.
                iResultadoOpracion = Convert.ToInt32(vCmd.Parameters["@p_iResultadoOperacion"].Value); return iResultadoOpracion;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - Actualiza Stock Alimentos : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }


        /// <summary>
        /// Alta de nuevo Vale en demeritos
        /// </summary>
        /// <param name="iCveStockAlimentos">Cve del stock de alimentos</param>
        /// <param name="dCantidad">Cantidad a descontar</param>
        /// <param name="cJustificacion">Justificacion</param>
        /// <returns>Resultado de la operacion</returns>
        public int CREATE_VALE_STOCK(int iCveStockAlimentos, decimal dCantidad, string cJustificacion)
        {
            string vQuery = "";

            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_CREATE_VALE_STOCK); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                vCmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", iCveStockAlimentos)); //Cve del ingrediente              
                // Presentation and unit are sent as 0 and an empty string because a voucher
                // movement carries only quantity and justification; the log text shows them as
                // null.
                vCmd.Parameters.Add(NewInputParameter("@p_dPresentacion", 0)); //Descripcion de la presentacion
                vCmd.Parameters.Add(NewInputParameter("@p_cUnidadPresentacion", ""));
                vCmd.Parameters.Add(NewInputParameter("@p_dCantidad", dCantidad)); //Cantidad a descontar
                vCmd.Parameters.Add(NewInputParameter("@p_cJustificacion", cJustificacion)); //Justificación 
                // Movement type 0 marks this as the voucher movement; it passes through
                // NewInputParameter without an explicit SqlDbType, unlike the Bit used in
                // UPDATE_STOCK_ALIMENTOS.
                vCmd.Parameters.Add(NewInputParameter("@p_bTipoMovimiento", 0));// bTipoMovimiento = 0

                // Read back after execution into the int result, with the same narrowing from
                // BigInt as in UPDATE_STOCK_ALIMENTOS.
                SqlParameter vParam = new SqlParameter("@p_iResultadoOperacion", SqlDbType.BigInt);
                vParam.Direction = ParameterDirection.Output;
                vCmd.Parameters.Add(vParam);

                // Example: (4, 1.5, "merma") is logged as "usp_Pca_CreateMovimientosStock
                // @p_iCveStockAlimentos = 4, @p_dPresentacion = null, @p_cUnidadPresentacion =
                // null, @p_dCantidad = 1.5, @p_dCantidad = 1.5, @p_cJustificacion = 'merma',
                // @p_bTipoMovimiento = 0".
                vQuery = "usp_Pca_CreateMovimientosStock " +
                          "@p_iCveStockAlimentos = " + iCveStockAlimentos.ToString() +
                          ", @p_dPresentacion = null, @p_cUnidadPresentacion = null, @p_dCantidad = " + dCantidad.ToString() +
                          ", @p_dCantidad = " + dCantidad.ToString() + 
                          ", @p_cJustificacion = '" + (cJustificacion == null ? "null" :  cJustificacion + "'") +
                          ", @p_bTipoMovimiento = 0";
                
                int iResultadoOpracion = 0;
                vCmd.ExecuteNonQuery();
                iResultadoOpracion = Convert.ToInt32(vCmd.Parameters["@p_iResultadoOperacion"].Value); return iResultadoOpracion;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - CREATE_VALE_STOCK : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }

        /// <summary>
        /// Reporte del Stock de alimentos
        /// </summary>
        public List<tbl_Pca_StockAlimentos_DetalleExtendedDto> SEARCH_STOCK_ALIMENTOS_REPORTE(bool bStock1, bool bStock2, bool bStock3)
        {
            string vQuery = "";
            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_STOCK_ALIMENTOS_REPORTE); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                // Each flag is sent as its own parameter; the procedure decides which stock types
                // to include in the report.
                vCmd.Parameters.Add(NewInputParameter("@bStock1", bStock1));
                vCmd.Parameters.Add(NewInputParameter("@bStock2", bStock2));
                vCmd.Parameters.Add(NewInputParameter("@bStock3", bStock3));      
                
                // Log text only: false is written as 0 and true through bool.ToString, so (true,
                // false, true) is logged as "@bStock1  = True, @bStock2  = 0, @bStock3  = True".
                vQuery = "usp_Pca_ReadReporteStock " +
                          "@bStock1  = "+ (!bStock1 ? "0" : bStock1.ToString()) +", "+
                          "@bStock2  = "+ (!bStock2 ? "0" : bStock2.ToString()) +", "+
                          "@bStock3  = "+ (!bStock3 ? "0" : bStock3.ToString()) +"";

                SqlDataReader sqlReader = vCmd.ExecuteReader();

                List<tbl_Pca_StockAlimentos_DetalleExtendedDto> lstStock = new List<tbl_Pca_StockAlimentos_DetalleExtendedDto>();

                while (sqlReader.Read())
                {
                    // The report's columns carry type prefixes (i, c, d) and differ from the alarm
                    // query's names even where the DTO fields are the same, so each mapping must
                    // follow its own procedure.
                    tbl_Pca_StockAlimentos_DetalleExtendedDto stock =
                        new tbl_Pca_StockAlimentos_DetalleExtendedDto
                        {
                            iCveStockAlimentos = new tbl_Pca_StockAlimentosDto
                            {
                                iCveCatTipoStock = new tbl_Pca_CatTipoStock
                                {
                                    iCveCatTipoStock = Convert.ToInt32(sqlReader["iCveTipoStock"]),
                                    cDescripcion = Convert.ToString(sqlReader["cNombreTipoStock"])
                                },
                                iCveIngrediente = new tbl_Pca_IngredienteDto { cDescripcion = Convert.ToString(sqlReader["cNombreIngrediente"]) }
                            },
                            cPresentacion = Convert.ToString(sqlReader["cPresentacion"]),
                            dCantidadNecesaria = Convert.ToDecimal(sqlReader["dCantidadNecesaria"]),
                            dExistencia = Convert.ToDecimal(sqlReader["dExistencia"]),
                            dCantidadFaltante = Convert.ToDecimal(sqlReader["dCantidadFaltante"]),
                            cUnidadMedidaPresentacion = Convert.ToString(sqlReader["cUnidadMedidaPresentacion"])
                        };
                    lstStock.Add(stock);
                }
                sqlReader.Close();
                return lstStock;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - SEARCH_STOCK_ALIMENTOS_REPORTE : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }


        /// <summary>
        /// Consulta de Generacion de Vale
        /// </summary>
        /// <param name="iCveMovimientoStock">Cve del movimiento de stock</param>
        /// <param name="bAcumulado">Indica si se consulta acumulado</param>
        public List<tbl_Pca_MovimientosStockExtendedDto> SEARCH_VALE_STOCK(int iCveMovimientoStock, bool bAcumulado)
        {
            string vQuery = "";
            try
            {
                SqlCommand vCmd = this.GetNewCommand(SP_SEARCH_VALE_STOCK); //Nombre del sp

                vCmd.CommandType = CommandType.StoredProcedure;

                // The movement key picks the voucher, and the accumulated flag is passed to the
                // procedure as given.
                vCmd.Parameters.Add(NewInputParameter("@p_iCveMovimientoStock", iCveMovimientoStock));
                vCmd.Parameters.Add(NewInputParameter("@p_bAcumulado", bAcumulado));

                // Example: (15, false) is logged as "usp_Pca_ReadValeAlmacen
                // @p_iCveMovimientoStock = 15 @p_bAcumulado = False".
                vQuery = "usp_Pca_ReadValeAlmacen " +
                          "@p_iCveMovimientoStock = " + iCveMovimientoStock + " " +
                          "@p_bAcumulado = " + bAcumulado.ToString();

                SqlDataReader sqlReader = vCmd.ExecuteReader();

                List<tbl_Pca_MovimientosStockExtendedDto> lstStock = new List<tbl_Pca_MovimientosStockExtendedDto>();

                while (sqlReader.Read())
                {
                    // Every voucher value, including date, capacity and quantity, is kept as text
                    // via Convert.ToString, so database nulls become empty strings instead of
                    // throwing. The justification column is read under the name Justificcion,
                    // exactly as written.
                    tbl_Pca_MovimientosStockExtendedDto stock = new tbl_Pca_MovimientosStockExtendedDto
                    {
                        iCveStockAlimentosDetalle = new tbl_Pca_StockAlimentos_DetalleDto
                        {
                            iCveStockAlimentos = new tbl_Pca_StockAlimentosDto
                            {
                                iCveIngrediente = new tbl_Pca_IngredienteDto { cDescripcion = Convert.ToString(sqlReader["NombreIngrediente"]) },
                            },
                            cPresentacion = Convert.ToString(sqlReader["Presentacion"])
                        },
                        cFolio = Convert.ToString(sqlReader["Folio"]),
                        cFechaLargaVale = Convert.ToString(sqlReader["FechaLarga"]),
                        cCapacidad = Convert.ToString(sqlReader["Capacidad"]),
                        cCantidadSolicitada = Convert.ToString(sqlReader["CantidadSolicitada"]),
                        cJustificacion = Convert.ToString(sqlReader["Justificcion"])
                    };
                        lstStock.Add(stock);
                }
                sqlReader.Close();
                return lstStock;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("StockDao - SEARCH_VALE_STOCK : " + vQuery + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
        }
        #endregion Public Methods

    }
}
