/*
 * Reads and writes purchase-order data and a supplier catalog through stored procedures, using the
 * connection and transaction the caller passes in. Each method builds a stored-procedure command
 * and adds its input parameters. It then writes a text copy of the call for the log and runs the
 * command. Queries map each reader row into a list of DTOs, turning nullable columns into null or
 * 0 and converting the rest directly. A SqlException is logged with the call text and rethrown as
 * a plain Exception holding only its message, while conversion errors pass through unchanged.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;


namespace BELDETOR.Dao.Placa
{
    /// <summary>
    /// Has no state of its own apart from constant procedure names, so every call relies on the
    /// connection and transaction held by the AbstractDao base.
    /// </summary>
    public class OrdenCompraDao: AbstractDao
    {
        /// <summary>
        /// Names of the stored procedures called below. Each is passed to GetNewCommand and run by
        /// name, so a rename on the database side must be repeated here.
        /// </summary>
        private const String SP_GENERAR_ORDENES_COMPRA = "usp_Pca_GenerarOrdenesCompra";
        private const String SP_SEARCH_GRUPOS_ALIMENTICIOS = "usp_Pca_ObtenerGruposAlimenticios";
        private const String SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO = "usp_Pca_SearchOrdenesCompraPeridoSurtido";
        private const String SP_SEARCH_ORDEN_COMPRA_DETALLE = "usp_Pca_SearchOrdenCompraDetalle";
        private const String SP_UPDATE_ORDEN_COMPRA_DETALLE = "usp_Pca_CapturarOrdenCompraDetalle";
        private const String SP_SET_CERRAR_ORDEN_COMPRA = "usp_Pca_CerrarOrdenCompra";
        private const String SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE = "usp_Pca_SearchOrdenCompraDetalleReporte";
        private const String SP_SEARCH_PROVEEDORES_BASE_DTO = "usp_Pca_SearchProveedoresBaseDto";
        private const String SP_SEARCH_PROVEEDORES = "usp_Pca_SearchProveedores";
        private const String SP_CREATE_PROVEEDOR = "usp_Pca_CreateProveedor";
        private const String SP_UPDATE_PROVEEDOR = "usp_Pca_UpdateProveedor";
        private const String SP_ENABLE_PROVEEDOR = "usp_Pca_EnableProveedor";
        /// <summary>
        /// Hands the caller's connection and transaction to the base class. Nothing in this class
        /// opens, commits or rolls them back, so the caller decides whether work done here
        /// persists.
        /// </summary>
        public OrdenCompraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Generates purchase orders for one supply option and five weekday menu dates, and returns
        /// the text the procedure sends back as a result set.
        /// </summary>
        public String SET_GENERACION_ORDENES_COMPRA(tbl_Pca_OrdenCompra_DetalleDto dto)
        {
            // Declared outside the try so the catch block can add the call text to the log entry.
            String log = "";
            try
            {
                // GetNewCommand from the base class takes the procedure name. Setting
                // CommandType.StoredProcedure makes that text run as a procedure name rather than
                // as a SQL statement.
                SqlCommand cmd = GetNewCommand(SP_GENERAR_ORDENES_COMPRA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // The five dates go separately, one per weekday from Monday to Friday. No other
                // field of the DTO is read here apart from the supply option.
                cmd.Parameters.Add(NewInputParameter("@p_iOpcionSurtido", dto.iCveOpcionSurtido));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Lunes", dto.dFechaUtilizacionLunes));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Martes", dto.dFechaUtilizacionMartes));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Miercoles", dto.dFechaUtilizacionMiercoles));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Jueves", dto.dFechaUtilizacionJueves));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Viernes", dto.dFechaUtilizacionViernes));

                // Written to the log only on failure. DateTime values are concatenated with the
                // current culture's format, so logged dates may not look like the values SQL
                // Server receives.
                log = "usp_Pca_GenerarOrdenesCompra   " +
                    "@p_iOpcionSurtido = " + dto.iCveOpcionSurtido +
                    ", @p_dFechaMinuta_Lunes = " + dto.dFechaUtilizacionLunes +
                    ", @p_dFechaMinuta_Martes = " + dto.dFechaUtilizacionMartes +
                    ", @p_dFechaMinuta_Miercoles = " + dto.dFechaUtilizacionMiercoles +
                    ", @p_dFechaMinuta_Jueves = " + dto.dFechaUtilizacionJueves +
                    ", @p_dFechaMinuta_Viernes = " + dto.dFechaUtilizacionViernes;


                SqlDataReader reader = cmd.ExecuteReader();

                string messageOutPut = "";

                // Each row overwrites the one before it, so the result is the first column of the
                // last row. Rows "A" then "B" return "B"; no rows return the empty string, and a
                // DBNull value also becomes the empty string through Convert.ToString.
                while (reader.Read())
                {
                    messageOutPut = Convert.ToString(reader[0]);
                }

                // A SqlConnection allows only one open reader at a time unless MARS is enabled, so
                // the reader has to be closed before another command runs on this connection.
                reader.Close();

                return messageOutPut;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SET_GENERACION_ORDENES_COMPRA : " + log + " | Error: " + ex.Message);
                // The new Exception carries only the message, so callers cannot catch SqlException
                // or read its error number once it leaves this method.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Lists the food groups as id and description pairs; no parameters are sent.
        /// </summary>
        public List<tbl_Pca_CatGrupoAlimenticioDto> SEARCH_GRUPOS_ALIMENTICIOS()
        {
            String log = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_GRUPOS_ALIMENTICIOS);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                // For calls without parameters, the log text is just the procedure name.
                log = SP_SEARCH_GRUPOS_ALIMENTICIOS;

                SqlDataReader reader = cmd.ExecuteReader();

                List<tbl_Pca_CatGrupoAlimenticioDto> outputData = new List<tbl_Pca_CatGrupoAlimenticioDto>();

                while (reader.Read())
                {
                    // Convert.ToInt16 limits the id to the range -32768 to 32767. A larger value
                    // throws OverflowException, which is not a SqlException and so skips the
                    // logging catch. A NULL description becomes an empty string.
                    tbl_Pca_CatGrupoAlimenticioDto tempData = new tbl_Pca_CatGrupoAlimenticioDto
                    {
                        iCveCatGrupoAlimenticio = Convert.ToInt16(reader["iCveCatGrupoAlimenticio"]),
                        cDescripcion = Convert.ToString(reader["cDescripcion"])
                    };
                    
                    outputData.Add(tempData);

                }
                reader.Close();
                return outputData;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SEARCH_GRUPOS_ALIMENTICIOS : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }

        }

        /// <summary>
        /// Passes the DTO's supply start and end dates to the procedure and maps each returned row
        /// to an order header. Only those two DTO fields are read.
        /// </summary>
        public List<tbl_Pca_OrdenCompraDto> SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO(tbl_Pca_OrdenCompra_DetalleExtendedDto dto)
        {
            String log = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // The DTO carries many more fields, but only the two supply dates are bound as
                // parameters.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaSurtidoInicio", dto.dFechaSurtidoInicio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaSurtidoFin", dto.dFechaSurtidoFin));

                log = "usp_Pca_SearchOrdenesCompraPeridoSurtido  @p_dFechaSurtidoInicio = " + dto.dFechaSurtidoInicio +
                        " , p_dFechaSurtidoFin = " + dto.dFechaSurtidoFin;

                SqlDataReader reader = cmd.ExecuteReader();

                List<tbl_Pca_OrdenCompraDto> ordenCompraDetalleList = new List<tbl_Pca_OrdenCompraDto>();

                while (reader.Read())
                {
                    // None of these columns is checked for DBNull. A NULL in any of them makes
                    // Convert throw InvalidCastException, which bypasses the SqlException catch
                    // and its logging.
                    tbl_Pca_OrdenCompraDto ordenCompra = new tbl_Pca_OrdenCompraDto
                    {
                        iCveOrdenCompra = Convert.ToInt64(reader["CveOrdenCompra"]),
                        dFechaElaboracion = Convert.ToDateTime(reader["FechaElaboracion"]),
                        dFechaSurtido = Convert.ToDateTime(reader["FechaSurtido"]),
                        iCveOpcionSurtido = Convert.ToInt32(reader["CveOpcionSurtido"]),
                        bOrdenCerrada = Convert.ToBoolean(reader["OrdenCerrada"]),
                    };

                    ordenCompraDetalleList.Add(ordenCompra);
                }
                reader.Close();
                return ordenCompraDetalleList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }

        }

        /// <summary>
        /// Returns the detail lines of one order for one food group, with dates and quantities for
        /// each weekday plus the captured amounts and costs.
        /// </summary>
        public List<tbl_Pca_OrdenCompra_DetalleExtendedDto> SEARCH_ORDEN_COMPRA_DETALLE(int cveOrdenCompra, int cveCatGrupoAlimenticio)
        {

            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDEN_COMPRA_DETALLE);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // Both ids are sent as int. An order id kept elsewhere as Int64 must fit in an int
                // before it can be passed here.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", cveOrdenCompra));
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatGrupoAlimenticio", cveCatGrupoAlimenticio));

                log = "usp_Pca_SearchOrdenCompraDetalle @p_iCveOrdenCompra = " + cveOrdenCompra +
                    " @p_iCveCatGrupoAlimenticio = " + cveCatGrupoAlimenticio;

                SqlDataReader reader = cmd.ExecuteReader();

                List<tbl_Pca_OrdenCompra_DetalleExtendedDto> ordenCompraDetalleList = new List<tbl_Pca_OrdenCompra_DetalleExtendedDto>();

                while (reader.Read())
                {
                    // Weekday dates, weekday quantities and the supplier id are nullable and
                    // become null on DBNull. Totals, presentation, supplied and received
                    // quantities and costs are converted directly and must not be NULL. The
                    // supplier id is read from the column Proveedor, whereas the report query
                    // reads CveCatProveedor.
                    tbl_Pca_OrdenCompra_DetalleExtendedDto ordenCompraDetalle = new tbl_Pca_OrdenCompra_DetalleExtendedDto
                    {
                        iCveOrdenCompra_Detalle = Convert.ToInt64(reader["CveOrdenCompraDetalle"]),
                        cNombreIngrediente = Convert.ToString(reader["NombreIngrediente"]),
                        cAbreviaturaUnidadMedida = Convert.ToString(reader["AbreviaturaUnidadMedida"]),
                        dFechaUtilizacionLunes = (!DBNull.Value.Equals(reader["FechaUtilizacionLunes"]) ? Convert.ToDateTime(reader["FechaUtilizacionLunes"]) : (DateTime?)null),
                        dFechaUtilizacionMartes = (!DBNull.Value.Equals(reader["FechaUtilizacionMartes"]) ? Convert.ToDateTime(reader["FechaUtilizacionMartes"]) : (DateTime?)null),
                        dFechaUtilizacionMiercoles = (!DBNull.Value.Equals(reader["FechaUtilizacionMiercoles"]) ? Convert.ToDateTime(reader["FechaUtilizacionMiercoles"]) : (DateTime?)null),
                        dFechaUtilizacionJueves = (!DBNull.Value.Equals(reader["FechaUtilizacionJueves"]) ? Convert.ToDateTime(reader["FechaUtilizacionJueves"]) : (DateTime?)null),
                        dFechaUtilizacionViernes = (!DBNull.Value.Equals(reader["FechaUtilizacionViernes"]) ? Convert.ToDateTime(reader["FechaUtilizacionViernes"]) : (DateTime?)null),
                        dCantidadLunes = (!DBNull.Value.Equals(reader["CantidadLunes"]) ? Convert.ToDecimal(reader["CantidadLunes"]) : (decimal?)null),
                        dCantidadMartes = (!DBNull.Value.Equals(reader["CantidadMartes"]) ? Convert.ToDecimal(reader["CantidadMartes"]) : (decimal?)null),
                        dCantidadMiercoles = (!DBNull.Value.Equals(reader["CantidadMiercoles"]) ? Convert.ToDecimal(reader["CantidadMiercoles"]) : (decimal?)null),
                        dCantidadJueves = (!DBNull.Value.Equals(reader["CantidadJueves"]) ? Convert.ToDecimal(reader["CantidadJueves"]) : (decimal?)null),
                        dCantidadViernes = (!DBNull.Value.Equals(reader["CantidadViernes"]) ? Convert.ToDecimal(reader["CantidadViernes"]) : (decimal?)null),
                        dCantidadTotal = Convert.ToDecimal(reader["CantidadTotal"]),
                        dCantidadPresentacion = Convert.ToDecimal(reader["CantidadPresentacion"]),
                        dCantidadSurtida = Convert.ToDecimal(reader["CantidadSurtida"]),
                        dCantidadRecibida = Convert.ToDecimal(reader["CantidadRecibida"]),
                        dCostoUnitario = Convert.ToDecimal(reader["CostoUnitario"]),
                        dCostoTotal = Convert.ToDecimal(reader["CostoTotal"]),
                        cObservaciones = Convert.ToString(reader["Observaciones"]),
                        iCveCatProveedor = (!DBNull.Value.Equals(reader["Proveedor"]) ? Convert.ToInt32(reader["Proveedor"]) : (int?)null)
                    };

                    ordenCompraDetalleList.Add(ordenCompraDetalle);
                }
                reader.Close();
                return ordenCompraDetalleList;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SEARCH_ORDEN_COMPRA_DETALLE_GRUPO_ALIMENTICIO : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }

        }

        /// <summary>
        /// Saves captured quantities, costs, notes and supplier for each detail line by running the
        /// capture procedure once per item, in list order. An empty list runs nothing.
        /// </summary>
        public void UPDATE_ORDEN_COMPRA_DETALLE(List<tbl_Pca_OrdenCompra_DetalleDto> listOrdenCompraDetalle)
        {
            String log = "";
            try
            {
                // Every item gets its own command, with no batching. If one fails, the items
                // before it have already run, and whether they persist depends on the caller's
                // transaction.
                foreach (tbl_Pca_OrdenCompra_DetalleDto orden_compra_detalle in listOrdenCompraDetalle)
                {
                    SqlCommand cmd = GetNewCommand(SP_UPDATE_ORDEN_COMPRA_DETALLE);
                    cmd.CommandType = System.Data.CommandType.StoredProcedure;
                    // Only the captured fields and the line id are sent. The weekday dates and
                    // quantities in the DTO are not written by this method.
                    cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra_Detalle", orden_compra_detalle.iCveOrdenCompra_Detalle));
                    cmd.Parameters.Add(NewInputParameter("@p_dCantidadPresentacion", orden_compra_detalle.dCantidadPresentacion));
                    cmd.Parameters.Add(NewInputParameter("@p_dCantidadSurtida", orden_compra_detalle.dCantidadSurtida));
                    cmd.Parameters.Add(NewInputParameter("@p_dCantidadRecibida", orden_compra_detalle.dCantidadRecibida));
                    cmd.Parameters.Add(NewInputParameter("@p_dCostoUnitario", orden_compra_detalle.dCostoUnitario));
                    cmd.Parameters.Add(NewInputParameter("@p_dCostoTotal", orden_compra_detalle.dCostoTotal));
                    cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", orden_compra_detalle.cObservaciones));
                    cmd.Parameters.Add(NewInputParameter("@p_iProveedor", orden_compra_detalle.iCveCatProveedor));

                    // Reassigned on each pass before the command runs, so a failure logs only the
                    // parameters of the item that failed.
                    log = "usp_Pca_CapturarOrdenCompraDetalle   @p_iCveOrdenCompra_Detalle = " + orden_compra_detalle.iCveOrdenCompra_Detalle +
                        ", @p_dCantidadPresentacion = " + orden_compra_detalle.dCantidadPresentacion +
                        ", @p_dCantidadSurtida = " + orden_compra_detalle.dCantidadSurtida +
                        ", @p_dCantidadRecibida = " + orden_compra_detalle.dCantidadRecibida +
                        ", @p_dCostoUnitario = " + orden_compra_detalle.dCostoUnitario +
                        ", @p_dCostoTotal = " + orden_compra_detalle.dCostoTotal +
                        ", @p_cObservaciones = " + orden_compra_detalle.cObservaciones +
                        ", @p_iProveedor = " + orden_compra_detalle.iCveCatProveedor;

                    cmd.ExecuteNonQuery();
                }

            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_ORDEN_COMPRA_DETALLE : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Closes one purchase order; iCveOrdenCompra is the only DTO field sent.
        /// </summary>
        public Boolean SET_CERRAR_ORDEN_COMPRA(tbl_Pca_OrdenCompraDto dto)
        {
            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SET_CERRAR_ORDEN_COMPRA);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", dto.iCveOrdenCompra));

                log = "usp_Pca_CerrarOrdenCompra   @p_iCveOrdenCompra = " + dto.iCveOrdenCompra;

                cmd.ExecuteNonQuery();

                // True only means that no SqlException was raised. The affected row count is not
                // examined.
                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SET_CERRAR_ORDEN_COMPRA : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }


        /// <summary>
        /// Returns the detail lines of one order together with header, menu, food-group and
        /// supplier data for a report. Only the DTO's order id is read.
        /// </summary>
        public List<tbl_Pca_OrdenCompra_DetalleExtendedDto> SEARCH_ORDEN_COMPRA_DETALLE_REPORTE(tbl_Pca_OrdenCompra_DetalleExtendedDto dto)
        {
            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDEN_COMPRA_DETALLE_REPORTE);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // The nullable iCveOrdenCompra of the extended DTO is passed as it is.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", dto.iCveOrdenCompra));

                log = "usp_Pca_SearchOrdenCompraDetalleReporte" +
                    "@p_iCveOrdenCompra = " + dto.iCveOrdenCompra;
                // The using block disposes the reader even when mapping throws. The Close call
                // inside it runs only on success, and the later Dispose repeats it without harm.
                using (SqlDataReader reader = cmd.ExecuteReader())
                {

                List<tbl_Pca_OrdenCompra_DetalleExtendedDto> ordenCompraDetalleList = new List<tbl_Pca_OrdenCompra_DetalleExtendedDto>();


                // Header and menu columns such as FechaElaboracion, NumeroMinuta and
                // CveCatGrupoAlimenticio are converted without DBNull checks, so every row must
                // carry them. Only the order id, the weekday fields and the supplier id accept
                // NULL.
                while (reader.Read())
                {
                    // Unlike SEARCH_ORDEN_COMPRA_DETALLE, where the supplier is nullable, a line
                    // with no supplier gets CveCatProveedor 0 in the nested supplier object.
                    // Every row gets its own nested supplier object.
                    tbl_Pca_OrdenCompra_DetalleExtendedDto ordenCompraDetalle = new tbl_Pca_OrdenCompra_DetalleExtendedDto
                    {
                        iCveOrdenCompra = (!DBNull.Value.Equals(reader["CveOrdenCompra"]) ? Convert.ToInt32(reader["CveOrdenCompra"]) : (int?)null),
                        cFolioOrdenCompra = Convert.ToString(reader["FolioOrdenCompra"]),
                        dFechaElaboracion = Convert.ToDateTime(reader["FechaElaboracion"]),
                        dFechaSurtido = Convert.ToDateTime(reader["FechaSurtido"]),
                        iCveMinutaDesarrollada = Convert.ToInt32(reader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = Convert.ToInt32(reader["NumeroMinuta"]),
                        dFechaAplicacion = Convert.ToDateTime(reader["FechaAplicacion"]),
                        iCveCatGrupoAlimenticio = Convert.ToInt32(reader["CveCatGrupoAlimenticio"]),
                        cClaveCBA = Convert.ToString(reader["ClaveCBA"]),
                        cNombreIngrediente = Convert.ToString(reader["NombreIngrediente"]),
                        dFechaUtilizacionLunes = (!DBNull.Value.Equals(reader["FechaUtilizacionLunes"]) ? Convert.ToDateTime(reader["FechaUtilizacionLunes"]) : (DateTime?)null),
                        dFechaUtilizacionMartes = (!DBNull.Value.Equals(reader["FechaUtilizacionMartes"]) ? Convert.ToDateTime(reader["FechaUtilizacionMartes"]) : (DateTime?)null),
                        dFechaUtilizacionMiercoles = (!DBNull.Value.Equals(reader["FechaUtilizacionMiercoles"]) ? Convert.ToDateTime(reader["FechaUtilizacionMiercoles"]) : (DateTime?)null),
                        dFechaUtilizacionJueves = (!DBNull.Value.Equals(reader["FechaUtilizacionJueves"]) ? Convert.ToDateTime(reader["FechaUtilizacionJueves"]) : (DateTime?)null),
                        dFechaUtilizacionViernes = (!DBNull.Value.Equals(reader["FechaUtilizacionViernes"]) ? Convert.ToDateTime(reader["FechaUtilizacionViernes"]) : (DateTime?)null),
                        dCantidadLunes = (!DBNull.Value.Equals(reader["CantidadLunes"]) ? Convert.ToDecimal(reader["CantidadLunes"]) : (decimal?)null),
                        dCantidadMartes = (!DBNull.Value.Equals(reader["CantidadMartes"]) ? Convert.ToDecimal(reader["CantidadMartes"]) : (decimal?)null),
                        dCantidadMiercoles = (!DBNull.Value.Equals(reader["CantidadMiercoles"]) ? Convert.ToDecimal(reader["CantidadMiercoles"]) : (decimal?)null),
                        dCantidadJueves = (!DBNull.Value.Equals(reader["CantidadJueves"]) ? Convert.ToDecimal(reader["CantidadJueves"]) : (decimal?)null),
                        dCantidadViernes = (!DBNull.Value.Equals(reader["CantidadViernes"]) ? Convert.ToDecimal(reader["CantidadViernes"]) : (decimal?)null),
                        dCantidadTotal = Convert.ToDecimal(reader["CantidadTotal"]),
                        cAbreviaturaUnidadMedida = Convert.ToString(reader["UnidadMedida"]),
                        dCantidadPresentacion = Convert.ToDecimal(reader["CantidadPresentacion"]),
                        dCantidadSurtida = Convert.ToDecimal(reader["CantidadSurtida"]),
                        dCantidadRecibida = Convert.ToDecimal(reader["CantidadRecibida"]),
                        dCostoUnitario = Convert.ToDecimal(reader["CostoUnitario"]),
                        dCostoTotal = Convert.ToDecimal(reader["CostoTotal"]),
                        cObservaciones = Convert.ToString(reader["Observaciones"]),
                        Proveedor = new tbl_Pca_CatProveedorDto
                        {
                            iCveCatProveedor = (!DBNull.Value.Equals(reader["CveCatProveedor"]) ? Convert.ToInt32(reader["CveCatProveedor"]) : 0),
                            cEmpresa = Convert.ToString(reader["Empresa"]),
                            cRepresentante = Convert.ToString(reader["Representante"]),
                            cGiro = Convert.ToString(reader["Giro"]),
                            cRFC = Convert.ToString(reader["RFC"]),
                            cDomicilio = Convert.ToString(reader["Domicilio"]),
                            cCedEmpadronamiento = Convert.ToString(reader["CedEmpadronamiento"])
                        },
                    };
                    
                    // The order of the rows in the list follows the order in which the procedure
                    // returns them, with no sorting here.
                    ordenCompraDetalleList.Add(ordenCompraDetalle);
                }
                reader.Close();
                return ordenCompraDetalleList;
                }
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SEARCH_ORDEN_COMPRA_DETALLE_REPORTE : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }


        /// <summary>
        /// Lists suppliers as id and name pairs for selection, using the company name as the
        /// description.
        /// </summary>
        public List<Pca_BaseDto<int>> SEARCH_PROVEEDORES_BASE_DTO()
        {
            String log = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PROVEEDORES_BASE_DTO);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                log = SP_SEARCH_PROVEEDORES_BASE_DTO;

                SqlDataReader reader = cmd.ExecuteReader();

                List<Pca_BaseDto<int>> outputData = new List<Pca_BaseDto<int>>();

                while (reader.Read())
                {
                    // Both columns are converted directly, so a NULL id throws
                    // InvalidCastException while a NULL company name becomes an empty string.
                    Pca_BaseDto<int> tempData = new Pca_BaseDto<int>
                    {
                        Id = Convert.ToInt32(reader["iCveCatProveedor"]),
                        Descripcion = Convert.ToString(reader["cEmpresa"]),
                    };

                    outputData.Add(tempData);

                }
                reader.Close();
                return outputData;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SEARCH_PROVEEDORES_BASE_DTO : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Lists the full supplier catalog, with a deleted flag and a running row number on each
        /// entry.
        /// </summary>
        public List<tbl_Pca_CatProveedorExtendedDto> SEARCH_PROVEEDORES()
        {
            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PROVEEDORES);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;

                log = SP_SEARCH_PROVEEDORES;
                SqlDataReader reader = cmd.ExecuteReader();

                List<tbl_Pca_CatProveedorExtendedDto> output = new List<tbl_Pca_CatProveedorExtendedDto>();

                // Row counter. The postfix increment gives the first row iConsecutivo 0, the
                // second 1, and so on, in the order the procedure returns rows.
                int currentRecord = 0;
                while (reader.Read())
                {
                    // bEliminado must not be NULL, because Convert.ToBoolean throws
                    // InvalidCastException on DBNull. Text columns that hold NULL become empty
                    // strings.
                    tbl_Pca_CatProveedorExtendedDto tempProveedor = new tbl_Pca_CatProveedorExtendedDto
                    {
                        iConsecutivo = currentRecord++,
                        iCveCatProveedor = Convert.ToInt32(reader["iCveCatProveedor"]),
                        cEmpresa = Convert.ToString(reader["cEmpresa"]),
                        cRepresentante = Convert.ToString(reader["cRepresentante"]),
                        cGiro = Convert.ToString(reader["cGiro"]),
                        cRFC = Convert.ToString(reader["cRFC"]),
                        cDomicilio = Convert.ToString(reader["cDomicilio"]),
                        cCedEmpadronamiento = Convert.ToString(reader["cCedEmpadronamiento"]),
                        bEliminado = Convert.ToBoolean(reader["bEliminado"])
                    };

                    output.Add(tempProveedor);
                }
                reader.Close();
                return output;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - SEARCH_PROVEEDORES : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Inserts a supplier from the six text fields of the DTO. No id is sent or read back, so
        /// the DTO's iCveCatProveedor stays as it was.
        /// </summary>
        public Boolean CREATE_PROVEEDOR(tbl_Pca_CatProveedorDto proveedor)
        {
            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_CREATE_PROVEEDOR);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // Parameters are bound by name for stored procedures, so the order in which they
                // are added does not matter.
                cmd.Parameters.Add(NewInputParameter("@p_cEmpresa", proveedor.cEmpresa));
                cmd.Parameters.Add(NewInputParameter("@p_cRepresentante", proveedor.cRepresentante));
                cmd.Parameters.Add(NewInputParameter("@p_cGiro", proveedor.cGiro));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", proveedor.cRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilio", proveedor.cDomicilio));
                cmd.Parameters.Add(NewInputParameter("@p_cCedEmpadronamiento", proveedor.cCedEmpadronamiento));

                log = "usp_Pca_CreateProveedor   @p_cEmpresa = " + proveedor.cEmpresa +
                    "  @p_cRepresentante = " + proveedor.cRepresentante +
                    "  @p_cGiro = " + proveedor.cGiro +
                    "  @p_cRFC = " + proveedor.cRFC +
                    "  @p_cDomicilio = " + proveedor.cDomicilio +
                    "  @p_cCedEmpadronamiento = " + proveedor.cCedEmpadronamiento;

                cmd.ExecuteNonQuery();

                // Returns true whenever ExecuteNonQuery raises no SqlException; the affected row
                // count is not checked.
                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - CREATE_PROVEEDOR : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Overwrites all six text fields of the supplier whose id is iCveCatProveedor, so a field
        /// left null or empty in the DTO is sent that way.
        /// </summary>
        public Boolean UPDATE_PROVEEDOR(tbl_Pca_CatProveedorDto proveedor)
        {
            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PROVEEDOR);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // The id selects the row to change; the remaining parameters carry the new values.
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", proveedor.iCveCatProveedor));
                cmd.Parameters.Add(NewInputParameter("@p_cEmpresa", proveedor.cEmpresa));
                cmd.Parameters.Add(NewInputParameter("@p_cRepresentante", proveedor.cRepresentante));
                cmd.Parameters.Add(NewInputParameter("@p_cGiro", proveedor.cGiro));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", proveedor.cRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilio", proveedor.cDomicilio));
                cmd.Parameters.Add(NewInputParameter("@p_cCedEmpadronamiento", proveedor.cCedEmpadronamiento));

                log = "usp_Pca_CreateProveedor   @p_iCveCatProveedor = " + proveedor.iCveCatProveedor +
                    "  @p_cEmpresa = " + proveedor.cEmpresa +
                    "  @p_cRepresentante = " + proveedor.cRepresentante +
                    "  @p_cGiro = " + proveedor.cGiro +
                    "  @p_cRFC = " + proveedor.cRFC +
                    "  @p_cDomicilio = " + proveedor.cDomicilio +
                    "  @p_cCedEmpadronamiento = " + proveedor.cCedEmpadronamiento;

                cmd.ExecuteNonQuery();

                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_PROVEEDOR : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Sends a supplier id and the given status flag to the enable procedure. The value of
        /// estatus goes through unchanged, and the procedure decides what it means.
        /// </summary>
        public Boolean DISABLE_PROVEEDOR(int iCveCatProveedor, Boolean estatus)
        {
            String log = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_ENABLE_PROVEEDOR);
                cmd.CommandType = System.Data.CommandType.StoredProcedure;
                // Both values are bound by name; the flag is sent as a Boolean.
                cmd.Parameters.Add(NewInputParameter("@p_iCveCatProveedor", iCveCatProveedor));
                cmd.Parameters.Add(NewInputParameter("@p_bEstatus", estatus));

                log = "usp_Pca_CreateProveedor   @p_iCveCatProveedor = " + iCveCatProveedor +
                    "  @p_cEmpresa = " + estatus;

                cmd.ExecuteNonQuery();

                // Returns true whenever no SqlException was raised, whatever the flag's value.
                return true;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("OrdenCompraDao - UPDATE_PROVEEDOR : " + log + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }
    }
}
