/*
 * Runs five purchase-order stored procedures through commands from GetNewCommand, built on the
 * connection and transaction given to the constructor, so every call joins the caller's
 * transaction. Read methods turn reader rows into Pca_OrdenCompraDto lists, and write methods pass
 * DTO fields or plain values as input parameters. Each method fills detalleError with the
 * procedure name and, where there are any, its arguments. On a SqlException it writes that text
 * and the error message to CommonLogger and then rethrows. Readers are closed after the rows are
 * read.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    public class Pca_OrdenCompraDao : AbstractDao
    {
        /// <summary>
        /// These two procedures form the read and update pair used by the sync methods below.
        /// </summary>
        private const string SP_SEARCH_PCA_ORDEN_COMPRA_SYNC = "usp_ReadSyncPca_OrdenCompra";
        private const string SP_UPDATE_PCA_ORDEN_COMPRA_SYNC = "usp_UpdateSyncPca_OrdenCompra";

        private const string SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO = "usp_Pca_SearchOrdenesCompraPeridoSurtido";

        private const string SP_GENERAR_ORDENES_COMPRA = "usp_Pca_GenerarOrdenesCompra";

        private const string SP_SET_CERRAR_ORDEN_COMPRA = "usp_Pca_CerrarOrdenCompra";

        /// <summary>Constructor</summary>
        public Pca_OrdenCompraDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>Método que busca ordenes de compra
        /// </summary>     
        public List<Pca_OrdenCompraDto> SEARCH_PCA_ORDEN_COMPRA_SYNC()
        {
            // The procedure takes no parameters, so the log detail is just its name.
            string detalleError = "";

            SqlCommand comando = this.GetNewCommand(SP_SEARCH_PCA_ORDEN_COMPRA_SYNC);
            comando.CommandType = CommandType.StoredProcedure;
            detalleError = SP_SEARCH_PCA_ORDEN_COMPRA_SYNC;
            int valor = 0;

            SqlDataReader dr = null;

            try
            {
                dr = comando.ExecuteReader();

                List<Pca_OrdenCompraDto> lstModelo = new List<Pca_OrdenCompraDto>();

                while (dr.Read())
                {
                    Pca_OrdenCompraDto modelo;
                    // Columns are read by position, so i advances once per field and the
                    // procedure's result must list columns in this order: order key first, the
                    // four string keys, the two dates, the option, and the closed flag as column
                    // 8.
                    int i = 0;
                    modelo = new Pca_OrdenCompraDto();
                    modelo.iCveOrdenCompra = Framework.Util.DBNullToNotNull.GetInt(dr, i++);
                    modelo.CveNumeroUnidad = Framework.Util.DBNullToNotNull.GetString(dr, i++);
                    modelo.CveDelegacion = Framework.Util.DBNullToNotNull.GetString(dr, i++);
                    modelo.CveEsquema = Framework.Util.DBNullToNotNull.GetString(dr, i++);
                    modelo.CveLocalidad = Framework.Util.DBNullToNotNull.GetString(dr, i++);
                    modelo.dFechaElaboracion = Framework.Util.DBNullToNotNull.GetDateTime(dr, i++);
                    modelo.dFechaSurtido = Framework.Util.DBNullToNotNull.GetDateTime(dr, i++);
                    modelo.iCveOpcionSurtido = Framework.Util.DBNullToNotNull.GetInt(dr, i++);
                    modelo.bOrdenCerrada = Framework.Util.DBNullToNotNull.GetBool(dr, i++);
                    lstModelo.Add(modelo);
                    valor++;
                }

                return lstModelo;
            }
            catch (SqlException excepcionBD)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - SEARCH_PCA_ORDEN_COMPRA_SYNC : " + detalleError + " | Error: " + excepcionBD.Message);
                // The same SqlException is rethrown, so callers can still catch it by that type.
                throw excepcionBD;
            }
            finally
            {
                // The finally block runs whether reading succeeds or throws, so the reader is
                // released either way, and the IsClosed check stops a second Close.
                if (dr != null && !dr.IsClosed)
                {
                    dr.Close();
                }
            }
        }

        /// <summary>Método que actualiza una orden de compra
        /// </summary>       
        public bool UPDATE_PCA_ORDEN_COMPRA_SYNC(Pca_OrdenCompraDto dto)
        {
            string detalleError = "";
            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_PCA_ORDEN_COMPRA_SYNC);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveOrdenCompra", SqlDbType.Int, dto.iCveOrdenCompra));
                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));

                // The detail is built after the parameters and calls ToString on each string
                // field, so every field must be non-null. A null field throws
                // NullReferenceException before execution, and the SqlException catch below does
                // not log it.
                detalleError = (SP_UPDATE_PCA_ORDEN_COMPRA_SYNC + "  @p_iCveOrdenCompra = " + dto.iCveOrdenCompra.ToString() + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() + " @p_CveDelegacion = " + dto.CveDelegacion.ToString() + " @p_CveEsquema = " + dto.CveEsquema.ToString() + " @p_CveLocalidad = " + dto.CveLocalidad.ToString());

                bool exitoso = false;
                // The affected-row count is not checked, so the method returns true even when zero
                // rows match; false is never returned, and failure shows only as an exception.
                int cantidadAfectada = comando.ExecuteNonQuery();
                exitoso = true;

                return exitoso;
            }
            catch (SqlException excepcionBD)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - UPDATE_PCA_ORDEN_COMPRA_SYNC : " + detalleError + " | Error: " + excepcionBD.Message);
                // Unlike the search method above, this wraps the error in a plain Exception that
                // carries the full parameter detail. Callers must catch Exception rather than
                // SqlException.
                throw new Exception("Pca_OrdenCompraDao - UPDATE_PCA_ORDEN_COMPRA_SYNC : " + detalleError + " | Error: " + excepcionBD.Message);
            }
        }

        /// <summary>
        /// Metodo que busca una ordenes de compra por periodo de surtido</summary>        
        public List<Pca_OrdenCompraDto> SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO(DateTime fechaSurtidoInicial, DateTime fechaSurtidoFinal)
        {
            string detalleError = "";
            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO);
                comando.CommandType = CommandType.StoredProcedure;

                // Both bounds are passed as given, time of day included. What the range covers is
                // decided inside the procedure.
                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaSurtidoInicio", fechaSurtidoInicial));
                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaSurtidoFin", fechaSurtidoFinal));


                detalleError = (SP_SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO + "  @p_dFechaSurtidoInicio = " + fechaSurtidoInicial.ToString() + " , p_dFechaSurtidoFin = " + fechaSurtidoFinal.ToString() + "");

                SqlDataReader dr = comando.ExecuteReader();

                List<Pca_OrdenCompraDto> lstResultado = new List<Pca_OrdenCompraDto>();
                while (dr.Read())
                {
                    // Columns are read by name, and only five fields are filled; the string keys
                    // keep their defaults. A DBNull in any of these columns makes Convert throw
                    // InvalidCastException. Each date keeps only its day, so a 15:30 value becomes
                    // midnight of the same date.
                    Pca_OrdenCompraDto ordenCompraDto = new Pca_OrdenCompraDto()
                    {
                        iCveOrdenCompra = Convert.ToInt32(dr["CveOrdenCompra"])
                        ,
                        dFechaElaboracion = Convert.ToDateTime(dr["FechaElaboracion"]).Date
                        ,
                        dFechaSurtido = Convert.ToDateTime(dr["FechaSurtido"]).Date
                        ,
                        iCveOpcionSurtido = Convert.ToInt32(dr["CveOpcionSurtido"])
                        ,
                        bOrdenCerrada = Convert.ToBoolean(dr["OrdenCerrada"])
                    };
                    lstResultado.Add(ordenCompraDto);
                }
                // The reader is closed here only on success; the returned list is independent of
                // it.
                dr.Close();

                return lstResultado;
            }
            catch (SqlException excepcionBD)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - SEARCH_ORDENES_COMPRA_PERIODO_SURTIDO : " + detalleError + " | Error: " + excepcionBD.Message);

                // Only the database message is kept; the parameter detail goes to the log alone.
                throw new Exception(excepcionBD.Message);
            }
        }

        /// <summary>
        /// Runs the order-generation procedure with a fill option and one nullable minuta date per
        /// weekday, Monday to Friday. It returns the first column of the result as text, or an
        /// empty string when the procedure returns no rows.
        /// </summary>
        public string INSERT_ORDENES_COMPRA(int iCveOpcionSurtido, DateTime? dFechaMinutaLunes, DateTime? dFechaMinutaMartes, DateTime? dFechaMinutaMiercoles, DateTime? dFechaMinutaJueves, DateTime? dFechaMinutaViernes)
        {
            string detalleError = "";
            try
            {
                SqlCommand comando = GetNewCommand(SP_GENERAR_ORDENES_COMPRA);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_iOpcionSurtido", iCveOpcionSurtido));
                comando.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Lunes", dFechaMinutaLunes));
                comando.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Martes", dFechaMinutaMartes));
                comando.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Miercoles", dFechaMinutaMiercoles));
                comando.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Jueves", dFechaMinutaJueves));
                comando.Parameters.Add(NewInputParameter("@p_dFechaMinuta_Viernes", dFechaMinutaViernes));


                // A null date concatenates as empty text, so missing days show as blank after
                // their parameter name in the log.
                detalleError = ("usp_Pca_GenerarOrdenesCompra   @p_iOpcionSurtido = " + iCveOpcionSurtido + ", @p_dFechaMinuta_Lunes = " + dFechaMinutaLunes + ", @p_dFechaMinuta_Martes = " + dFechaMinutaMartes + ", @p_dFechaMinuta_Miercoles = " + dFechaMinutaMiercoles + ", @p_dFechaMinuta_Jueves = " + dFechaMinutaJueves + ", @p_dFechaMinuta_Viernes = " + dFechaMinutaViernes);

                SqlDataReader sqlDataReader = comando.ExecuteReader();
                string resultadoQueIndica = string.Empty;

                while (sqlDataReader.Read())
                {

                    // Each row overwrites the previous value, so only the last row counts: rows
                    // "A", "B", "C" return "C". A DBNull value becomes an empty string.
                    resultadoQueIndica = Convert.ToString(sqlDataReader[0]);
                }
                sqlDataReader.Close();

                return resultadoQueIndica;
            }
            catch (SqlException excepcionBD)
            {
                // The log label reads SET_GENERACION_ORDENES_COMPRA rather than the method name,
                // so search the logs for that text.
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - SET_GENERACION_ORDENES_COMPRA : " + detalleError + " | Error: " + excepcionBD.Message);

                throw new Exception(excepcionBD.Message);
            }
        }

        /// <summary>
        /// Closes one purchase order by key through the close procedure; nothing is returned.
        /// </summary>
        public void UPDATE_CERRAR_ORDEN_COMPRA(int iCveOrdenCompra)
        {
            string detalleError = "";
            try
            {
                SqlCommand comando = this.GetNewCommand(SP_SET_CERRAR_ORDEN_COMPRA);
                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(AbstractDao.NewInputParameter("@p_iCveOrdenCompra", iCveOrdenCompra));

                detalleError = "usp_Pca_CerrarOrdenCompra   @p_iCveOrdenCompra = " + iCveOrdenCompra.ToString();

                // The row count is discarded, so an unknown key completes without error unless the
                // procedure itself raises one.
                comando.ExecuteNonQuery();
            }
            catch (SqlException excepcionBD)
            {
                CommonLogger.EscribeLog("Pca_OrdenCompraDao - UPDATE_CERRAR_ORDEN_COMPRA : " + detalleError + " | Error: " + excepcionBD.Message);

                // As in the other methods, the caller receives a plain Exception that holds only
                // the database message.
                throw new Exception(excepcionBD.Message);
            }
        }
    }
}
