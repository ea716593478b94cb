 /*
  * Reads, generates and updates developed menu records (minutas desarrolladas) through SQL Server
  * stored procedures, running every command on the connection and transaction handed in at
  * construction. The read methods open a SqlDataReader, map each row into
  * Pca_MinutaDesarrolladaDto or its extended form, close the reader and return the list or object.
  * The update methods bind a few input parameters and call ExecuteNonQuery. The generation method
  * turns a census's per-schedule attendance counts into up to seventy-two optional parameters and
  * returns the procedure's scalar result as text. Every method keeps a spEjecutar string so its
  * SqlException handler can log which call failed, then rethrows; nothing here commits or rolls
  * back the transaction.
  */
 using Microsoft.VisualBasic;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond the connection and transaction passed to AbstractDao; the
    /// only fields are procedure-name constants. One instance can therefore run several of these
    /// procedures in sequence inside the same transaction, provided each reader is closed before
    /// the next command starts on that connection.
    /// </summary>
    public class Pca_MinutaDesarrolladaDao : AbstractDao
    {
        /// <summary>
        /// The first procedure's result set is read by ordinal position in
        /// SEARCH_PCA_MINUTA_DESARROLLADA_SYNC, so its column order is part of the contract. The
        /// second receives the key and the four location codes.
        /// </summary>
        private const string SP_SEARCH_PCA_MINUTA_DESARROLLADA_SYNC = "usp_ReadSyncPca_MinutaDesarrollada";
        private const string SP_UPDATE_PCA_MINUTA_DESARROLLADA_SYNC = "usp_UpdateSyncPca_MinutaDesarrollada";

        /// <summary>
        /// These four procedures cover the latest-menu lookup, menu generation from a census, and
        /// the read and update of the exchange status.
        /// </summary>
        private const string SP_READ_NUMERO_Y_FECHA_ULTIMA_MINUTA = "usp_Pca_ReadNumeroFechaUltimaMinuta";
        private const string SP_SET_GENERACION_MINUTAS_RDS = "usp_Pca_GenerarMinutasDesarrolladas";
        private const string SP_READ_MINUTAS_INTERCAMBIO_TA = "usp_Pca_ReadMinutasIntercambioTA";
        private const string SP_UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA = "usp_Pca_UpdateMinDesEstatusIntercambioTA";

        /// <summary>
        /// These two procedures back the filtered listing with an application-date range and the
        /// per-menu fruit-assignment update.
        /// </summary>
        private const string SP_READ_MINUTAS_DESARROLLADAS = "usp_Pca_ReadMinutasRds";
        private const string SP_UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS = "usp_Pca_UpdateMinDesEstatusAsignacionFruta";

        /// <summary>
        /// Because the caller's transaction is shared, every write made here becomes part of
        /// whatever the caller later commits or rolls back. The constructor adds nothing beyond the
        /// base call.
        /// </summary>
        public Pca_MinutaDesarrolladaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        ///Fecha: 28 de Junio del 2014
        ///Descripción: Método para poder leer las minutas desarrolladas en el DAO.
        ///Tablas Relacionadas: Pca_MinutaDesarrollada.
        public List<Pca_MinutaDesarrolladaDto> SEARCH_PCA_MINUTA_DESARROLLADA_SYNC()
        {
            // Maps columns by ordinal instead of by name, unlike the other readers. The
            // procedure's select list must therefore keep exactly the eleven columns in the order
            // assigned below.
            string spEjecutar = "";
            SqlCommand SQLCmd = GetNewCommand(SP_SEARCH_PCA_MINUTA_DESARROLLADA_SYNC);
            // Setting StoredProcedure makes ADO.NET send the command text as a procedure name with
            // named parameters rather than as an SQL batch; every method here does the same.
            SQLCmd.CommandType = CommandType.StoredProcedure;
            // This call sends no parameters, so the procedure name alone is enough for the error
            // log.
            spEjecutar = SP_SEARCH_PCA_MINUTA_DESARROLLADA_SYNC;

            //Declara objetos de ADO
            int cuantos = 0;
            // Declared outside the try so the finally block can still close it when ExecuteReader
            // or a row conversion throws.
            SqlDataReader dataReader = null;
            // Created before any row is read, so a procedure that returns nothing yields an empty
            // list, never null.
            List<Pca_MinutaDesarrolladaDto> lResDto = new List<Pca_MinutaDesarrolladaDto>();
            try
            {
                dataReader = SQLCmd.ExecuteReader();
                while (dataReader.Read())
                {
                    Pca_MinutaDesarrolladaDto dtoParam = new Pca_MinutaDesarrolladaDto();
                    // col advances by one on each assignment: key 0, unit 1, delegation 2, scheme
                    // 3, locality 4, menu number 5, iCveConcentradoRaciones 6, elaboration date 7,
                    // application date 8, fruit flag 9, purchase order 10. Inserting or moving a
                    // column in the procedure shifts every later field onto the wrong property.
                    int col = 0;
                    // The key is read with the same int helper as the other numeric columns and is
                    // only afterwards widened with Convert.ToInt64 for the DTO property.
                    dtoParam.iCveMinutaDesarrollada = Convert.ToInt64(DBNullToNotNull.GetInt(dataReader, col++));
                    dtoParam.CveNumeroUnidad = DBNullToNotNull.GetString(dataReader, col++);
                    dtoParam.CveDelegacion = DBNullToNotNull.GetString(dataReader, col++);
                    dtoParam.CveEsquema = DBNullToNotNull.GetString(dataReader, col++);
                    dtoParam.CveLocalidad = DBNullToNotNull.GetString(dataReader, col++);
                    dtoParam.iNumeroMinuta = DBNullToNotNull.GetInt(dataReader, col++);
                    dtoParam.iCveConcentradoRaciones = DBNullToNotNull.GetInt(dataReader, col++);
                    dtoParam.dFechaElaboracion = DBNullToNotNull.GetDateTime(dataReader, col++);
                    dtoParam.dFechaAplicacion = DBNullToNotNull.GetDateTime(dataReader, col++);
                    dtoParam.bFrutaAsignada = DBNullToNotNull.GetBool(dataReader, col++);
                    dtoParam.iCveOrdenCompra = DBNullToNotNull.GetInt(dataReader, col++);

                    lResDto.Add(dtoParam);
                    cuantos++;
                }
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - SEARCH_PCA_MINUTA_DESARROLLADA_SYNC : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
            finally
            {
                // The null check covers the case where ExecuteReader threw before assigning. The
                // IsClosed check avoids a second Close on a reader that is already shut.
                if (dataReader != null && !dataReader.IsClosed)
                    dataReader.Close();
            }
            return lResDto;
        }
        ///Fecha: 2017-01-31
        ///Descripción: Método para actualizar el registro en la tabla Pca_MinutaDesarrollada
        ///Tablas Relacionadas: Pca_MinutaDesarrollada
        public Boolean UPDATE_PCA_MINUTA_DESARROLLADA_SYNC(Pca_MinutaDesarrolladaDto dto)
        {
            // Returns true whenever ExecuteNonQuery completes, however many rows it touched. A
            // SqlException becomes a thrown Exception instead of a false result, so the method
            // never returns false.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_UPDATE_PCA_MINUTA_DESARROLLADA_SYNC);
                SQLCmd.CommandType = CommandType.StoredProcedure;

                // The key is bound as SqlDbType.Int and the four codes as VarChar. These names and
                // types must match the procedure's declared parameters, or the call fails with a
                // SqlException.
                SQLCmd.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, dto.iCveMinutaDesarrollada));
                SQLCmd.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                SQLCmd.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                SQLCmd.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                SQLCmd.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));
                // Rebuilt with the real values so a failed call logs a readable invocation; for
                // example, key 15 with unit A1 logs "@p_iCveMinutaDesarrollada = 15
                // @p_CveNumeroUnidad = A1 ...". ToString is called on each code, so none may be
                // null: a null throws NullReferenceException here, which the SqlException handler
                // does not catch.
                spEjecutar = "usp_UpdateSyncPca_MinutaDesarrollada  @p_iCveMinutaDesarrollada = " + dto.iCveMinutaDesarrollada.ToString() + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() + " @p_CveDelegacion = " + dto.CveDelegacion.ToString() + " @p_CveEsquema = " + dto.CveEsquema.ToString() + " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                Boolean res = false;
                // resQuery receives the affected-row count, but it has no effect on the value
                // returned.
                int resQuery = SQLCmd.ExecuteNonQuery();
                res = true;
                return res;
            }
            catch (SqlException sqlExc)
            {
                // The SqlException is logged and then replaced by a plain Exception carrying the
                // same text. Callers must therefore catch Exception rather than SqlException, and
                // the SQL error number is lost.
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - UPDATE_PCA_MINUTA_DESARROLLADA_SYNC : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception("Pca_MinutaDesarrolladaDao - UPDATE_PCA_MINUTA_DESARROLLADA_SYNC : " + spEjecutar + " | Error: " + sqlExc.Message);
            }
        }
        ///Fecha: 28 de Junio del 2014
        ///Descripción: Método para poder leer el número y la fecha de aplicación de la última minuta desarrollada en el DAO.
        ///Tablas Relacionadas: Pca_MinutaDesarrollada.
        public Pca_MinutaDesarrolladaDto READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA()
        {
            // Returns a new DTO whenever no error occurs. With no rows the DTO keeps its default
            // values; with several rows each pass overwrites the previous one, so the last row
            // read wins.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_READ_NUMERO_Y_FECHA_ULTIMA_MINUTA);
                SQLCmd.CommandType = CommandType.StoredProcedure;
                spEjecutar = SP_READ_NUMERO_Y_FECHA_ULTIMA_MINUTA;

                //Declara objetos de ADO            
                SqlDataReader dataReader = SQLCmd.ExecuteReader();
                Pca_MinutaDesarrolladaDto dtoParam = new Pca_MinutaDesarrolladaDto();
                // Only iNumeroMinuta and dFechaAplicacion are filled; every other property of the
                // returned DTO stays at its default.
                while (dataReader.Read())
                {
                    // Reads by column name with direct Convert calls. A NULL in either column
                    // raises InvalidCastException, which falls outside the SqlException handler.
                    dtoParam.iNumeroMinuta = Convert.ToInt32(dataReader["NumeroMinutaUltimaMinuta"]);
                    dtoParam.dFechaAplicacion = Convert.ToDateTime(dataReader["FechaAplicacionUltimaMinuta"]);
                }
                // The number and date returned here have the same shape as the numeroMinutaInicial
                // and fechaAplicacionMinutaInicial arguments of INSERT_MINUTAS_DESARROLLADAS.
                dataReader.Close();
                return dtoParam;
            }
            catch (SqlException sqlExc)
            {
                // Unlike the other handlers, this one wraps sqlExc.ToString(), so the new message
                // carries the exception type and stack text, not only Message.
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA  : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception(sqlExc.ToString());
            }
        }
        ///Fecha: 12 de Julio del 2014
        ///Descripción: Método para insertar minutas desarrolladas en el DAO.
        ///Tablas Relacionadas: Pca_MinutaDesarrollada.
        public string INSERT_MINUTAS_DESARROLLADAS(int numeroMinutaInicial, DateTime fechaAplicacionMinutaInicial, Pca_CensoDto censo)
        {
            // Only the first three parameters are always sent. Each attendance parameter is added
            // only when the census holds a detail for that schedule; the rest are left out of the
            // call, so the procedure's own defaults apply to them.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_SET_GENERACION_MINUTAS_RDS);
                SQLCmd.CommandType = CommandType.StoredProcedure;
                // censo and its Lista_Pca_Censo_Detalle must both be non-null. Apart from the
                // detail list, iCveConcentradoRaciones is the only census field this method uses.
                SQLCmd.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", censo.iCveConcentradoRaciones));
                SQLCmd.Parameters.Add(NewInputParameter("@p_iNumeroMinuta_MinutaInicial", numeroMinutaInicial));
                SQLCmd.Parameters.Add(NewInputParameter("@p_dFechaAplicacion_MinutaInicial", fechaAplicacionMinutaInicial));
                // Every pair below follows one pattern. Any checks that a detail with the schedule
                // key exists, then Single fetches it and sends its iAsistencias. Single throws
                // InvalidOperationException if two details share a key, so the list must hold at
                // most one detail per schedule. For example, a census whose only detail is
                // Lactantes_1_Tomas_1 with 12 attendances sends @p_iCanAsistLact1_Tom1 = 12 and
                // none of the other 71.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_1)).iAsistencias));
                // Each enum member is turned into its numeric value with Convert.ToInt32 so it can
                // be compared with the integer iCveHorarioAlimentacion of each detail.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_4)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom4", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_4)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_5)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom5", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_1_Tomas_5)).iAsistencias));
                // The Lactantes_2 group repeats the six schedules of Lactantes_1 under the Lact2
                // prefix. Only the pairing written on each line links an enum member to a
                // parameter name, so a mismatched pair sends a count to the wrong slot without any
                // error.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_4)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom4", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_4)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_5)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom5", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Lactantes_2_Tomas_5)).iAsistencias));
                // Comidas_1 maps eight schedules onto the Comp1 parameters. Unlike Comidas_2 and
                // Comidas_3, it has no Merienda entry.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Hid2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Hidratacion_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_4)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom4", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_1_Tomas_4)).iAsistencias));
                // Comidas_2, and Comidas_3 below, each map nine schedules, with Merienda placed
                // between the second Hidratacion and the third Tomas.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Hid2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Hidratacion_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Merienda)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Mer", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Merienda)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_4)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom4", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_2_Tomas_4)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Hid2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Hidratacion_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Merienda)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Mer", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Merienda)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_4)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom4", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Comidas_3_Tomas_4)).iAsistencias));
                // Tran_1 maps ten schedules. Its ComidaRefrigeradas members feed parameters
                // spelled ColRef, so a search for the parameter name will not find the enum name.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Hid2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Hidratacion_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_ColRef1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Merienda)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Mer", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Merienda)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_ColRef2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_1_ComidaRefrigeradas_2)).iAsistencias));

                // Tran_2 matches Tran_1 schedule for schedule, using the Tran2 prefix.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Hid1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Hid2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Hidratacion_2)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_ColRef1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Merienda)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Mer", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Merienda)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_3)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom3", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_Tomas_3)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_ColRef2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Tran_2_ComidaRefrigeradas_2)).iAsistencias));

                // Normal_1 maps seven schedules: ComidaMatutina and ComidaVespertina feed ColMat
                // and ColVes, and the enum spells the chilled entries ComidasRefrigeradas here but
                // ComidaRefrigeradas in the Tran groups.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidaMatutina)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColMat", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidaMatutina)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidaVespertina)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColVes", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidaVespertina)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColRef1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_Merienda)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Mer", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_Merienda)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColRef2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_1_ComidasRefrigeradas_2)).iAsistencias));

                // Normal_2 matches Normal_1 with the Norm2 prefix. This last group brings the
                // total of possible attendance parameters to seventy-two.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_Desayuno)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_Des", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_Desayuno)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidaMatutina)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColMat", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidaMatutina)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_Comida)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_Com", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_Comida)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidaVespertina)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColVes", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidaVespertina)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_1)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColRef1", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_1)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_Merienda)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_Mer", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_Merienda)).iAsistencias));
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_2)))
                    SQLCmd.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColRef2", censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Constants.EPca_HorarioAlimentacion.Normal_2_ComidasRefrigeradas_2)).iAsistencias));

                // Set only after every parameter is built. A SqlException from the execution then
                // logs the procedure name, but not the parameter values, unlike the update
                // methods.
                spEjecutar = SP_SET_GENERACION_MINUTAS_RDS;
                // ExecuteScalar returns the first column of the first row the procedure produces,
                // and Convert.ToString turns that value into the method's result.
                return Convert.ToString(SQLCmd.ExecuteScalar());
            }
            catch (SqlException sqlExc)
            {
                // The log prefix reads MinutaRdsDao rather than this class name, so use that text
                // when searching logs for failures of this method.
                CommonLogger.EscribeLog("MinutaRdsDao - INSERT_MINUTAS_DESARROLLADAS : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception(sqlExc.Message);
            }
        }

        ///Fecha: 12 de Julio del 2014
        ///Descripción: Método para poder leer las minutas desarrolladas y poder enviarlas a TA en el DAO.
        ///Tablas Relacionadas: Pca_MinutaDesarrollada.
        public List<Pca_MinutaDesarrolladaDto> READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA()
        {
            // Reads only five columns by name: key, menu number, application date, fruit flag and
            // exchange status. Column order in the procedure does not matter here, and every other
            // DTO property keeps its default.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_READ_MINUTAS_INTERCAMBIO_TA);
                SQLCmd.CommandType = CommandType.StoredProcedure;
                spEjecutar = SP_READ_MINUTAS_INTERCAMBIO_TA;

                //Declara objetos de ADO            
                SqlDataReader dataReader = SQLCmd.ExecuteReader();

                List<Pca_MinutaDesarrolladaDto> dtoMinutasDesarrolladas = new List<Pca_MinutaDesarrolladaDto>();
                // Each row becomes one DTO, and the list is empty rather than null when no rows
                // come back.
                while (dataReader.Read())
                {
                    // Four fields go through the name-based DBNullToNotNull helpers.
                    // iEstatusIntercambio is converted directly with Convert.ToInt16, so a NULL in
                    // that column throws InvalidCastException outside the SqlException handler,
                    // and a value above 32767 throws OverflowException.
                    Pca_MinutaDesarrolladaDto dto = new Pca_MinutaDesarrolladaDto
                    {
                        iCveMinutaDesarrollada = Convert.ToInt64(DBNullToNotNull.GetInt(dataReader, "iCveMinutaDesarrollada")),

                        iNumeroMinuta = DBNullToNotNull.GetInt(dataReader, "iNumeroMinuta"),
                        dFechaAplicacion = DBNullToNotNull.GetDateTime(dataReader, "dFechaAplicacion"),

                        bFrutaAsignada = DBNullToNotNull.GetBool(dataReader, "bFrutaAsignada"),

                        iEstatusIntercambio = Convert.ToInt16(dataReader["iEstatusIntercambio"])
                    };
                    dtoMinutasDesarrolladas.Add(dto);
                }

                // Closing the reader here frees the shared connection, so a later command such as
                // UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA can run on it. Without MARS, a reader left
                // open would make that next command fail.
                dataReader.Close();
                return dtoMinutasDesarrolladas;
            }
            catch (SqlException sqlExc)
            {
                // Only the SqlException message survives in the new Exception; its type and error
                // number are dropped after logging.
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception(sqlExc.Message);
            }
        }
        ///Fecha: 2017-01-31
        ///Descripción: Método para actualizar el registro en la tabla Pca_MinutaDesarrollada
        ///Tablas Relacionadas: Pca_MinutaDesarrollada
        public Boolean UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA(int iCveMinutaDesarrollada, int iEstatusIntercambio)
        {
            // Sets the exchange status of one menu by key. The key parameter is int, while the
            // readers widen the key to Int64, so a caller passing a DTO key must narrow it first.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA);
                SQLCmd.CommandType = CommandType.StoredProcedure;

                SQLCmd.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, iCveMinutaDesarrollada));
                // The status is bound as SqlDbType.Int, even though the readers load
                // iEstatusIntercambio through Convert.ToInt16.
                SQLCmd.Parameters.Add(NewInputParameter("@p_iEstatusIntercambio", SqlDbType.Int, iEstatusIntercambio));

                spEjecutar = "usp_Pca_UpdateMinDesEstatusIntercambioTA  @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString() + " @p_CveNumeroUnidad = " + iEstatusIntercambio.ToString();

                // The affected-row count is discarded, so a key that matches no row still makes
                // the method return true.
                SQLCmd.ExecuteNonQuery();
                return true;
            }
            catch (SqlException sqlExc)
            {
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception(sqlExc.Message);
            }
        }

        ///Fecha: 26 de Julio del 2014
        ///Descripción: Método para poder leer las minutas desarrolladas en el DAO.
        ///Tablas Relacionadas: Pca_MinutaDesarrollada, Pca_ConcentradoRaciones.
        public List<Pca_MinutaDesarrolladaExtendedDto> READ_MINUTAS_DESARROLLADAS(int tipoConsulta, int iCveConcentradoRaciones, DateTime fechaAplicacionInicial, DateTime fechaAplicacionFinal)
        {
            // Sends a query-type selector, a concentrated-rations key and an application-date
            // range, then maps each row into the extended DTO. How tipoConsulta changes the filter
            // is decided inside the procedure, not here.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_READ_MINUTAS_DESARROLLADAS);
                SQLCmd.CommandType = CommandType.StoredProcedure;
                SQLCmd.Parameters.Add(NewInputParameter("@p_iTipoConsulta", tipoConsulta));
                SQLCmd.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));
                SQLCmd.Parameters.Add(NewInputParameter("@p_dFechaAplicacionInicio", fechaAplicacionInicial));
                SQLCmd.Parameters.Add(NewInputParameter("@p_dFechaAplicacionFinal", fechaAplicacionFinal));

                // Joins the values only for the error log. DateTime.ToString follows the current
                // culture, so logged dates use the server's regional format.
                spEjecutar = "usp_Pca_ReadMinutasRds" +
                    "@p_iTipoConsulta = " + tipoConsulta.ToString() +
                    "@p_iCveConcentradoRaciones = " + iCveConcentradoRaciones.ToString() +
                    " @p_dFechaAplicacionInicio = " + fechaAplicacionInicial.ToString() +
                    " @p_dFechaAplicacionFinal = " + fechaAplicacionFinal.ToString();

                //Declara objetos de ADO            
                SqlDataReader dataReader = SQLCmd.ExecuteReader();

                // An empty list, not null, is returned when nothing matches. Each row also creates
                // a nested Pca_ConcentradoRacionesDto holding only bPlaneado, and the column
                // iEstatusSustitucion is stored in the property iEstadoSustitucion, so a rename on
                // either side must be matched on the other.
                List<Pca_MinutaDesarrolladaExtendedDto> dtoMinutasDesarrolladas = new List<Pca_MinutaDesarrolladaExtendedDto>();
                while (dataReader.Read())
                {
                    // Nullable columns are checked with DBNull.Value.Equals and set to null when
                    // empty; for example, a row without a purchase order gives iCveOrdenCompra =
                    // null rather than 0. The key, bPlaneado, iEstatusSustitucion and
                    // iEstatusIntercambio are converted with no check, so a NULL in any of them
                    // throws InvalidCastException and aborts the whole call.
                    Pca_MinutaDesarrolladaExtendedDto dto = new Pca_MinutaDesarrolladaExtendedDto
                    {
                        iCveMinutaDesarrollada = Convert.ToInt64(dataReader["iCveMinutaDesarrollada"]),
                        iNumeroMinuta = (!DBNull.Value.Equals(dataReader["iNumeroMinuta"])) ? (int?)Convert.ToInt32(dataReader["iNumeroMinuta"]) : null,
                        iCveConcentradoRaciones = (!DBNull.Value.Equals(dataReader["iCveConcentradoRaciones"])) ? (int?)Convert.ToInt32(dataReader["iCveConcentradoRaciones"]) : null,
                        Pca_ConcentradoRacionesDto = new Pca_ConcentradoRacionesDto
                        {
                            bPlaneado = (bool?)Convert.ToBoolean(dataReader["bPlaneado"])
                        },
                        dFechaElaboracion = (!DBNull.Value.Equals(dataReader["dFechaElaboracion"])) ? (DateTime?)Convert.ToDateTime(dataReader["dFechaElaboracion"]) : null,
                        dFechaAplicacion = (!DBNull.Value.Equals(dataReader["dFechaAplicacion"])) ? (DateTime?)Convert.ToDateTime(dataReader["dFechaAplicacion"]) : null,
                        iEstadoSustitucion = Convert.ToInt32(dataReader["iEstatusSustitucion"]),
                        bFrutaAsignada = (!DBNull.Value.Equals(dataReader["bFrutaAsignada"])) ? (bool?)Convert.ToBoolean(dataReader["bFrutaAsignada"]) : null,
                        iCveOrdenCompra = (!DBNull.Value.Equals(dataReader["iCveOrdenCompra"])) ? (int?)Convert.ToInt32(dataReader["iCveOrdenCompra"]) : null,
                        iEstatusIntercambio = Convert.ToInt16(dataReader["iEstatusIntercambio"])
                    };
                    dtoMinutasDesarrolladas.Add(dto);
                }
                dataReader.Close();
                return dtoMinutasDesarrolladas;
            }
            catch (SqlException sqlExc)
            {
                // The logged text includes the parameter values built above; the thrown Exception
                // carries only the SQL message.
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - READ_MINUTAS_DESARROLLADAS : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception(sqlExc.Message);
            }
        }
        ///Fecha: 2017-01-31
        ///Descripción: Método para actualizar el registro en la tabla Pca_MinutaDesarrollada
        ///Tablas Relacionadas: Pca_MinutaDesarrollada
        public Boolean UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS(int iCveMinutaDesarrollada)
        {
            // Takes only the key, so the fruit-assignment value written is decided inside the
            // procedure, not passed from here.
            string spEjecutar = "";
            try
            {
                SqlCommand SQLCmd = GetNewCommand(SP_UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS);
                SQLCmd.CommandType = CommandType.StoredProcedure;

                SQLCmd.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, iCveMinutaDesarrollada));

                spEjecutar = "usp_Pca_UpdateMinDesEstatusAsignacionFruta  @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada.ToString();

                // Returns true after any ExecuteNonQuery that completes, including one that
                // changes no rows.
                SQLCmd.ExecuteNonQuery();
                return true;
            }
            catch (SqlException sqlExc)
            {
                // Logs the full call text, then throws a plain Exception with only the SQL
                // message. Callers lose the SqlException type and must catch Exception.
                CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS : " + spEjecutar + " | Error: " + sqlExc.Message);
                throw new Exception(sqlExc.Message);
            }
        }


    }
}
