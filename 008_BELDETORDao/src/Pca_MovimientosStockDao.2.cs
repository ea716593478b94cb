/*
 * Reads and writes food-stock movement records through SQL Server stored procedures, building one
 * command per call with GetNewCommand of AbstractDao over the connection and transaction handed to
 * the constructor. Two methods serve a sync flow: one reads every row the sync procedure returns
 * into Pca_MovimientosStockDto by column position, and the other writes back unit, delegation,
 * schema and locality for one movement. Two more post movements into one shared creation
 * procedure, tell them apart by the @p_bTipoMovimiento flag and return the procedure's output
 * value. The last reads voucher rows for a movement. Each method logs a SqlException with a
 * readable rendering of the call before rethrowing.
 */
namespace BELDETOR.Dao
{
    using BELDETOR.Dto;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Data.SqlClient;
    using BELDETOR.Framework.Logger;
    using BELDETOR.Framework.Util;
    using BELDETOR.Dto.Placa;

    /// <summary>
    /// Passes its connection and transaction straight to AbstractDao and keeps no other state, so
    /// an instance works only against what it was built with.
    /// </summary>
    public class Pca_MovimientosStockDao : AbstractDao
    {
        #region Procedimientos almacenads

        /// <summary>
        /// Procedure pair used only by the two SYNC methods: one reads the rows, the other updates
        /// the location fields of one row.
        /// </summary>
        private const String SP_SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC = "usp_ReadSyncPca_MovimientosStock";
        private const String SP_UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC = "usp_UpdateSyncPca_MovimientosStock";

        #endregion
        private const String SP_UPDATE_STOCK_ALIMENTOS = "usp_Pca_CreateMovimientosStock";
        private const String SP_CREATE_VALE_STOCK = "usp_Pca_CreateMovimientosStock";
        /// <summary>
        /// Voucher read used by SEARCH_VALE_STOCK.
        /// </summary>
        private const String SP_SEARCH_VALE_STOCK = "usp_Pca_ReadValeAlmacen";

        /// <summary>
        /// Constructor para cuando es transaccional
        /// </summary>        
        public Pca_MovimientosStockDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Método para buscar los pca_MovimientosStock
        /// </summary>        
        public List<Pca_MovimientosStockDto> SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC()
        {
            String sqlQuery = "";
            // This procedure takes no parameters, so sqlQuery, which only feeds the log line, is
            // just the procedure name.
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;
            sqlQuery = SP_SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC;

            int counter = 0;
            // Declared outside the try so the finally block can close the reader whether the loop
            // finishes or a SqlException is thrown mid-read.
            SqlDataReader reader = null;
            try
            {
                reader = sqlCommand.ExecuteReader();
                List<Pca_MovimientosStockDto> list = new List<Pca_MovimientosStockDto>();
                while (reader.Read())
                {
                    Pca_MovimientosStockDto dto;
                    int index = 0;

                    // Columns are read by ordinal, so the procedure must return them in exactly
                    // this order: movement key, unit, delegation, schema, locality, folio,
                    // justification, stock detail key, quantity, date, movement type. Each
                    // DBNullToNotNull getter reads the column at the current index and then index
                    // advances by one.
                    dto = new Pca_MovimientosStockDto();
                    dto.iCveMovimientosStock = DBNullToNotNull.GetInt(reader, index++);
                    dto.CveNumeroUnidad = DBNullToNotNull.GetString(reader, index++);
                    dto.CveDelegacion = DBNullToNotNull.GetString(reader, index++);
                    dto.CveEsquema = DBNullToNotNull.GetString(reader, index++);
                    dto.CveLocalidad = DBNullToNotNull.GetString(reader, index++);
                    dto.cFolio = DBNullToNotNull.GetString(reader, index++);
                    dto.cJustificacion = DBNullToNotNull.GetString(reader, index++);
                    dto.iCveStockAlimentosDetalle = DBNullToNotNull.GetInt(reader, index++);
                    dto.dCantidad = DBNullToNotNull.GetDecimal(reader, index++);
                    dto.dFecha = DBNullToNotNull.GetDateTime(reader, index++);
                    dto.bTipoMovimiento = DBNullToNotNull.GetBool(reader, index++);

                    list.Add(dto);
                    counter++;
                }
                // A result set with no rows returns an empty list, never null.
                return list;
            }
            catch (SqlException ex)
            {
                // Only SqlException is logged here; other exceptions pass through unlogged, though
                // the finally block still closes the reader.
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC : " + sqlQuery + " | Error: " + ex.Message);
                /* Lanza la excepción generada */
                throw ex;
            }
            finally
            {
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        /// <summary>
        /// Método para actualizar el campo Número de Unidad de cada registro
        /// </summary>
        public bool UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC(Pca_MovimientosStockDto dto)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Only the movement key and the four location fields are sent; every other field
                // of the DTO is left out of this update.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMovimientosStock", SqlDbType.Int, dto.iCveMovimientosStock));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));
                // The log text is built before execution so a failure message shows the values
                // that were sent.
                sqlQuery = String.Concat(SP_UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC, "  ",
 "@p_iCveMovimientosStock = ", dto.iCveMovimientosStock.ToString(),
 " @p_CveNumeroUnidad = ", dto.CveNumeroUnidad.ToString(),
 " @p_CveDelegacion = ", dto.CveDelegacion.ToString(),
 " @p_CveEsquema = ", dto.CveEsquema.ToString(),
 " @p_CveLocalidad = ", dto.CveLocalidad.ToString()
);

                bool resultado = false;
                int executeResult = sqlCommand.ExecuteNonQuery();
                // Returns true whenever ExecuteNonQuery completes, whatever the affected-row
                // count; failure is signalled only through the exception.
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC : " + sqlQuery + " | Error: " + ex.Message);
                // Wraps the SqlException in a plain Exception carrying the same text as the log
                // line, so callers cannot catch it as SqlException.
                throw new Exception("Pca_MovimientosStockDao - UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC : " + sqlQuery + " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Guarda movimiento de entrada del stock de alimentos
        /// </summary>
        public int UPDATE_MOVIMIENTO_STOCK(int iCveStockAlimento, decimal dPresentacion, string cUnidadPresentacion, decimal dCantidadAIngresar)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_STOCK_ALIMENTOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Inputs are sent as given, including zeros; the "null" substitutions in the log
                // text below change only what is logged. For example dPresentacion 0 is sent as 0
                // but logged as null.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveStockAlimentos", iCveStockAlimento));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_dPresentacion", dPresentacion));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cUnidadPresentacion", cUnidadPresentacion));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_dCantidad", dCantidadAIngresar));
                // The justification is passed as the string "NULL".
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cJustificacion", "NULL"));
                // True is what marks this call as an entry movement on the procedure it shares
                // with CREATE_MOVIMIENTO_STOCK.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_bTipoMovimiento", true));
                // The procedure reports its outcome through this BigInt output parameter; it has
                // to be added before execution and can be read only after ExecuteNonQuery returns.
                SqlParameter output = new SqlParameter("@p_iResultadoOperacion", SqlDbType.BigInt);
                output.Direction = ParameterDirection.Output;
                sqlCommand.Parameters.Add(output);

                sqlQuery = String.Concat(SP_UPDATE_STOCK_ALIMENTOS,
                    " @p_iCveStockAlimentos = ", iCveStockAlimento == 0 ? "null" : iCveStockAlimento.ToString(),
                    ", @p_dPresentacion = ", dPresentacion == 0 ? "null" : dPresentacion.ToString(),
                    ", @p_cUnidadPresentacion = '", cUnidadPresentacion == null ? "null" : cUnidadPresentacion.ToString(),
                    "', @p_dCantidad = ", dCantidadAIngresar == 0 ? "null" : dCantidadAIngresar.ToString(),
                    ", @p_cJustificacion = NULL",
                    ", @p_bTipoMovimiento = 1");

                int resultado = 0;
                sqlCommand.ExecuteNonQuery();
                // Convert.ToInt32 narrows the BigInt; a value outside the Int32 range throws
                // OverflowException, which the SqlException handler does not catch.
                resultado = Convert.ToInt32(sqlCommand.Parameters["@p_iResultadoOperacion"].Value);

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - Actualiza Stock Alimentos : " + sqlQuery + " | Error: " + ex.Message);
                // Only the message text survives; callers receive a plain Exception instead of the
                // SqlException.
                throw new Exception(ex.Message);
            }
        }

        public int CREATE_MOVIMIENTO_STOCK(int iCveStockAlimentos, decimal dCantidad, string cJustificacion)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_CREATE_VALE_STOCK);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveStockAlimentos", iCveStockAlimentos));
                // Presentation and unit are fixed at 0 and an empty string here; the log text
                // below shows both as null.
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_dPresentacion", 0));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cUnidadPresentacion", ""));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_dCantidad", dCantidad));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_cJustificacion", cJustificacion));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_bTipoMovimiento", false));
                SqlParameter output = new SqlParameter("@p_iResultadoOperacion", SqlDbType.BigInt);
                output.Direction = ParameterDirection.Output;
                sqlCommand.Parameters.Add(output);

                // Log text only: the justification is quoted when present and written bare as null
                // when missing.
                sqlQuery = String.Concat(SP_CREATE_VALE_STOCK,
                " @p_iCveStockAlimentos = ", iCveStockAlimentos.ToString(),
                ", @p_dPresentacion = null", ", @p_cUnidadPresentacion = null",
                ", @p_dCantidad = ", dCantidad.ToString(),
                ", @p_dCantidad = ", dCantidad.ToString(),
                ", @p_cJustificacion = '", cJustificacion == null ? "null" : cJustificacion + "'",
                ", @p_bTipoMovimiento = 0");
                int resultado = 0;
                sqlCommand.ExecuteNonQuery();
                // The output value goes through ToString and is then parsed; an output of 42
                // becomes "42" and then 42.
                resultado = Convert.ToInt32(sqlCommand.Parameters["@p_iResultadoOperacion"].Value.ToString());
                return resultado;
            }
            catch (SqlException ex)
            {
                // The log tag reads CREATE_VALE_STOCK, which is the constant name, not the method
                // name.
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - CREATE_VALE_STOCK : " + sqlQuery + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Reads the voucher rows for one movement, passing bAcumulado to the procedure unchanged.
        /// Each row becomes an extended DTO whose ingredient name and presentation sit in nested
        /// stock-detail, stock and ingredient objects created fresh for that row.
        /// </summary>
        public List<tbl_Pca_MovimientosStockExtendedDto> SEARCH_VALE_STOCK(int iCveMovimientoStock, bool bAcumulado)
        {
            String sqlQuery = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_VALE_STOCK);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveMovimientoStock", iCveMovimientoStock));
                sqlCommand.Parameters.Add(AbstractDao.NewInputParameter("@p_bAcumulado", bAcumulado));
                sqlQuery = String.Concat(SP_SEARCH_VALE_STOCK,
 " @p_iCveMovimientoStock = ", iCveMovimientoStock.ToString(),
 " @p_bAcumulado = ", bAcumulado.ToString()
);

                SqlDataReader reader = sqlCommand.ExecuteReader();
                List<tbl_Pca_MovimientosStockExtendedDto> resultado = new List<tbl_Pca_MovimientosStockExtendedDto>();
                while (reader.Read())
                {
                    // Columns are read by name rather than position, so the procedure's column
                    // order does not matter but each of these names must exist in its result;
                    // Convert.ToString turns a database null into an empty string.
                    tbl_Pca_MovimientosStockExtendedDto tmp = new tbl_Pca_MovimientosStockExtendedDto()
                    {
                        Pca_StockAlimentos_DetalleDto = new Pca_StockAlimentos_DetalleDto()
                        {
                            Pca_StockAlimentosDto = new Pca_StockAlimentosDto()
                            {
                                Pca_IngredienteDto = new Pca_IngredienteDto()
                                {
                                    cDescripcion = Convert.ToString(reader["NombreIngrediente"])
                                },
                            },
                            cPresentacion = Convert.ToString(reader["Presentacion"]),
                        },
                        cFolio = Convert.ToString(reader["Folio"]),
                        cFechaLargaVale = Convert.ToString(reader["FechaLarga"]),
                        cCapacidad = Convert.ToString(reader["Capacidad"]),
                        cCantidadSolicitada = Convert.ToString(reader["CantidadSolicitada"]),
                        cJustificacion = Convert.ToString(reader["Justificcion"])
                    };
                    resultado.Add(tmp);
                }
                // Closing the reader here frees the connection for the next command in the same
                // transaction.
                reader.Close();
                return resultado;
            }
            catch (SqlException ex)
            {
                // The logged text holds the movement key and the flag as they were sent.
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - SEARCH_VALE_STOCK : " + sqlQuery + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
    }
}
