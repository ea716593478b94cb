/*
 * Reads and writes purchase-order detail rows through five stored procedures, each run on a
 * command from the base class's GetNewCommand. One pair serves a sync flow: it reads detail rows
 * by column position into flat DTOs, then sends one row's key and four text keys back. Two
 * searches read by column name into nested DTOs, one for a report on one order and one for a
 * per-food-group capture view. The last method writes the captured quantities, costs, remarks and
 * supplier for one detail row. Each method builds a "tran" text of the call that is used only in
 * the log line written when a SqlException is caught.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Keeps no state of its own; every method gets a fresh command from AbstractDao, so calls can
    /// come in any order.
    /// </summary>
    public class Pca_OrdenCompra_DetalleDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names run by the methods below; the sync read and sync update form a
        /// pair, and each other name is used by exactly one method.
        /// </summary>
        const string SP_SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC = "usp_ReadSyncPca_OrdenCompra_Detalle";
        const string SP_UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC = "usp_UpdateSyncPca_OrdenCompra_Detalle";
        const string SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE = "usp_Pca_SearchOrdenCompraDetalleReporte";
        const string SP_SEARCH_ORDEN_COMPRA_DETALLE = "usp_Pca_SearchOrdenCompraDetalle";
        const string SP_UPDATE_ORDEN_COMPRA_DETALLE = "usp_Pca_CapturarOrdenCompraDetalle";

        /// <summary>
        /// Hands the connection and transaction to AbstractDao; nothing here opens, commits or
        /// rolls them back, so that stays with the caller.
        /// </summary>
        public Pca_OrdenCompra_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Reads every row the sync procedure returns, with no parameters, into flat DTOs with no
        /// nested objects filled. Columns are read by position, not name, so the procedure's SELECT
        /// must return exactly these 27 columns in this order; a column added or moved in the
        /// procedure shifts every later field without any error.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleDto> SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC()
        {
            string tran = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                tran = SP_SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC;
                // Position counter for the current row; it is reset to zero before each row so
                // every row starts again at the first column.
                int indexColumn = 0;
                SqlDataReader reader = cmd.ExecuteReader();
                List<Pca_OrdenCompra_DetalleDto> returnReader = new List<Pca_OrdenCompra_DetalleDto>();
                while (reader.Read())
                {
                    Pca_OrdenCompra_DetalleDto dto;
                    indexColumn = 0;
                    dto = new Pca_OrdenCompra_DetalleDto();
                    // Each DBNullToNotNull call reads the column at the current position and then
                    // moves the counter on by one, so the order of these assignments is the column
                    // order.
                    dto.iCveOrdenCompra_Detalle = DBNullToNotNull.GetInt(reader, indexColumn++);
                    dto.CveNumeroUnidad = DBNullToNotNull.GetString(reader, indexColumn++);
                    dto.CveDelegacion = DBNullToNotNull.GetString(reader, indexColumn++);
                    dto.CveEsquema = DBNullToNotNull.GetString(reader, indexColumn++);
                    dto.CveLocalidad = DBNullToNotNull.GetString(reader, indexColumn++);
                    dto.iCveIngrediente = DBNullToNotNull.GetInt(reader, indexColumn++);
                    dto.iCveCatIngredienteSustitucion = DBNullToNotNull.GetInt(reader, indexColumn++);
                    dto.iCveCatFrutas = DBNullToNotNull.GetInt(reader, indexColumn++);
                    dto.dFechaUtilizacionLunes = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    dto.dFechaUtilizacionMartes = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    dto.dFechaUtilizacionMiercoles = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    dto.dFechaUtilizacionJueves = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    dto.dFechaUtilizacionViernes = DBNullToNotNull.GetDateTime(reader, indexColumn++);
                    dto.dCantidadLunes = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadMartes = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadMiercoles = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadJueves = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadViernes = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadTotal = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadPresentacion = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadSurtida = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCantidadRecibida = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCostoUnitario = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.dCostoTotal = DBNullToNotNull.GetDecimal(reader, indexColumn++);
                    dto.cObservaciones = DBNullToNotNull.GetString(reader, indexColumn++);
                    dto.iCveOrdenCompra = DBNullToNotNull.GetInt(reader, indexColumn++);
                    dto.iCveCatProveedor = DBNullToNotNull.GetInt(reader, indexColumn++);
                    returnReader.Add(dto);
                    indexColumn++;
                }
                // Closing the reader before returning frees the connection for the next command,
                // since an open reader blocks other commands on the same connection unless
                // multiple active result sets are enabled.
                reader.Close();
                return returnReader;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC : " + tran + " | Error: " + ex.Message);
                // Logs the procedure name, then rethrows the same SqlException, so callers still
                // see the database error type.
                throw ex;
            }
        }

        /// <summary>
        /// Sends one detail row's key plus its four text keys to the sync update procedure. It
        /// returns true whenever ExecuteNonQuery finishes without throwing; the row count is read
        /// but not checked, so an update that matched no rows still returns true.
        /// </summary>
        public bool UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC(Pca_OrdenCompra_DetalleDto dto)
        {
            string tran = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra_Detalle", SqlDbType.Int, dto.iCveOrdenCompra_Detalle));
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // A null in any of the four text keys makes ToString throw NullReferenceException
                // here, after the parameters are built but before the procedure runs. That
                // exception is not a SqlException, so it bypasses the logging below.
                tran = SP_UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC + "  @p_iCveOrdenCompra_Detalle = " + dto.iCveOrdenCompra_Detalle.ToString() +
                                                                   " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() +
                                                                   " @p_CveDelegacion = " + dto.CveDelegacion.ToString() +
                                                                   " @p_CveEsquema = " + dto.CveEsquema.ToString() +
                                                                   " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                bool result = false;

                int rowsAffected = cmd.ExecuteNonQuery();

                result = true;
                return result;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC : " + tran + " | Error: " + ex.Message);
                // Unlike the sync read, this wraps the error in a plain Exception carrying the
                // same text as the log line, so callers get the call details but lose the
                // SqlException type.
                throw new Exception("Pca_OrdenCompra_DetalleDao - UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC : " + tran + " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Returns the detail lines of one order for a report, reading columns by name so their
        /// order in the procedure does not matter, but each named column must exist or the reader
        /// throws IndexOutOfRangeException. Order, ingredient, food group, unit of measure and
        /// supplier data are built as nested DTOs on each line.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleExtendedDto> SEARCH_ORDEN_COMPRA_DETALLE_REPORTE(int iCveOrdenCompra)
        {
            string tran = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE);
                cmd.CommandType = CommandType.StoredProcedure;

                // The only input is the order key, so all lines of that order are returned
                // regardless of food group.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", iCveOrdenCompra));

                tran = SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE + " @p_iCveOrdenCompra = " + iCveOrdenCompra;

                // The using block disposes the reader even when building a DTO throws partway
                // through the rows.
                using (SqlDataReader reader = cmd.ExecuteReader())
                {
                List<Pca_OrdenCompra_DetalleExtendedDto> dtoResult = new List<Pca_OrdenCompra_DetalleExtendedDto>();

                while (reader.Read())
                {
                    // Only the order key, the five weekday dates and the five weekday quantities
                    // become null on DBNull; the supplier key becomes 0 instead. Other columns go
                    // straight through Convert: text columns turn DBNull into an empty string,
                    // while DBNull in a date, integer or total column throws InvalidCastException.
                    // The food-group key is read as a 16-bit integer, so a value above 32767
                    // throws OverflowException. None of these are SqlException, so they pass the
                    // catch below unlogged.
                    Pca_OrdenCompra_DetalleExtendedDto dto = new Pca_OrdenCompra_DetalleExtendedDto
                    {
                        iCveOrdenCompra = reader["CveOrdenCompra"] != DBNull.Value ? (int?)Convert.ToInt32(reader["CveOrdenCompra"]) : null,
                        cFolioOrdenCompra = Convert.ToString(reader["FolioOrdenCompra"]),
                        Pca_OrdenCompraDto = new Pca_OrdenCompraDto
                        {
                            dFechaElaboracion = Convert.ToDateTime(reader["FechaElaboracion"]),
                            dFechaSurtido = Convert.ToDateTime(reader["FechaSurtido"])
                        },
                        iCveMinutaDesarrollada = Convert.ToInt32(reader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = Convert.ToInt32(reader["NumeroMinuta"]),
                        dFechaAplicacion = Convert.ToDateTime(reader["FechaAplicacion"]),

                        Pca_IngredienteDto = new Pca_IngredienteDto
                        {
                            Pca_CatSubGrupoAlimenticioDto = new Pca_CatSubGrupoAlimenticioDto
                            {
                                iCveCatGrupoAlimenticio = Convert.ToInt16(reader["CveCatGrupoAlimenticio"]),
                                Pca_CatGrupoAlimenticioDto = new Pca_CatGrupoAlimenticioDto
                                {
                                    cDescripcion = Convert.ToString(reader["NombreGrupoAlimenticio"])
                                }
                            },
                            cClaveCBA = Convert.ToString(reader["ClaveCBA"]),
                            cDescripcion = Convert.ToString(reader["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto
                            {
                                cAbreviacionSingular = Convert.ToString(reader["UnidadMedida"])
                            }
                        },

                        dFechaUtilizacionLunes = reader["FechaUtilizacionLunes"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionLunes"]) : null,
                        dFechaUtilizacionMartes = reader["FechaUtilizacionMartes"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionMartes"]) : null,
                        dFechaUtilizacionMiercoles = reader["FechaUtilizacionMiercoles"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionMiercoles"]) : null,
                        dFechaUtilizacionJueves = reader["FechaUtilizacionJueves"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionJueves"]) : null,
                        dFechaUtilizacionViernes = reader["FechaUtilizacionViernes"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionViernes"]) : null,

                        dCantidadLunes = reader["CantidadLunes"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadLunes"]) : null,
                        dCantidadMartes = reader["CantidadMartes"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadMartes"]) : null,
                        dCantidadMiercoles = reader["CantidadMiercoles"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadMiercoles"]) : null,
                        dCantidadJueves = reader["CantidadJueves"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadJueves"]) : null,
                        dCantidadViernes = reader["CantidadViernes"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadViernes"]) : null,

                        dCantidadTotal = Convert.ToDecimal(reader["CantidadTotal"]),
                        dCantidadPresentacion = Convert.ToDecimal(reader["CantidadPresentacion"]),
                        dCantidadSurtida = Convert.ToDecimal(reader["CantidadSurtida"]),
                        dCantidadRecibida = Convert.ToDecimal(reader["CantidadRecibida"]),
                        dCostoUnitario = Convert.ToDecimal(reader["CostoUnitario"]),
                        dCostoTotal = Convert.ToDecimal(reader["CostoTotal"]),
                        cObservaciones = Convert.ToString(reader["Observaciones"]),

                        Pca_CatProveedorDto = new Pca_CatProveedorDto
                        {
                            iCveCatProveedor = reader["CveCatProveedor"] != DBNull.Value ? Convert.ToInt32(reader["CveCatProveedor"]) : 0,
                            cEmpresa = Convert.ToString(reader["Empresa"]),
                            cRepresentante = Convert.ToString(reader["Representante"]),
                            cGiro = Convert.ToString(reader["Giro"]),
                            cRFC = Convert.ToString(reader["RFC"]),
                            cDomicilio = Convert.ToString(reader["Domicilio"]),
                            cCedEmpadronamiento = Convert.ToString(reader["CedEmpadronamiento"])

                        }
                        
                    };
                    // Lines are added in the order the procedure returns them; no sorting or
                    // grouping happens here.
                    dtoResult.Add(dto);
                }
                reader.Close();
                return dtoResult;
                }
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - SEARCH_ORDEN_COMPRA_DETALLE_REPORTE : " + tran + " | Error: " + ex.Message);
                // Only the message is passed on; the call details in tran go to the log alone, and
                // the SqlException type is lost to callers.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns the detail lines of one order limited to one food group, for capture. It fills
        /// fewer fields than the report: the detail key, the ingredient name, its unit
        /// abbreviation, the weekday dates and quantities, totals, costs, remarks and supplier. The
        /// column names also differ from the report's, for example AbreviaturaUnidadMedida here
        /// against UnidadMedida there.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleDto> SEARCH_ORDEN_COMPRA_DETALLE(int iCveOrdenCompra, int iCveCatGrupoAlimenticio)
        {
            string tran = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDEN_COMPRA_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", iCveOrdenCompra));
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatGrupoAlimenticio", iCveCatGrupoAlimenticio));

                tran = SP_SEARCH_ORDEN_COMPRA_DETALLE + " @p_iCveOrdenCompra = " + iCveOrdenCompra + " @p_iCveCatGrupoAlimenticio = " + iCveCatGrupoAlimenticio;

                // This reader is not wrapped in a using block, so only the Close below releases
                // it, and that line runs only when every row is read without error.
                SqlDataReader reader = cmd.ExecuteReader();
                List<Pca_OrdenCompra_DetalleDto> dtoResult = new List<Pca_OrdenCompra_DetalleDto>();

                while (reader.Read())
                {
                    // A null supplier column becomes a null supplier key here, whereas the report
                    // turns it into 0. DBNull in the detail key, a total or a cost column throws
                    // InvalidCastException, and DBNull in a text column becomes an empty string.
                    Pca_OrdenCompra_DetalleDto dto = new Pca_OrdenCompra_DetalleDto
                    {
                        iCveOrdenCompra_Detalle = Convert.ToInt32(reader["CveOrdenCompraDetalle"]),

                        Pca_IngredienteDto = new Pca_IngredienteDto
                        {
                            cDescripcion = Convert.ToString(reader["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto
                            {
                                cAbreviacionSingular = Convert.ToString(reader["AbreviaturaUnidadMedida"])
                            }
                        },

                        dFechaUtilizacionLunes = reader["FechaUtilizacionLunes"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionLunes"]) : null,
                        dFechaUtilizacionMartes = reader["FechaUtilizacionMartes"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionMartes"]) : null,
                        dFechaUtilizacionMiercoles = reader["FechaUtilizacionMiercoles"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionMiercoles"]) : null,
                        dFechaUtilizacionJueves = reader["FechaUtilizacionJueves"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionJueves"]) : null,
                        dFechaUtilizacionViernes = reader["FechaUtilizacionViernes"] != DBNull.Value ? (DateTime?)Convert.ToDateTime(reader["FechaUtilizacionViernes"]) : null,

                        dCantidadLunes = reader["CantidadLunes"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadLunes"]) : null,
                        dCantidadMartes = reader["CantidadMartes"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadMartes"]) : null,
                        dCantidadMiercoles = reader["CantidadMiercoles"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadMiercoles"]) : null,
                        dCantidadJueves = reader["CantidadJueves"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadJueves"]) : null,
                        dCantidadViernes = reader["CantidadViernes"] != DBNull.Value ? (decimal?)Convert.ToDecimal(reader["CantidadViernes"]) : null,

                        dCantidadTotal = Convert.ToDecimal(reader["CantidadTotal"]),
                        dCantidadPresentacion = Convert.ToDecimal(reader["CantidadPresentacion"]),
                        dCantidadSurtida = Convert.ToDecimal(reader["CantidadSurtida"]),
                        dCantidadRecibida = Convert.ToDecimal(reader["CantidadRecibida"]),
                        dCostoUnitario = Convert.ToDecimal(reader["CostoUnitario"]),
                        dCostoTotal = Convert.ToDecimal(reader["CostoTotal"]),
                        cObservaciones = Convert.ToString(reader["Observaciones"]),
                        iCveCatProveedor = reader["Proveedor"] != DBNull.Value ? (int?)Convert.ToInt32(reader["Proveedor"]) : null
                    };
                    dtoResult.Add(dto);
                }
                // Closing before returning frees the connection for the next command run through
                // the same DAO.
                reader.Close();
                return dtoResult;
            }
            catch (SqlException ex)
            {
                // The log label reads SEARCH_ORDEN_COMPRA_DETALLE_GRUPO_ALIMENTICIO rather than
                // the method name, so that is the text to search for in the log.
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - SEARCH_ORDEN_COMPRA_DETALLE_GRUPO_ALIMENTICIO : " + tran + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Writes the captured quantities, costs, remarks and supplier for one existing detail row,
        /// found by its key; the weekday dates and quantities are not sent. Nothing is returned and
        /// the affected row count is ignored, so a key that matches no row passes silently.
        /// </summary>
        public void UPDATE_ORDEN_COMPRA_DETALLE(Pca_OrdenCompra_DetalleDto ordenCompraDetalle)
        {
            string tran = "";
            
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ORDEN_COMPRA_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;

                // These parameters are passed without an explicit SqlDbType, unlike the sync
                // update, so their database type is decided by this overload of NewInputParameter
                // in the base class.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra_Detalle", ordenCompraDetalle.iCveOrdenCompra_Detalle));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadPresentacion", ordenCompraDetalle.dCantidadPresentacion));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadSurtida", ordenCompraDetalle.dCantidadSurtida));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadRecibida", ordenCompraDetalle.dCantidadRecibida));
                cmd.Parameters.Add(NewInputParameter("@p_dCostoUnitario", ordenCompraDetalle.dCostoUnitario));
                cmd.Parameters.Add(NewInputParameter("@p_dCostoTotal", ordenCompraDetalle.dCostoTotal));
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", ordenCompraDetalle.cObservaciones));
                // The supplier goes to a parameter named @p_iProveedor, not after the DTO field,
                // so the procedure's parameter name must stay as it is.
                cmd.Parameters.Add(NewInputParameter("@p_iProveedor", ordenCompraDetalle.iCveCatProveedor));

                // String concatenation prints a null remark or supplier as empty text, so building
                // this log text cannot throw, unlike the ToString calls in the sync update.
                tran = SP_UPDATE_ORDEN_COMPRA_DETALLE + "   @p_iCveOrdenCompra_Detalle = " + ordenCompraDetalle.iCveOrdenCompra_Detalle +
                                                        ", @p_dCantidadPresentacion = " + ordenCompraDetalle.dCantidadPresentacion +
                                                        ", @p_dCantidadSurtida = "      + ordenCompraDetalle.dCantidadSurtida +
                                                        ", @p_dCantidadRecibida = "     + ordenCompraDetalle.dCantidadRecibida +
                                                        ", @p_dCostoUnitario = "        + ordenCompraDetalle.dCostoUnitario + 
                                                        ", @p_dCostoTotal = "           + ordenCompraDetalle.dCostoTotal +
                                                        ", @p_cObservaciones = "        + ordenCompraDetalle.cObservaciones +
                                                        ", @p_iProveedor = "            + ordenCompraDetalle.iCveCatProveedor;

                // Runs inside whatever transaction was passed to the constructor, so the change is
                // kept or undone together with the caller's other work on that transaction.
                cmd.ExecuteNonQuery();

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - UPDATE_ORDEN_COMPRA_DETALLE : " + tran + " | Error: " + ex.Message);
                // As in the searches, callers get a plain Exception with only the database
                // message; the full call is recorded only in the log line above.
                throw new Exception(ex.Message);
            }
        }
    }
}
