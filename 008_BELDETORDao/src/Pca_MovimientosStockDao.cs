/*
 * Reads and writes stock-movement rows through stored procedures, using the connection and
 * transaction the caller passes to the AbstractDao base. One method reads rows from the sync read
 * procedure, and another sends a row's keys back to the sync update procedure. Two methods post
 * movements through one shared procedure, told apart by @p_bTipoMovimiento, and return its output
 * result code. A fifth method reads the lines of a vale by movement key. Each method builds a
 * readable call string for the log only, runs the command, and on SqlException logs that string
 * with the server message before rethrowing; the server receives the parameters, not the string.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_MovimientosStockDao : AbstractDao
    {
        private const String SP_SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC = "usp_ReadSyncPca_MovimientosStock";
        private const String SP_UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC = "usp_UpdateSyncPca_MovimientosStock";
        /// <summary>
        /// This constant and the next name the same procedure; UPDATE_MOVIMIENTO_STOCK and
        /// CREATE_MOVIMIENTO_STOCK differ only in the argument values they send to it.
        /// </summary>
        private const String SP_UPDATE_STOCK_ALIMENTOS = "usp_Pca_CreateMovimientosStock";
        private const String SP_CREATE_VALE_STOCK = "usp_Pca_CreateMovimientosStock";
        private const String SP_SEARCH_VALE_STOCK = "usp_Pca_ReadValeAlmacen";

        /// <summary>
        /// Takes the caller's connection and transaction and passes both unchanged to AbstractDao;
        /// every command below comes from the base's GetNewCommand.
        /// </summary>
        public Pca_MovimientosStockDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns one DTO for each row of the sync read procedure and sends it no parameters; an
        /// empty result gives an empty list, never null.
        /// </summary>
        public List<Pca_MovimientosStockDto> SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC()
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                query = SP_SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC;
                int count = 0;

                SqlDataReader reader = cmd.ExecuteReader();
                List<Pca_MovimientosStockDto> list = new List<Pca_MovimientosStockDto>();
                while (reader.Read())
                {
                    Pca_MovimientosStockDto element;
                    int i = 0;
                    element = new Pca_MovimientosStockDto();
                    // Columns are read by position through the running index i, so the procedure
                    // must return them in exactly this order: movement key, unit, delegation,
                    // schema, locality, folio, justification, stock detail key, quantity, date,
                    // movement type. Inserting a column shifts every later field.
                    element.iCveMovimientosStock = DBNullToNotNull.GetInt(reader, i++);
                    element.CveNumeroUnidad = DBNullToNotNull.GetString(reader, i++);
                    element.CveDelegacion = DBNullToNotNull.GetString(reader, i++);
                    element.CveEsquema = DBNullToNotNull.GetString(reader, i++);
                    element.CveLocalidad = DBNullToNotNull.GetString(reader, i++);
                    element.cFolio = DBNullToNotNull.GetString(reader, i++);
                    element.cJustificacion = DBNullToNotNull.GetString(reader, i++);
                    element.iCveStockAlimentosDetalle = DBNullToNotNull.GetInt(reader, i++);
                    element.dCantidad = DBNullToNotNull.GetDecimal(reader, i++);
                    element.dFecha = DBNullToNotNull.GetDateTime(reader, i++);
                    element.bTipoMovimiento = DBNullToNotNull.GetBool(reader, i++);
                    list.Add(element);
                    count++;
                }
                // The reader is closed before returning so the connection is free to run the next
                // command.
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC : "
                    + query + " | Error: " + ex.Message);
                // Only SqlException is logged here, and it is rethrown as is; any other exception
                // passes through unlogged.
                throw ex;
            }
        }

        /// <summary>
        /// Sends the movement key and the four location keys of dto to the sync update procedure
        /// and returns true whenever the call completes, whatever number of rows it affected;
        /// failures surface as exceptions, not as false.
        /// </summary>
        public bool UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC(Pca_MovimientosStockDto dto)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveMovimientosStock", System.Data.SqlDbType.Int, dto.iCveMovimientosStock));
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", System.Data.SqlDbType.VarChar, dto.CveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", System.Data.SqlDbType.VarChar, dto.CveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", System.Data.SqlDbType.VarChar, dto.CveEsquema));
                cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", System.Data.SqlDbType.VarChar, dto.CveLocalidad));
                // This string exists only for the log and is built after the parameters. Calling
                // ToString on a null CveNumeroUnidad, CveDelegacion, CveEsquema or CveLocalidad
                // throws NullReferenceException here before the command runs, so all four must be
                // set.
                query = SP_UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC + "  @p_iCveMovimientosStock = " + dto.iCveMovimientosStock.ToString() + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() + " @p_CveDelegacion = " + dto.CveDelegacion.ToString() + " @p_CveEsquema = " + dto.CveEsquema.ToString() + " @p_CveLocalidad = " + dto.CveLocalidad.ToString();
                Boolean result = false;
                int rowCount = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC : "
                    + query + " | Error: " + ex.Message);
                // Callers receive a plain Exception whose message repeats the logged text, so they
                // cannot catch SqlException from this method.
                throw new Exception("Pca_MovimientosStockDao - UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC : "
                    + query + " | Error: " + ex.Message);
            }
        }

        public int UPDATE_MOVIMIENTO_STOCK(int iCveStockAlimento, decimal dPresentacion, string cUnidadPresentacion, decimal dCantidadAIngresar)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_STOCK_ALIMENTOS);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", iCveStockAlimento));
                cmd.Parameters.Add(NewInputParameter("@p_dPresentacion", dPresentacion));
                cmd.Parameters.Add(NewInputParameter("@p_cUnidadPresentacion", cUnidadPresentacion));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidad", dCantidadAIngresar));
                cmd.Parameters.Add(NewInputParameter("@p_cJustificacion", "NULL"));
                cmd.Parameters.Add(NewInputParameter("@p_bTipoMovimiento", true));
                // The output is declared BigInt and converted to int after execution. A result
                // above 2147483647 makes Convert.ToInt32 throw OverflowException, which the
                // SqlException handler does not catch.
                SqlParameter oParam = new SqlParameter("@p_iResultadoOperacion", System.Data.SqlDbType.BigInt);
                oParam.Direction = System.Data.ParameterDirection.Output;
                cmd.Parameters.Add(oParam);
                // Zero numbers and a null unit appear as null only in this log text; the command
                // still sends the real values. With dPresentacion 0, for example, the log reads
                // @p_dPresentacion = null while 0 is passed.
                query = SP_UPDATE_STOCK_ALIMENTOS + " @p_iCveStockAlimentos = " + (iCveStockAlimento == 0 ? "null" : iCveStockAlimento.ToString()) + ", @p_dPresentacion = " + (dPresentacion == 0 ? "null" : dPresentacion.ToString()) + ", @p_cUnidadPresentacion = '" + (cUnidadPresentacion == null ? "null" : cUnidadPresentacion.ToString()) + "', @p_dCantidad = " + (dCantidadAIngresar == 0 ? "null" : dCantidadAIngresar.ToString()) + ", @p_cJustificacion = NULL, @p_bTipoMovimiento = 1";
                int rowCount = 0;
                cmd.ExecuteNonQuery();
                rowCount = Convert.ToInt32(cmd.Parameters["@p_iResultadoOperacion"].Value);
                return rowCount;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - Actualiza Stock Alimentos : " + query + " | Error: " + ex.Message);
                // Only the server message survives in the thrown exception; the log line above is
                // the only place the call text is kept.
                throw new Exception(ex.Message);
            }
        }

        public int CREATE_MOVIMIENTO_STOCK(int iCveStockAlimentos, decimal dCantidad, string cJustificacion)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_CREATE_VALE_STOCK);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveStockAlimentos", iCveStockAlimentos));
                cmd.Parameters.Add(NewInputParameter("@p_dPresentacion", 0));
                cmd.Parameters.Add(NewInputParameter("@p_cUnidadPresentacion", ""));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidad", dCantidad));
                cmd.Parameters.Add(NewInputParameter("@p_cJustificacion", cJustificacion));
                cmd.Parameters.Add(NewInputParameter("@p_bTipoMovimiento", false));
                SqlParameter oParam = new SqlParameter("@p_iResultadoOperacion", System.Data.SqlDbType.BigInt);
                oParam.Direction = System.Data.ParameterDirection.Output;
                cmd.Parameters.Add(oParam);
                query = SP_CREATE_VALE_STOCK + " @p_iCveStockAlimentos = " + iCveStockAlimentos.ToString() + ", @p_dPresentacion = null, @p_cUnidadPresentacion = null, @p_dCantidad = " + dCantidad.ToString() + ", @p_dCantidad = " + dCantidad.ToString() + ", @p_cJustificacion = '" + (cJustificacion == null ? "null" : cJustificacion + "'") + ", @p_bTipoMovimiento = 0";
                int rowCount = 0;
                cmd.ExecuteNonQuery();
                // Here the output goes through ToString before Convert.ToInt32, so the same int
                // range applies, and non-numeric text raises FormatException.
                rowCount = Convert.ToInt32(cmd.Parameters["@p_iResultadoOperacion"].Value.ToString());
                return rowCount;

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - CREATE_VALE_STOCK : "
                    + query + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns one extended DTO for each vale line of the movement key; bAcumulado is passed to
        /// the procedure unchanged and is not used on this side.
        /// </summary>
        public List<tbl_Pca_MovimientosStockExtendedDto> SEARCH_VALE_STOCK(int iCveMovimientoStock, bool bAcumulado)
        {
            String query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_VALE_STOCK);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveMovimientoStock", iCveMovimientoStock));
                cmd.Parameters.Add(NewInputParameter("@p_bAcumulado", bAcumulado));
                query = SP_SEARCH_VALE_STOCK + " @p_iCveMovimientoStock = " + iCveMovimientoStock + " @p_bAcumulado = " + bAcumulado.ToString();
                SqlDataReader reader = cmd.ExecuteReader();
                List<tbl_Pca_MovimientosStockExtendedDto> list = new List<tbl_Pca_MovimientosStockExtendedDto>();
                while (reader.Read())
                {
                    tbl_Pca_MovimientosStockExtendedDto element = new tbl_Pca_MovimientosStockExtendedDto();
                    // The nested detail, stock and ingredient objects are created for each row
                    // before any assignment, because the property chains below would otherwise
                    // dereference null.
                    element.Pca_StockAlimentos_DetalleDto = new Pca_StockAlimentos_DetalleDto();
                    element.Pca_StockAlimentos_DetalleDto.Pca_StockAlimentosDto = new Pca_StockAlimentosDto();
                    element.Pca_StockAlimentos_DetalleDto.Pca_StockAlimentosDto.Pca_IngredienteDto = new Pca_IngredienteDto();
                    // Columns are read by name here, so their order in the result set does not
                    // matter. Each name must match the procedure's alias exactly, or the indexer
                    // throws IndexOutOfRangeException; every value is stored as a string.
                    element.Pca_StockAlimentos_DetalleDto.Pca_StockAlimentosDto.Pca_IngredienteDto.cDescripcion = Convert.ToString(reader["NombreIngrediente"]);
                    element.Pca_StockAlimentos_DetalleDto.cPresentacion = Convert.ToString(reader["Presentacion"]);
                    element.cFolio = Convert.ToString(reader["Folio"]);
                    element.cFechaLargaVale = Convert.ToString(reader["FechaLarga"]);
                    element.cCapacidad = Convert.ToString(reader["Capacidad"]);
                    element.cCantidadSolicitada = Convert.ToString(reader["CantidadSolicitada"]);
                    element.cJustificacion = Convert.ToString(reader["Justificcion"]);
                    list.Add(element);
                }
                reader.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_MovimientosStockDao - SEARCH_VALE_STOCK : " + query + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
    }
}
