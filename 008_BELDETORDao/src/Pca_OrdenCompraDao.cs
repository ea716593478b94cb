/*
 * Wraps five stored procedures for purchase orders. Each one runs on a command from the base
 * class's GetNewCommand, using the connection and transaction given to the constructor. Read
 * methods turn each result row into a Pca_OrdenCompraDto. Write methods bind DTO fields or plain
 * arguments as input parameters. Before running the command, every method builds a readable text
 * of the call in queryString, so that a SqlException can be logged through CommonLogger with the
 * procedure name and its arguments before it is rethrown or wrapped.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    /// <summary>
    /// The procedure names are kept as constants, so each method and its log text refer to the same
    /// procedure.
    /// </summary>
    public class Pca_OrdenCompraDao : AbstractDao
    {
        private const String SP_SEARCH_PCA_ORDEN_COMPRA_SYNC = "usp_ReadSyncPca_OrdenCompra";
        private const String SP_UPDATE_PCA_ORDEN_COMPRA_SYNC = "usp_UpdateSyncPca_OrdenCompra";
        private const String SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO = "usp_Pca_SearchOrdenesCompraPeridoSurtido";
        private const String SP_GENERAR_ORDENES_COMPRA = "usp_Pca_GenerarOrdenesCompra";
        private const String SP_SET_CERRAR_ORDEN_COMPRA = "usp_Pca_CerrarOrdenCompra";

        /// <summary>
        /// The connection and transaction go straight to the base class, so every command built
        /// here shares them. Nothing in this class opens, commits or closes either of them.
        /// </summary>
        public Pca_OrdenCompraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns every row of the sync read procedure. An empty result gives an empty list, not
        /// null.
        /// </summary>
        public List<Pca_OrdenCompraDto> SEARCH_PCA_ORDEN_COMPRA_SYNC()
        {
            string queryString = "";
            try
            {
                SqlDataReader dr;

                SqlCommand cmd = GetNewCommand(SP_SEARCH_PCA_ORDEN_COMPRA_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                queryString = SP_SEARCH_PCA_ORDEN_COMPRA_SYNC;

                int contador = 0;
                dr = cmd.ExecuteReader();
                List<Pca_OrdenCompraDto> return_partidaProrrateo = new List<Pca_OrdenCompraDto>();
                while (dr.Read())
                {
                    Pca_OrdenCompraDto returnItem;

                    // Columns are read by position, so the procedure must select them in exactly
                    // this order: order key, unit, delegation, schema, locality, elaboration date,
                    // supply date, supply option, closed flag. Reordering them in the procedure
                    // would shift values into the wrong properties.
                    int actRowIndex = 0;

                    returnItem = new Pca_OrdenCompraDto();
                    returnItem.iCveOrdenCompra = DBNullToNotNull.GetInt(dr, actRowIndex++);
                    returnItem.CveNumeroUnidad = DBNullToNotNull.GetString(dr, actRowIndex++);
                    returnItem.CveDelegacion = DBNullToNotNull.GetString(dr, actRowIndex++);
                    returnItem.CveEsquema = DBNullToNotNull.GetString(dr, actRowIndex++);
                    returnItem.CveLocalidad = DBNullToNotNull.GetString(dr, actRowIndex++);
                    returnItem.dFechaElaboracion = DBNullToNotNull.GetDateTime(dr, actRowIndex++);
                    returnItem.dFechaSurtido = DBNullToNotNull.GetDateTime(dr, actRowIndex++);
                    returnItem.iCveOpcionSurtido = DBNullToNotNull.GetInt(dr, actRowIndex++);
                    returnItem.bOrdenCerrada = DBNullToNotNull.GetBool(dr, actRowIndex++);

                    return_partidaProrrateo.Add(returnItem);

                    contador++;
                }

                // Closing the reader frees the shared connection for the next command run on it.
                dr.Close();

                return return_partidaProrrateo;
            }
            catch (SqlException ex)
            {
                // The caught SqlException object itself is rethrown after logging. Callers of this
                // method still see a SqlException, whereas the later methods wrap it in a plain
                // Exception.
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - SEARCH_PCA_ORDEN_COMPRA_SYNC : " + queryString + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the order key plus the four location keys to the sync update procedure.
        /// </summary>
        public Boolean UPDATE_PCA_ORDEN_COMPRA_SYNC(Pca_OrdenCompraDto dto)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PCA_ORDEN_COMPRA_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", SqlDbType.Int, dto.iCveOrdenCompra));
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                cmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // This text is built after the parameters are bound. Because ToString is called on
                // the string fields, a null key field raises a NullReferenceException here, before
                // the command runs, and the SqlException handler does not catch it.
                queryString = "usp_UpdateSyncPca_OrdenCompra  "
                            + "@p_iCveOrdenCompra = " + dto.iCveOrdenCompra.ToString()
                            + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString()
                            + " @p_CveDelegacion = " + dto.CveDelegacion.ToString()
                            + " @p_CveEsquema = " + dto.CveEsquema.ToString()
                            + " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                Boolean resultado = false;
                // The result is true whenever ExecuteNonQuery completes. The affected count in
                // cantReg is not checked, so an update that matches zero rows still returns true.
                // Failures show up only as exceptions.
                int cantReg = cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - UPDATE_PCA_ORDEN_COMPRA_SYNC : " + queryString + " | Error: " + ex.Message);
                // Callers receive a plain Exception whose message repeats the log text, so they
                // must catch Exception rather than SqlException.
                throw new Exception("Pca_OrdenCompraDao - UPDATE_PCA_ORDEN_COMPRA_SYNC : " + queryString + " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Método que busca las ordenes de compra registradas en el sistema.
        /// </summary>
        public List<Pca_OrdenCompraDto> SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO(DateTime fechaSurtidoInicial, DateTime fechaSurtidoFinal)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO);
                cmd.CommandType = CommandType.StoredProcedure;

                // Unlike the sync update, no SqlDbType is given for these two date parameters.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaSurtidoInicio", fechaSurtidoInicial));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaSurtidoFin", fechaSurtidoFinal));

                queryString = "usp_Pca_SearchOrdenesCompraPeridoSurtido  @p_dFechaSurtidoInicio = "
                            + fechaSurtidoInicial + " , p_dFechaSurtidoFin = "
                            + fechaSurtidoFinal;

                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                List<Pca_OrdenCompraDto> ListPca_OrdenCompraDto = new List<Pca_OrdenCompraDto>();

                // Here columns are read by name, so their order in the procedure's result does not
                // matter, but their names must match.
                while (sqlDataReader.Read())
                {
                    Pca_OrdenCompraDto Pca_OrdenCompraDto = new Pca_OrdenCompraDto();
                    // Convert.ToInt32, ToDateTime and ToBoolean throw InvalidCastException on
                    // DBNull, so a null in any of these five columns fails the whole read. That
                    // exception is not a SqlException and is not logged. The unit, delegation,
                    // schema and locality keys are not read and keep the DTO's defaults.
                    Pca_OrdenCompraDto.iCveOrdenCompra = Convert.ToInt32(sqlDataReader["CveOrdenCompra"]);
                    // .Date drops the time part: a stored value at 14:30 comes back as midnight of
                    // the same day.
                    Pca_OrdenCompraDto.dFechaElaboracion = Convert.ToDateTime(sqlDataReader["FechaElaboracion"]).Date;
                    Pca_OrdenCompraDto.dFechaSurtido = Convert.ToDateTime(sqlDataReader["FechaSurtido"]).Date;
                    Pca_OrdenCompraDto.iCveOpcionSurtido = Convert.ToInt32(sqlDataReader["CveOpcionSurtido"]);
                    Pca_OrdenCompraDto.bOrdenCerrada = Convert.ToBoolean(sqlDataReader["OrdenCerrada"]);

                    ListPca_OrdenCompraDto.Add(Pca_OrdenCompraDto);
                }

                sqlDataReader.Close();

                return ListPca_OrdenCompraDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO : " + queryString + " | Error: " + ex.Message);
                // Only the message survives in the new Exception; the call text goes only to the
                // log.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Método que registra las ordenes de compra de los artículos.
        /// </summary>
        public String INSERT_ORDENES_COMPRA(int iCveOpcionSurtido, DateTime? dFechaMinutaLunes,
                                            DateTime? dFechaMinutaMartes, DateTime? dFechaMinutaMiercoles,
                                            DateTime? dFechaMinutaJueves, DateTime? dFechaMinutaViernes)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GENERAR_ORDENES_COMPRA);
                cmd.CommandType = CommandType.StoredProcedure;

                // The supply option is sent together with one optional minute date for each
                // weekday, Monday to Friday.
                cmd.Parameters.Add(NewInputParameter("@p_iOpcionSurtido", iCveOpcionSurtido));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Lunes", dFechaMinutaLunes));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Martes", dFechaMinutaMartes));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Miercoles", dFechaMinutaMiercoles));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Jueves", dFechaMinutaJueves));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Viernes", dFechaMinutaViernes));

                // In this log text a null date concatenates as an empty string, giving for example
                // "@p_dFechaMinuta_Martes = , ".
                queryString = "usp_Pca_GenerarOrdenesCompra   @p_iOpcionSurtido = " + iCveOpcionSurtido
                            + ", @p_dFechaMinuta_Lunes = " + dFechaMinutaLunes
                            + ", @p_dFechaMinuta_Martes = " + dFechaMinutaMartes
                            + ", @p_dFechaMinuta_Miercoles = " + dFechaMinutaMiercoles
                            + ", @p_dFechaMinuta_Jueves = " + dFechaMinutaJueves
                            + ", @p_dFechaMinuta_Viernes = " + dFechaMinutaViernes;

                SqlDataReader sqlDataReader = cmd.ExecuteReader();
                string sFecha = "";

                // Only the first column of each row is read, and each row overwrites the previous
                // one. The method therefore returns the value from the last row, or "" when the
                // procedure returns no rows.
                while (sqlDataReader.Read())
                {
                    sFecha = Convert.ToString(sqlDataReader[0]);
                }

                sqlDataReader.Close();

                return sFecha;
            }
            catch (SqlException ex)
            {
                // Log entries from this method carry the label SET_GENERACION_ORDENES_COMPRA, not
                // the method's own name, so search the logs by that text.
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - SET_GENERACION_ORDENES_COMPRA : " + queryString + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Método que modifica una orden de compra para cambiarla a cerrada.
        /// </summary>
        public void UPDATE_CERRAR_ORDEN_COMPRA(int iCveOrdenCompra)
        {
            string queryString = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SET_CERRAR_ORDEN_COMPRA);
                cmd.CommandType = CommandType.StoredProcedure;

                // Only the order key is sent. The count returned by ExecuteNonQuery is discarded,
                // so the caller is not told whether any row was actually closed.
                cmd.Parameters.Add(NewInputParameter("@p_iCveOrdenCompra", iCveOrdenCompra));

                queryString = "usp_Pca_CerrarOrdenCompra   @p_iCveOrdenCompra = " + iCveOrdenCompra;

                cmd.ExecuteNonQuery();
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - UPDATE_CERRAR_ORDEN_COMPRA : " + queryString + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }

    }
}
