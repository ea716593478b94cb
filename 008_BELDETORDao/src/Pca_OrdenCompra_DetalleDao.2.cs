/*
 * Reads and writes purchase-order line items through stored procedures on the connection and
 * transaction handed to the constructor. Two sync methods read every detail row by column position
 * and write back a detail's key plus four location strings. Two searches read detail rows for one
 * order by column name, either as a report that also carries order, ingredient, food group, unit
 * and supplier data, or filtered by a food group. One update writes the captured presentation,
 * supplied and received quantities, costs, notes and supplier for a single detail. Every method
 * builds a text form of its call only for the log entry written when a SqlException occurs, and
 * then throws again.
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
    public class Pca_OrdenCompra_DetalleDao : AbstractDao
    {
		  /// <summary>
		  /// Procedure names for the sync pair: one returns the detail rows read positionally
		  /// below, the other takes a detail key plus four location strings.
		  /// </summary>
		  private const string SP_SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC = "usp_ReadSyncPca_OrdenCompra_Detalle";
		  private const string SP_UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC = "usp_UpdateSyncPca_OrdenCompra_Detalle";

        /// <summary>
        /// Procedure names for the name-based reads and for the capture update; the column names
        /// read below must match what these procedures return.
        /// </summary>
        private const string SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE = "usp_Pca_SearchOrdenCompraDetalleReporte";
        private const string SP_SEARCH_ORDEN_COMPRA_DETALLE = "usp_Pca_SearchOrdenCompraDetalle";
        private const string SP_UPDATE_ORDEN_COMPRA_DETALLE = "usp_Pca_CapturarOrdenCompraDetalle";        

        /// <summary>
        /// Both arguments go to the base class. Every command in this class comes from
        /// GetNewCommand rather than being built here.
        /// </summary>
        public Pca_OrdenCompra_DetalleDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

		  public List<Pca_OrdenCompra_DetalleDto> SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC()
		  {
			  // Holds only the procedure name, and it is used only in the log message if execution
			  // fails.
			  var query = "";
			  SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC);
			  cmd.CommandType = CommandType.StoredProcedure;
			  query = SP_SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC;

			  var nReg = 0;
			  // Declared outside the try so the finally block can close it. It stays null if
			  // ExecuteReader throws.
			  SqlDataReader drOrdenCompra_Detalle = null;
			  try
			  {
				  drOrdenCompra_Detalle = cmd.ExecuteReader();
				  var Pca_OrdenCompra_DetalleDtoList = new List<Pca_OrdenCompra_DetalleDto>();
				  while (drOrdenCompra_Detalle.Read())
				  {
					  // The counter restarts at 0 for each row. The object initializer assigns in
					  // the order written, so i++ walks columns 0 through 26 in sequence. For
					  // example, dFechaUtilizacionLunes reads column 8 and iCveCatProveedor reads
					  // column 26. Moving a property here, or a column in the procedure's result,
					  // shifts every later field. How NULLs become values is left to
					  // DBNullToNotNull.
					  int i = 0;
					  var Pca_OrdenCompra_DetalleDto = new Pca_OrdenCompra_DetalleDto
					  {
						  iCveOrdenCompra_Detalle = DBNullToNotNull.GetInt(drOrdenCompra_Detalle, i++),
						  CveNumeroUnidad = DBNullToNotNull.GetString(drOrdenCompra_Detalle, i++),
						  CveDelegacion = DBNullToNotNull.GetString(drOrdenCompra_Detalle, i++),
						  CveEsquema = DBNullToNotNull.GetString(drOrdenCompra_Detalle, i++),
						  CveLocalidad = DBNullToNotNull.GetString(drOrdenCompra_Detalle, i++),
						  iCveIngrediente = DBNullToNotNull.GetInt(drOrdenCompra_Detalle, i++),
						  iCveCatIngredienteSustitucion = DBNullToNotNull.GetInt(drOrdenCompra_Detalle, i++),
						  iCveCatFrutas = DBNullToNotNull.GetInt(drOrdenCompra_Detalle, i++),
						  dFechaUtilizacionLunes = DBNullToNotNull.GetDateTime(drOrdenCompra_Detalle, i++),
						  dFechaUtilizacionMartes = DBNullToNotNull.GetDateTime(drOrdenCompra_Detalle, i++),
						  dFechaUtilizacionMiercoles = DBNullToNotNull.GetDateTime(drOrdenCompra_Detalle, i++),
						  dFechaUtilizacionJueves = DBNullToNotNull.GetDateTime(drOrdenCompra_Detalle, i++),
						  dFechaUtilizacionViernes = DBNullToNotNull.GetDateTime(drOrdenCompra_Detalle, i++),
						  dCantidadLunes = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadMartes = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadMiercoles = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadJueves = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadViernes = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadTotal = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadPresentacion = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadSurtida = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCantidadRecibida = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCostoUnitario = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  dCostoTotal = DBNullToNotNull.GetDecimal(drOrdenCompra_Detalle, i++),
						  cObservaciones = DBNullToNotNull.GetString(drOrdenCompra_Detalle, i++),
						  iCveOrdenCompra = DBNullToNotNull.GetInt(drOrdenCompra_Detalle, i++),
						  iCveCatProveedor = DBNullToNotNull.GetInt(drOrdenCompra_Detalle, i++)
					  };

					  Pca_OrdenCompra_DetalleDtoList.Add(Pca_OrdenCompra_DetalleDto);
					  nReg++;
				  }
				  // A result with no rows returns an empty list, not null.
				  return Pca_OrdenCompra_DetalleDtoList;
			  }
			  catch (SqlException ex)
			  {
				  CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC : " + query + " | Error: " + ex.Message);
				  // After logging, the original SqlException reaches the caller, unlike the other
				  // methods in this class, which wrap the message in a plain Exception.
				  throw ex;
			  }
			  finally
			  {
				  // The null test covers ExecuteReader failing before assignment. The IsClosed
				  // test avoids a second close. Running in finally closes the reader on both the
				  // return path and the exception path.
				  if (drOrdenCompra_Detalle != null && !drOrdenCompra_Detalle.IsClosed)
				  {
					  drOrdenCompra_Detalle.Close();
				  }
			  }
		  }

		  /// <summary>
		  /// Sends the detail key and the four location strings only. No quantity, date or cost
		  /// from the DTO reaches the procedure.
		  /// </summary>
		  public bool UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC(Pca_OrdenCompra_DetalleDto dto)
		  {
			  var query = "";
			  try
			  {
				  SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC);
				  cmd.CommandType = CommandType.StoredProcedure;
				
				  // The four strings are declared VarChar with no size given. The key is declared
				  // Int.
				  cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra_Detalle", SqlDbType.Int, dto.iCveOrdenCompra_Detalle));
				  cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
				  cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
				  cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
				  cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));
				
				  // Text for the log only, never executed. A null string property concatenates as
				  // empty, so the entry still shows the parameter name with nothing after it.
				  query = SP_UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC + "  " +
				  "@p_iCveOrdenCompra_Detalle = " + dto.iCveOrdenCompra_Detalle + " " +
				  "@p_CveNumeroUnidad = " + dto.CveNumeroUnidad + " " +
				  "@p_CveDelegacion = " + dto.CveDelegacion + " " +
				  "@p_CveEsquema = " + dto.CveEsquema + " " +
				  "@p_CveLocalidad = " + dto.CveLocalidad;

				  bool bExiste = false;

				  // The affected-row count is not checked. The method returns true whenever
				  // ExecuteNonQuery completes, including when no row matched the key. Failure
				  // surfaces only as an exception.
				  int nReg = cmd.ExecuteNonQuery();
				  bExiste = true;

				  return bExiste;
			  }
			  catch (SqlException ex)
			  {
				  CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC : " + query + " | Error: " + ex.Message);
				  // Callers receive a plain Exception whose message repeats the log text,
				  // including the parameter values. A catch for SqlException around this call will
				  // not see it.
				  throw new Exception("Pca_OrdenCompra_DetalleDao - UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC : " + query + " | Error: " + ex.Message);
			  }
		  }

        /// <summary>
        /// Loads every line item of one purchase order for the report, joined with order, menu,
        /// ingredient, food group, unit of measure and supplier data. Only CveOrdenCompra, the
        /// supplier key (read as 0), the five usage dates and the five daily quantities may be NULL.
        /// Any other column that comes back NULL makes Convert throw InvalidCastException, which the
        /// SqlException handler does not catch.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleExtendedDto> SEARCH_ORDEN_COMPRA_DETALLE_REPORTE(int iCveOrdenCompra)
        {
            var query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE);
                cmd.CommandType = CommandType.StoredProcedure;

                // Unlike the sync update, this call gives no SqlDbType, so the parameter type is
                // whatever this NewInputParameter overload sets.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", iCveOrdenCompra));
                query = SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE + " @p_iCveOrdenCompra = " + iCveOrdenCompra;

                // The using block disposes the reader even when a conversion throws partway
                // through the rows.
                using (SqlDataReader drOrdenCompra_Detalle = cmd.ExecuteReader())
                {
                var ordenCompraDetalleList = new List<Pca_OrdenCompra_DetalleExtendedDto>();
                while (drOrdenCompra_Detalle.Read())
                {
                    // Columns are read by name, so their order in the result does not matter, but
                    // a renamed or missing column throws IndexOutOfRangeException. That exception,
                    // like a conversion failure, is not caught here and is not logged. The nested
                    // DTOs are built new for each row and only partly filled.
                    var ordenCompraDetalle = new Pca_OrdenCompra_DetalleExtendedDto
                    {
                        iCveOrdenCompra = ((DBNull.Value == drOrdenCompra_Detalle["CveOrdenCompra"])) ? (int?)(null) : Convert.ToInt32(drOrdenCompra_Detalle["CveOrdenCompra"]),
                        cFolioOrdenCompra = Convert.ToString(drOrdenCompra_Detalle["FolioOrdenCompra"]),
                        Pca_OrdenCompraDto = new Pca_OrdenCompraDto
                        {
                            dFechaElaboracion = Convert.ToDateTime(drOrdenCompra_Detalle["FechaElaboracion"]),
                            dFechaSurtido = Convert.ToDateTime(drOrdenCompra_Detalle["FechaSurtido"]),
                        },
                        iCveMinutaDesarrollada  = Convert.ToInt32(drOrdenCompra_Detalle["CveMinutaDesarrollada"]),
                        iNumeroMinuta = Convert.ToInt32(drOrdenCompra_Detalle["NumeroMinuta"]),
                        dFechaAplicacion = Convert.ToDateTime(drOrdenCompra_Detalle["FechaAplicacion"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto
                        {
                            Pca_CatSubGrupoAlimenticioDto = new Pca_CatSubGrupoAlimenticioDto
                            {
                                iCveCatGrupoAlimenticio = Convert.ToInt16(drOrdenCompra_Detalle["CveCatGrupoAlimenticio"]),
                                Pca_CatGrupoAlimenticioDto = new Pca_CatGrupoAlimenticioDto
                                {
                                    cDescripcion = Convert.ToString(drOrdenCompra_Detalle["NombreGrupoAlimenticio"])
                                }
                            },
                            cClaveCBA = Convert.ToString(drOrdenCompra_Detalle["ClaveCBA"]),
                            cDescripcion = Convert.ToString(drOrdenCompra_Detalle["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto
                            {
                                cAbreviacionSingular = Convert.ToString(drOrdenCompra_Detalle["UnidadMedida"])
                            }
                        },
                        dFechaUtilizacionLunes = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionLunes"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionLunes"]),
                        dFechaUtilizacionMartes = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionMartes"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionMartes"]),
                        dFechaUtilizacionMiercoles = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionMiercoles"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionMiercoles"]),
                        dFechaUtilizacionJueves = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionJueves"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionJueves"]),
                        dFechaUtilizacionViernes = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionViernes"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionViernes"]),
                        dCantidadLunes = ((DBNull.Value == drOrdenCompra_Detalle["CantidadLunes"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadLunes"]),
                        dCantidadMartes = ((DBNull.Value == drOrdenCompra_Detalle["CantidadMartes"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadMartes"]),
                        dCantidadMiercoles = ((DBNull.Value == drOrdenCompra_Detalle["CantidadMiercoles"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadMiercoles"]),
                        dCantidadJueves = ((DBNull.Value == drOrdenCompra_Detalle["CantidadJueves"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadJueves"]),
                        dCantidadViernes = ((DBNull.Value == drOrdenCompra_Detalle["CantidadViernes"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadViernes"]),
                        dCantidadTotal = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadTotal"]),
                        dCantidadPresentacion = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadPresentacion"]),
                        dCantidadSurtida = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadSurtida"]),
                        dCantidadRecibida = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadRecibida"]),
                        dCostoUnitario = Convert.ToDecimal(drOrdenCompra_Detalle["CostoUnitario"]),
                        dCostoTotal = Convert.ToDecimal(drOrdenCompra_Detalle["CostoTotal"]),
                        cObservaciones = Convert.ToString(drOrdenCompra_Detalle["Observaciones"]),
                        Pca_CatProveedorDto = new Pca_CatProveedorDto
                        {
                            iCveCatProveedor = ((DBNull.Value == drOrdenCompra_Detalle["CveCatProveedor"])) ? 0 : Convert.ToInt32(drOrdenCompra_Detalle["CveCatProveedor"]),
                            cEmpresa = Convert.ToString(drOrdenCompra_Detalle["Empresa"]),
                            cRepresentante = Convert.ToString(drOrdenCompra_Detalle["Representante"]),
                            cGiro = Convert.ToString(drOrdenCompra_Detalle["Giro"]),
                            cRFC = Convert.ToString(drOrdenCompra_Detalle["RFC"]),
                            cDomicilio = Convert.ToString(drOrdenCompra_Detalle["Domicilio"]),
                            cCedEmpadronamiento = Convert.ToString(drOrdenCompra_Detalle["CedEmpadronamiento"])
                        }
                    };
                    // Rows are added in the order the procedure returns them. This method applies
                    // no sorting.
                    ordenCompraDetalleList.Add(ordenCompraDetalle);
                }
                // Closing before return lets the next command run on the same connection. The
                // using block would also close the reader at its end.
                drOrdenCompra_Detalle.Close();
                return ordenCompraDetalleList;
                }
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - SEARCH_ORDEN_COMPRA_DETALLE_REPORTE : " + query + " | Error: " + ex.Message);
                // Only the message survives the wrap. Callers get a plain Exception, not a
                // SqlException, and the query text appears only in the log.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns the detail rows of one order restricted to one food group. Both keys go to the
        /// procedure as given, with no check here for zero or negative values.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleDto> SEARCH_ORDEN_COMPRA_DETALLE(int iCveOrdenCompra, int iCveCatGrupoAlimenticio)
        {
            var query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDEN_COMPRA_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", iCveOrdenCompra));
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatGrupoAlimenticio", iCveCatGrupoAlimenticio));
                query = SP_SEARCH_ORDEN_COMPRA_DETALLE + " @p_iCveOrdenCompra = " + iCveOrdenCompra + " @p_iCveCatGrupoAlimenticio = " + iCveCatGrupoAlimenticio;

                // This reader is not wrapped in using or try/finally. It is closed only at the end
                // of the normal path.
                SqlDataReader drOrdenCompra_Detalle = cmd.ExecuteReader();
                var ordenCompraDetalleList = new List<Pca_OrdenCompra_DetalleDto>();
                while (drOrdenCompra_Detalle.Read())
                {
                    // Fills fewer fields than the report: the detail key, ingredient name, unit
                    // abbreviation, the day and total quantities, costs, notes and supplier. There
                    // is no order, menu or supplier detail, and no food group is set on the
                    // result.
                    var ordenCompraDetalle = new Pca_OrdenCompra_DetalleDto
                    {
                        iCveOrdenCompra_Detalle = Convert.ToInt32(drOrdenCompra_Detalle["CveOrdenCompraDetalle"]),
                        Pca_IngredienteDto = new Pca_IngredienteDto
                        {
                            cDescripcion = Convert.ToString(drOrdenCompra_Detalle["NombreIngrediente"]),
                            Pca_CatUnidadMedidaDto = new Pca_CatUnidadMedidaDto
                            {
                                cAbreviacionSingular = Convert.ToString(drOrdenCompra_Detalle["AbreviaturaUnidadMedida"])
                            }
                        },
                        dFechaUtilizacionLunes = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionLunes"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionLunes"]),
                        dFechaUtilizacionMartes = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionMartes"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionMartes"]),
                        dFechaUtilizacionMiercoles = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionMiercoles"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionMiercoles"]),
                        dFechaUtilizacionJueves = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionJueves"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionJueves"]),
                        dFechaUtilizacionViernes = ((DBNull.Value == drOrdenCompra_Detalle["FechaUtilizacionViernes"])) ? (DateTime?)(null) : Convert.ToDateTime(drOrdenCompra_Detalle["FechaUtilizacionViernes"]),
                        dCantidadLunes = ((DBNull.Value == drOrdenCompra_Detalle["CantidadLunes"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadLunes"]),
                        dCantidadMartes = ((DBNull.Value == drOrdenCompra_Detalle["CantidadMartes"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadMartes"]),
                        dCantidadMiercoles = ((DBNull.Value == drOrdenCompra_Detalle["CantidadMiercoles"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadMiercoles"]),
                        dCantidadJueves = ((DBNull.Value == drOrdenCompra_Detalle["CantidadJueves"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadJueves"]),
                        dCantidadViernes = ((DBNull.Value == drOrdenCompra_Detalle["CantidadViernes"])) ? (decimal?)(null) : Convert.ToDecimal(drOrdenCompra_Detalle["CantidadViernes"]),
                        dCantidadTotal = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadTotal"]),
                        dCantidadPresentacion = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadPresentacion"]),
                        dCantidadSurtida = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadSurtida"]),
                        dCantidadRecibida = Convert.ToDecimal(drOrdenCompra_Detalle["CantidadRecibida"]),
                        dCostoUnitario = Convert.ToDecimal(drOrdenCompra_Detalle["CostoUnitario"]),
                        dCostoTotal = Convert.ToDecimal(drOrdenCompra_Detalle["CostoTotal"]),
                        cObservaciones = Convert.ToString(drOrdenCompra_Detalle["Observaciones"]),
                        iCveCatProveedor = ((DBNull.Value == drOrdenCompra_Detalle["Proveedor"])) ? (int?)(null) : Convert.ToInt32(drOrdenCompra_Detalle["Proveedor"]) 
                    };
                    ordenCompraDetalleList.Add(ordenCompraDetalle);
                }
                // While a SqlDataReader is open, its connection normally cannot run another
                // command. Closing it here frees the connection for the caller's next call.
                drOrdenCompra_Detalle.Close();
                return ordenCompraDetalleList;
            }
            catch (SqlException ex)
            {
                // The log tag ends in _GRUPO_ALIMENTICIO rather than the method name, so search
                // the log for that text when tracing this method.
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - SEARCH_ORDEN_COMPRA_DETALLE_GRUPO_ALIMENTICIO : " + query + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Writes the values shown and edited from SEARCH_ORDEN_COMPRA_DETALLE back to one detail
        /// row, keyed by iCveOrdenCompra_Detalle. Weekday dates and quantities, CantidadTotal, and
        /// the location keys are not sent, so the procedure cannot change them through this call.
        /// Nothing is returned, and the affected-row count is ignored.
        /// </summary>
        public void UPDATE_ORDEN_COMPRA_DETALLE(Pca_OrdenCompra_DetalleDto ordenCompraDetalle)
        {
            var query = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ORDEN_COMPRA_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;
                // Parameter names must match the procedure's declared parameters. The supplier
                // goes as @p_iProveedor, not under the DTO property's name.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra_Detalle", ordenCompraDetalle.iCveOrdenCompra_Detalle));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadPresentacion", ordenCompraDetalle.dCantidadPresentacion));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadSurtida", ordenCompraDetalle.dCantidadSurtida));
                cmd.Parameters.Add(NewInputParameter("@p_dCantidadRecibida", ordenCompraDetalle.dCantidadRecibida));
                cmd.Parameters.Add(NewInputParameter("@p_dCostoUnitario", ordenCompraDetalle.dCostoUnitario));
                cmd.Parameters.Add(NewInputParameter("@p_dCostoTotal", ordenCompraDetalle.dCostoTotal));
                // Order of Add calls does not matter for a stored procedure call with named
                // parameters. Each value is bound by name.
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", ordenCompraDetalle.cObservaciones));
                cmd.Parameters.Add(NewInputParameter("@p_iProveedor", ordenCompraDetalle.iCveCatProveedor));
                // Decimals in this log text are formatted with the current culture. With a comma
                // as the decimal separator, 12.5 appears as 12,5, which blends into the comma
                // separators between parameters.
                query = SP_UPDATE_ORDEN_COMPRA_DETALLE + "   @p_iCveOrdenCompra_Detalle = " + ordenCompraDetalle.iCveOrdenCompra_Detalle + ", @p_dCantidadPresentacion = " + ordenCompraDetalle.dCantidadPresentacion + ", @p_dCantidadSurtida = " + ordenCompraDetalle.dCantidadSurtida + ", @p_dCantidadRecibida = " + ordenCompraDetalle.dCantidadRecibida + ", @p_dCostoUnitario = " + ordenCompraDetalle.dCostoUnitario + ", @p_dCostoTotal = " + ordenCompraDetalle.dCostoTotal + ", @p_cObservaciones = " + ordenCompraDetalle.cObservaciones + ", @p_iProveedor = " + ordenCompraDetalle.iCveCatProveedor;
                // Runs inside the transaction given to the constructor, if one was given.
                // Committing or rolling back is left to whoever owns that transaction.
                cmd.ExecuteNonQuery();
            }
            catch (SqlException ex)
            {
                // The log entry keeps the parameter values, while the exception thrown next
                // carries only the database message.
                CommonLogger.EscribeLog("Pca_OrdenCompra_DetalleDao - UPDATE_ORDEN_COMPRA_DETALLE : " + query + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

    }
}
