/*
 * Runs the stored procedures behind the Pca_MinutaDesarrollada records on the connection and
 * transaction that the caller hands to the constructor, so every call here takes part in whatever
 * transaction the caller controls, and none of them commits or rolls back. Read methods execute a
 * procedure, walk the SqlDataReader row by row into Pca_MinutaDesarrolladaDto or
 * Pca_MinutaDesarrolladaExtendedDto objects, and close the reader before returning. Update methods
 * execute a non-query and return true. INSERT_MINUTAS_DESARROLLADAS turns a census into one
 * optional parameter per EPca_HorarioAlimentacion member and returns the procedure's scalar result
 * as text. Each method catches only SqlException, writes a line through CommonLogger with the
 * procedure detail it built, and rethrows; any other exception type reaches the caller without a
 * log line.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Text;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond the procedure-name constants; the connection, the
    /// transaction and command creation come from AbstractDao through GetNewCommand and
    /// NewInputParameter. Readers opened here share that one connection, so a reader left open
    /// would block the next command on the same instance unless multiple active result sets are
    /// enabled on the connection.
    /// </summary>
    public class Pca_MinutaDesarrolladaDao : AbstractDao
    {

        //Stored Procedures
        private const string SP_SEARCH_PCA_MINUTA_DESARROLLADA_SYNC = "usp_ReadSyncPca_MinutaDesarrollada";
        /// <summary>
        /// Each constant is the exact name of a stored procedure passed to GetNewCommand, so
        /// renaming a procedure in the database means changing it here. Several log strings further
        /// down repeat a procedure name as a literal instead of using its constant, and those
        /// literals would need the same change.
        /// </summary>
        private const string SP_UPDATE_PCA_MINUTA_DESARROLLADA_SYNC = "usp_UpdateSyncPca_MinutaDesarrollada";
        private const string SP_READ_NUMERO_Y_FECHA_ULTIMA_MINUTA = "usp_Pca_ReadNumeroFechaUltimaMinuta";
        private const string SP_SET_GENERACION_MINUTAS_RDS = "usp_Pca_GenerarMinutasDesarrolladas";
        private const string SP_READ_MINUTAS_INTERCAMBIO_TA = "usp_Pca_ReadMinutasIntercambioTA";
        private const string SP_UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA = "usp_Pca_UpdateMinDesEstatusIntercambioTA";
        private const string SP_READ_MINUTAS_DESARROLLADAS = "usp_Pca_ReadMinutasRds";
        private const string SP_UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS = "usp_Pca_UpdateMinDesEstatusAsignacionFruta";

        /// <summary>
        /// Passes the caller's connection and transaction straight to AbstractDao. This class never
        /// opens, closes, commits or rolls back either of them, so their lifetime belongs to the
        /// caller.
        /// </summary>
        public Pca_MinutaDesarrolladaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Consulta del o los registros que se encuentran pendientes de sincronizar en Pca_MinutaDesarrollada
        /// </summary>
        /// <returns>Una lista con los resultados omitiendo aquellos que ya se hayan sincronizado</returns>
        public List<Pca_MinutaDesarrolladaDto> SEARCH_PCA_MINUTA_DESARROLLADA_SYNC()
        {
            // Starts empty and is filled only after the command is built, so a SqlException raised
            // before that point is logged with an empty detail.
            String detalleLog = "";

            try
            {
                // No parameters are sent and nothing filters rows on this side: the procedure
                // alone decides which records come back, and every row it returns becomes one DTO.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PCA_MINUTA_DESARROLLADA_SYNC);
                // StoredProcedure makes the command text be treated as a procedure name rather
                // than as SQL text; every method in this class sets it the same way.
                sqlCommand.CommandType = CommandType.StoredProcedure;
                detalleLog = SP_SEARCH_PCA_MINUTA_DESARROLLADA_SYNC;

                int count = 0;

                // ExecuteReader runs the procedure on the shared connection; the loop below
                // consumes the rows forward-only, one at a time.
                SqlDataReader oSqlDataReader = sqlCommand.ExecuteReader();

                // The list is created before the loop, so when the procedure yields no rows the
                // caller receives an empty list, not null.
                List<Pca_MinutaDesarrolladaDto> oPca_MinutaDesarrollada = new List<Pca_MinutaDesarrolladaDto>();

                while (oSqlDataReader.Read())
                {
                    Pca_MinutaDesarrolladaDto item;
                    // Columns are read by position, not by name, so the procedure must return
                    // exactly this order: 0 iCveMinutaDesarrollada, 1 CveNumeroUnidad, 2
                    // CveDelegacion, 3 CveEsquema, 4 CveLocalidad, 5 iNumeroMinuta, 6
                    // iCveConcentradoRaciones, 7 dFechaElaboracion, 8 dFechaAplicacion, 9
                    // bFrutaAsignada, 10 iCveOrdenCompra. The counter restarts at 0 for every row.
                    int counter = 0;

                    // counter++ passes the current value and then increments, so the first getter
                    // reads ordinal 0 and the eleventh reads ordinal 10. Object initializer
                    // assignments run in the order written, which is what keeps each property tied
                    // to its ordinal. Inserting a column into the procedure's select list shifts
                    // every later property by one, and reordering these lines has the same effect.
                    item = new Pca_MinutaDesarrolladaDto
                    {
                        iCveMinutaDesarrollada = DBNullToNotNull.GetInt(oSqlDataReader, counter++),
                        CveNumeroUnidad = DBNullToNotNull.GetString(oSqlDataReader, counter++),
                        CveDelegacion = DBNullToNotNull.GetString(oSqlDataReader, counter++),
                        CveEsquema = DBNullToNotNull.GetString(oSqlDataReader, counter++),
                        CveLocalidad = DBNullToNotNull.GetString(oSqlDataReader, counter++),
                        iNumeroMinuta = DBNullToNotNull.GetInt(oSqlDataReader, counter++),
                        iCveConcentradoRaciones = DBNullToNotNull.GetInt(oSqlDataReader, counter++),
                        dFechaElaboracion = DBNullToNotNull.GetDateTime(oSqlDataReader, counter++),
                        dFechaAplicacion = DBNullToNotNull.GetDateTime(oSqlDataReader, counter++),
                        bFrutaAsignada = DBNullToNotNull.GetBool(oSqlDataReader, counter++),
                        iCveOrdenCompra = DBNullToNotNull.GetInt(oSqlDataReader, counter++),
                    };

                    // Rows are added in the order the reader returns them, so any ordering of the
                    // result comes from the procedure.
                    oPca_MinutaDesarrollada.Add(item);
                    count += 1;
                }

                // Closing here releases the shared connection for the next command; SqlConnection
                // allows only one open reader at a time unless multiple active result sets are
                // enabled.
                oSqlDataReader.Close();

                // The returned list belongs to the caller; nothing in this class keeps a reference
                // to it.
                return oPca_MinutaDesarrollada;

            }
            catch (SqlException ex)
            {
                // The log line names the class, the method and the procedure, then the database
                // message.
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - SEARCH_PCA_MINUTA_DESARROLLADA_SYNC : " + detalleLog + " | Error: " + ex.Message);
                // Rethrows the same SqlException object, so callers of this method can still catch
                // SqlException, while the other methods in this class replace it with a plain
                // Exception.
                throw ex;
            }
        }

        /// <summary>
        /// Actualiza el flag de sincronizado (0 pendiente | 1 sincronizado | 2 con errores)
        /// </summary>
        /// <param name="dto">Dto</param>
        /// <returns>true una vez ejecutada la actualización</returns>
        public Boolean UPDATE_PCA_MINUTA_DESARROLLADA_SYNC(Pca_MinutaDesarrolladaDto dto)
        {
            String detalleLog = "";

            try
            {
                // The row to update is identified by the five values sent below. No sync-state
                // value is passed from here, so any value the update writes comes from the
                // procedure itself.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PCA_MINUTA_DESARROLLADA_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // Unlike most other methods in this class, these parameters pass an explicit
                // SqlDbType: Int for the key and VarChar for the four string codes.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, dto.iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveNumeroUnidad", SqlDbType.VarChar, dto.CveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveDelegacion", SqlDbType.VarChar, dto.CveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveEsquema", SqlDbType.VarChar, dto.CveEsquema));
                sqlCommand.Parameters.Add(NewInputParameter("@p_CveLocalidad", SqlDbType.VarChar, dto.CveLocalidad));
                // Calls ToString on each string property, so a null CveNumeroUnidad,
                // CveDelegacion, CveEsquema or CveLocalidad throws NullReferenceException here,
                // before execution, and the SqlException handler below does not catch it. The
                // procedure name is written as a literal rather than through the constant.
                detalleLog = "usp_UpdateSyncPca_MinutaDesarrollada " + " @p_iCveMinutaDesarrollada = " + dto.iCveMinutaDesarrollada.ToString() + " @p_CveNumeroUnidad = " + dto.CveNumeroUnidad.ToString() + " @p_CveDelegacion = " + dto.CveDelegacion.ToString() + " @p_CveEsquema = " + dto.CveEsquema.ToString() + " @p_CveLocalidad = " + dto.CveLocalidad.ToString();

                Boolean record = false;
                // The count reported by ExecuteNonQuery does not decide the return value: an
                // update that matches no row still yields true, and failure reaches the caller
                // only as an exception.
                int rowAffected = sqlCommand.ExecuteNonQuery();
                record = true;

                return record;
            }
            catch (SqlException ex)
            {
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - UPDATE_PCA_MINUTA_DESARROLLADA_SYNC : " + detalleLog + " | Error: " + ex.Message);
                // The new Exception carries the same text that was logged, parameter values
                // included, but it is a plain Exception, so a caller cannot catch SqlException
                // here and the original SqlException is not attached as its inner exception.
                throw new Exception("Pca_MinutaDesarrolladaDao - UPDATE_PCA_MINUTA_DESARROLLADA_SYNC : " + detalleLog + " | Error: " + ex.Message);
            }
        }

        /// <summary>
        /// Consulta el numero de minuta y la fecha de la ultima minuta según la fecha aplicacion sea la mayor
        /// </summary>
        /// <returns>Número de minuta y fecha de de aplicación</returns>
        public Pca_MinutaDesarrolladaDto READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA()
        {
            String detalleLog = "";

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_NUMERO_Y_FECHA_ULTIMA_MINUTA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The procedure takes no parameters, so which minuta counts as the latest is
                // decided entirely on the database side; the log detail is just the procedure
                // name.
                detalleLog = SP_READ_NUMERO_Y_FECHA_ULTIMA_MINUTA;

                SqlDataReader oSqlDataReader = sqlCommand.ExecuteReader();

                // A fresh DTO is returned even when the procedure yields no rows. In that case
                // iNumeroMinuta and dFechaAplicacion keep whatever defaults
                // Pca_MinutaDesarrolladaDto gives them, and the caller cannot detect the case with
                // a null check, because the returned object is never null.
                var minuta = new Pca_MinutaDesarrolladaDto();
                // If several rows come back, each one overwrites the values from the previous row,
                // so the last row read wins: with rows for numbers 12 and then 15, the result
                // carries 15 and its date.
                while (oSqlDataReader.Read())
                {
                    // Columns are read by name here. A NULL in either column reaches Convert as
                    // DBNull.Value, which throws InvalidCastException; that is not a SqlException,
                    // so it escapes the handler without a log line.
                    minuta.iNumeroMinuta = Convert.ToInt32(oSqlDataReader["NumeroMinutaUltimaMinuta"]);
                    minuta.dFechaAplicacion = Convert.ToDateTime(oSqlDataReader["FechaAplicacionUltimaMinuta"]);
                }

                // The reader is closed before returning, as in the other read methods, so the next
                // command can use the connection.
                oSqlDataReader.Close();

                return minuta;
            }
            catch (SqlException ex)
            {
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - READ_ULTIMA_MINUTA_DESARROLLADA_NUMERO_Y_FECHA  : " + detalleLog + " | Error: " + ex.Message);
                // ex.ToString() puts the exception type, message and stack trace into the new
                // Exception's message. Callers of this method therefore get more text than callers
                // of the other methods, which receive only ex.Message.
                throw new Exception(ex.ToString());
            }
        }

        /// <summary>
        /// Builds one call to the generation procedure from a census. It always sends
        /// censo.iCveConcentradoRaciones and the starting number and application date, and then one
        /// optional parameter carrying iAsistencias for each EPca_HorarioAlimentacion member found
        /// in censo.Lista_Pca_Censo_Detalle. The procedure's first column of the first row is
        /// returned as a string.
        /// </summary>
        public string INSERT_MINUTAS_DESARROLLADAS(int numeroMinutaInicial, DateTime fechaAplicacionMinutaInicial, Pca_CensoDto censo)
        {
            // Stays empty until the parameters are built, so only a failure of the final
            // ExecuteScalar call logs the procedure name; parameter values are never logged for
            // this method.
            string strDetalle = "";

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SET_GENERACION_MINUTAS_RDS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // A null censo throws NullReferenceException on this line, outside the
                // SqlException handler. These first three parameters are always sent.
                // NewInputParameter is called here without a SqlDbType, so the parameter type is
                // left to that AbstractDao overload.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", censo.iCveConcentradoRaciones));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iNumeroMinuta_MinutaInicial", numeroMinutaInicial));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaAplicacion_MinutaInicial", fechaAplicacionMinutaInicial));

                // Every block from here on follows one pattern: Any checks whether a detail with
                // that iCveHorarioAlimentacion exists, and only then Single fetches it and sends
                // its iAsistencias under a fixed parameter name. Convert.ToInt32 on the enum
                // member yields its underlying number, which is what gets compared. A schedule
                // absent from the census sends no parameter at all, so the procedure falls back on
                // its own default for it, or SQL Server rejects the call if that parameter has no
                // default.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Laminados)).iAsistencias));

                // Two details with the same iCveHorarioAlimentacion make Single throw
                // InvalidOperationException, which is not caught here, so the census must hold
                // each schedule at most once. The pairing is set block by block, not by suffix:
                // Desayuno_Hidratado goes to Tom2, while Desayuno_Fresco, next, goes to Hid1.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Hidratado)).iAsistencias));

                // Worked case: details for Desayuno_Laminados with 30 and Desayuno_Fresco with 12
                // send @p_iCanAsistLact1_Tom1 = 30 and @p_iCanAsistLact1_Hid1 = 12. Tom2, Tom3 and
                // the rest of this group are left out of the call entirely rather than sent as 0.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Fresco)).iAsistencias));

                // Each block scans the detail list up to twice, once for Any and once for Single.
                // Across the 72 blocks here, a list of n details costs at most 144 scans of n
                // items.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Suple_Vespertino_1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Suple_Vespertino_1)).iAsistencias));

                // A null Lista_Pca_Censo_Detalle makes the first Any call throw
                // ArgumentNullException, so the census must carry a list, even an empty one; an
                // empty list sends only the first three parameters.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Suple_Vespertino_2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom4",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Suple_Vespertino_2)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Suple_Terapeutico)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom5",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Desayuno_Suple_Terapeutico)).iAsistencias));

                // The Lact2 parameters take the Refrigerio_Refrigerio_* members and use the same
                // six suffixes as Lact1. It is the enum member named in each block, not the
                // position of the block, that ties a count to a parameter.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Desayuno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Desayuno_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Desayuno_Hidratado)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Desayuno_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Desayuno_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Matutino)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Matutino)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Vespertino1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom4",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Vespertino1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Vespertino2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom5",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Refrigerio_Vespertino2)).iAsistencias));

                // The Comp1 group starts here, fed from Comida_* members. It adds Des and Com
                // suffixes beside the Tom and Hid ones that the Lact groups use.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Desayuno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Desayuno_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Desayuno_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Desayuno_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Desayuno_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Hid2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_Hidratado)).iAsistencias));

                // Comida_Cena is sent as @p_iCanAsistComp1_Tom4. The parameter suffix does not
                // echo the member name, so a rename on either side must keep this pair together.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Cena)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom4",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Cena)).iAsistencias));

                // Comp2 starts with Comida_Suple_Vespertino_2 mapped to @p_iCanAsistComp2_Des.
                // This group also adds a Mer suffix, which the Comp1 and Lact groups do not use.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Vespertino_2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Vespertino_2)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Terapeutico)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Terapeutico)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_y_Hortaliza)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_y_Hortaliza)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_y_Compota)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Comida_y_Compota)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Refrigerio_Comida_y_Hortaliza)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Refrigerio_Comida_y_Hortaliza)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Hortaliza)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Hid2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Hortaliza)).iAsistencias));

                // Comida_Suple_Refrigerio_Comida_y_Compota feeds the Mer parameter of Comp2, while
                // its Hortaliza counterpart just above feeds Hid2.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Compota)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Mer",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Compota)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Hortaliza_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Hortaliza_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Hortaliza_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom4",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Suple_Refrigerio_Comida_y_Hortaliza_Hidratado)).iAsistencias));

                // Comida_Complemento3_* members feed the Comp3 parameters, one member per
                // parameter name, with the same suffix set as Comp2.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Desayuno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Desayuno_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Desayuno_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Desayuno_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Desayuno_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Hid2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida_Fresco)).iAsistencias));

                // Comida_Complemento3_Comida_Hidratado goes to the Mer parameter of this group,
                // not to a Hid one.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Mer",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Comida_Hidratado)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Suple_1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Suple_1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Suple_2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom4",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Complemento3_Suple_2)).iAsistencias));

                // The Tran1 group is fed from Comida_Terapeutico_* members and adds ColRef1 and
                // ColRef2 parameters that the groups above do not have.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Desayuno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Desayuno_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Desayuno_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Desayuno_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Desayuno_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Hid2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_ColRef1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_ColRef1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_ColRef1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Mer",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Comida_Hidratado)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Suple_1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Suple_1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Suple_1_ColRef2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_ColRef2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Comida_Terapeutico_Suple_1_ColRef2)).iAsistencias));

                // Tran2 draws on Refrigerio_Terapeutico_Refrigerio_* members and uses the same ten
                // suffixes as Tran1, ColRef1 and ColRef2 included.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Desayuno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Desayuno_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Desayuno_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Desayuno_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Hid1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Desayuno_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Laminados)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Laminados)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Fresco)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Hid2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Fresco)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_ColRef1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_ColRef1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_ColRef1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Mer",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Hidratado)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Suple_1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom3",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Suple_1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Suple_1_ColRef2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_ColRef2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Refrigerio_Terapeutico_Refrigerio_Matutino_y_Comida_Suple_1_ColRef2)).iAsistencias));

                // The Norm1 group adds ColMat and ColVes suffixes. Normal_Ves_Supl_1_* members are
                // mixed into Norm1, while Normal_Ves_Supl_2_* members feed Norm2 further down.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno)).iAsistencias));

                // Normal_Desayuno_Materno is sent as ColMat and Normal_Colacion as Com. A member's
                // name alone does not give its suffix, so check the pair in each block before
                // changing it.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno_Materno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColMat",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno_Materno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Colacion)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Colacion)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_1_Colacion)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColVes",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_1_Colacion)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno_ColRef1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColRef1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno_ColRef1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Mer",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Desayuno_Hidratado)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_1_Colacion_ColRef2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColRef2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_1_Colacion_ColRef2)).iAsistencias));

                // Norm2 mirrors Norm1 suffix for suffix, and every block in it is fed from a
                // Normal_Ves_Supl_2_* member.
                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_Des",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno_Materno)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColMat",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno_Materno)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Colacion)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_Com",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Colacion)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Colacion_Vespertino)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColVes",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Colacion_Vespertino)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno_ColRef1)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColRef1",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno_ColRef1)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno_Hidratado)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_Mer",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Desayuno_Hidratado)).iAsistencias));

                if (censo.Lista_Pca_Censo_Detalle.Any(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Colacion_ColRef2)))
                    sqlCommand.Parameters.Add(NewInputParameter("@p_iCanAsistNorm2_ColRef2",
                        censo.Lista_Pca_Censo_Detalle.Single(c => c.iCveHorarioAlimentacion == Convert.ToInt32(Framework.Util.Constants.EPca_HorarioAlimentacion.Normal_Ves_Supl_2_Colacion_ColRef2)).iAsistencias));

                // Only the procedure name is recorded for the log; the parameter values, including
                // the attendance counts, never appear in it.
                strDetalle = SP_SET_GENERACION_MINUTAS_RDS;
                // ExecuteScalar returns the first column of the first row, or null when no row
                // comes back. Convert.ToString turns both null and DBNull.Value into an empty
                // string, so the caller gets an empty string, not null, in those cases; a numeric
                // result such as 245 comes back as the text 245.
                var numeroMinuta = Convert.ToString(sqlCommand.ExecuteScalar());
                return numeroMinuta;
            }
            catch (SqlException ex)
            {
                // The log prefix says MinutaRdsDao rather than this class's name, so log searches
                // for this method must use that label.
                Framework.Logger.CommonLogger.EscribeLog("MinutaRdsDao - INSERT_MINUTAS_DESARROLLADAS : " + strDetalle + " | Error: " + ex.Message);
                // Only the message survives: the SqlException type and its stack trace are dropped
                // from what the caller sees.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Loads the rows returned by the intercambio procedure with only five properties filled:
        /// iCveMinutaDesarrollada, iNumeroMinuta, dFechaAplicacion, bFrutaAsignada and
        /// iEstatusIntercambio. Every other DTO property keeps its default value.
        /// </summary>
        public List<Pca_MinutaDesarrolladaDto> READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA()
        {
            String detalleLog = "";

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_MINUTAS_INTERCAMBIO_TA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // No parameters are sent, so the procedure alone selects which rows come back; the
                // log detail is just its name.
                detalleLog = SP_READ_MINUTAS_INTERCAMBIO_TA;

                SqlDataReader oSqlDataReader = sqlCommand.ExecuteReader();

                // The list is created before the loop, so no rows yields an empty list, not null.
                var minutaRegister = new List<Pca_MinutaDesarrolladaDto>();
                while (oSqlDataReader.Read())
                {
                    // Reads by column name through the DBNullToNotNull overloads that take a name,
                    // so the procedure's column order does not matter here, unlike in
                    // SEARCH_PCA_MINUTA_DESARROLLADA_SYNC. iEstatusIntercambio bypasses those
                    // helpers: a NULL there throws InvalidCastException, and a value outside the
                    // Int16 range throws OverflowException, and the SqlException handler catches
                    // neither.
                    var minutaItem = new Pca_MinutaDesarrolladaDto
                    {
                        iCveMinutaDesarrollada = DBNullToNotNull.GetInt(oSqlDataReader, "iCveMinutaDesarrollada"),
                        iNumeroMinuta = DBNullToNotNull.GetInt(oSqlDataReader, "iNumeroMinuta"),
                        dFechaAplicacion = DBNullToNotNull.GetDateTime(oSqlDataReader, "dFechaAplicacion"),
                        bFrutaAsignada = DBNullToNotNull.GetBool(oSqlDataReader, "bFrutaAsignada"),
                        iEstatusIntercambio = Convert.ToInt16(oSqlDataReader["iEstatusIntercambio"])
                    };
                    minutaRegister.Add(minutaItem);
                }
                // Closed before returning, so the shared connection can run the next command.
                oSqlDataReader.Close();

                return minutaRegister;
            }
            catch (SqlException ex)
            {
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - READ_MINUTAS_DESARROLLADAS_INTERCAMBIO_TA : " + detalleLog + " | Error: " + ex.Message);
                // As in the other wrappers, the caller gets a plain Exception carrying only the
                // database message.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Actualiza el estatus de intercambio de la minuta desarrollada
        /// </summary>
        /// <param name="iCveMinutaDesarrollada">Clave de la minuta desarrollada</param>
        /// <param name="iEstatusIntercambio">Nuevo estatus de intercambio</param>
        /// <returns>true una vez ejecutada la actualización</returns>
        public Boolean UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA(Int32 iCveMinutaDesarrollada, Int32 iEstatusIntercambio)
        {
            String detalleLog = "";

            try
            {
                // The procedure receives the minuta key and the new status exactly as given.
                // Nothing on this side checks the range of iEstatusIntercambio, even though the
                // read methods narrow that column to Int16.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, iCveMinutaDesarrollada));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iEstatusIntercambio", SqlDbType.Int, iEstatusIntercambio));
                // The detail is built before execution, so a failing call logs both values that
                // were sent.
                detalleLog = "usp_Pca_UpdateMinDesEstatusIntercambioTA " + " @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada + " @p_CveNumeroUnidad = " + iEstatusIntercambio;

                // Returns true as soon as the statement completes; whether any row matched is not
                // examined.
                sqlCommand.ExecuteNonQuery();
                return true;
            }
            catch (SqlException ex)
            {
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - UPDATE_MIN_DES_ESTATUS_INTERCAMBIO_TA : " + detalleLog + " | Error: " + ex.Message);
                throw new Exception(ex.Message);
            }
        }


        /// <summary>
        /// Consulta de las minutas desarrolladas
        /// </summary>
        public List<Pca_MinutaDesarrolladaExtendedDto> READ_MINUTAS_DESARROLLADAS(int tipoConsulta, int iCveConcentradoRaciones, DateTime fechaAplicacionInicial, DateTime fechaAplicacionFinal)
        {
            String detalleLog = "";

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_READ_MINUTAS_DESARROLLADAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // tipoConsulta is passed through unchanged. How it selects rows, and whether the
                // key or the date range apply for a given value, is decided inside the procedure.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iTipoConsulta", tipoConsulta));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", iCveConcentradoRaciones));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaAplicacionInicio", fechaAplicacionInicial));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaAplicacionFinal", fechaAplicacionFinal));
                // The DateTime values are concatenated with the thread's current culture, so the
                // dates in the log follow that culture's format.
                detalleLog = "usp_Pca_ReadMinutasRds" + "@p_iTipoConsulta = " + tipoConsulta + "@p_iCveConcentradoRaciones = " + iCveConcentradoRaciones + " @p_dFechaAplicacionInicio = " + fechaAplicacionInicial + " @p_dFechaAplicacionFinal = " + fechaAplicacionFinal;

                // The reader is consumed by the loop below and closed before returning.
                SqlDataReader oSqlDataReader = sqlCommand.ExecuteReader();

                // The list is created before the loop, so no rows yields an empty list, not null.
                List<Pca_MinutaDesarrolladaExtendedDto> oMinutaRds = new List<Pca_MinutaDesarrolladaExtendedDto>();

                while (oSqlDataReader.Read())
                {
                    // Columns are read by name. Nullable properties check DBNull.Value first, so a
                    // NULL iNumeroMinuta becomes null and a stored 17 becomes 17.
                    // iCveMinutaDesarrollada, bPlaneado, iEstatusSustitucion and
                    // iEstatusIntercambio are converted without that check, so a NULL in any of
                    // them throws InvalidCastException outside the SqlException handler.
                    // iEstadoSustitucion is filled from the column iEstatusSustitucion, and the
                    // nested Pca_ConcentradoRacionesDto gets only bPlaneado.
                    var oMinutaRdsDto = new Pca_MinutaDesarrolladaExtendedDto
                    {
                        iCveMinutaDesarrollada = Convert.ToInt64(oSqlDataReader["iCveMinutaDesarrollada"]),
                        iNumeroMinuta = !DBNull.Value.Equals(oSqlDataReader["iNumeroMinuta"]) ? Convert.ToInt32(oSqlDataReader["iNumeroMinuta"]) : (int?)null,
                        iCveConcentradoRaciones = !DBNull.Value.Equals(oSqlDataReader["iCveConcentradoRaciones"]) ? Convert.ToInt32(oSqlDataReader["iCveConcentradoRaciones"]) : (int?)null,
                        Pca_ConcentradoRacionesDto = new Pca_ConcentradoRacionesDto
                        {
                            bPlaneado = Convert.ToBoolean(oSqlDataReader["bPlaneado"])
                        },
                        dFechaElaboracion = !DBNull.Value.Equals(oSqlDataReader["dFechaElaboracion"]) ? Convert.ToDateTime(oSqlDataReader["dFechaElaboracion"]) : (DateTime?)null,
                        dFechaAplicacion = !DBNull.Value.Equals(oSqlDataReader["dFechaAplicacion"]) ? Convert.ToDateTime(oSqlDataReader["dFechaAplicacion"]) : (DateTime?)null,
                        iEstadoSustitucion = Convert.ToInt32(oSqlDataReader["iEstatusSustitucion"]),
                        bFrutaAsignada = !DBNull.Value.Equals(oSqlDataReader["bFrutaAsignada"]) ? Convert.ToBoolean(oSqlDataReader["bFrutaAsignada"]) : (bool?)null,
                        iCveOrdenCompra = !DBNull.Value.Equals(oSqlDataReader["iCveOrdenCompra"]) ? Convert.ToInt32(oSqlDataReader["iCveOrdenCompra"]) : (Int32?)null,
                        iEstatusIntercambio = Convert.ToInt16(oSqlDataReader["iEstatusIntercambio"])
                    };
                    // Rows are kept in the order the procedure returns them.
                    oMinutaRds.Add(oMinutaRdsDto);
                }

                // Closing here frees the shared connection before the list is handed back.
                oSqlDataReader.Close();

                return oMinutaRds;
            }
            catch (SqlException ex)
            {
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - READ_MINUTAS_DESARROLLADAS : " + detalleLog + " | Error: " + ex.Message);
                // Logged with tipoConsulta, the key and both dates, then rethrown as a plain
                // Exception with only the message.
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Actualiza el estatus de asignación de frutas de la minuta desarrollada
        /// </summary>
        /// <param name="iCveMinutaDesarrollada">Clave de la minuta desarrollada</param>
        /// <returns>true una vez ejecutada la actualización</returns>
        public Boolean UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS(Int32 iCveMinutaDesarrollada)
        {
            String detalleLog = "";

            try
            {
                // The update is keyed only by iCveMinutaDesarrollada. No flag value is sent, so
                // whatever the procedure writes is decided on the database side.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // Sent as Int, so the key must fit in Int32, even though
                // READ_MINUTAS_DESARROLLADAS reads the same column as Int64.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", SqlDbType.Int, iCveMinutaDesarrollada));
                detalleLog = "usp_Pca_UpdateMinDesEstatusAsignacionFruta " + " @p_iCveMinutaDesarrollada = " + iCveMinutaDesarrollada;

                // Returns true whenever the call completes, whether or not a row matched the key.
                sqlCommand.ExecuteNonQuery();
                return true;
            }
            catch (SqlException ex)
            {
                Framework.Logger.CommonLogger.EscribeLog("Pca_MinutaDesarrolladaDao - UPDATE_MIN_DES_ESTATUS_ASIGNACION_FRUTAS : " + detalleLog + " | Error: " + ex.Message);
                // Handled the same way as the other updates: logged with the key, then rethrown as
                // a plain Exception carrying only the message.
                throw new Exception(ex.Message);
            }
        }
    }
}
