/*
 * Wraps six SQL Server stored procedures for developed minutas and their detail, all run through
 * the connection and transaction handed to the AbstractDao base by the constructor. Four read
 * methods add input parameters, execute a reader and turn each row into a new DTO, returning an
 * empty list, not null, when no rows arrive; one write uses ExecuteNonQuery and the generation
 * call uses ExecuteScalar. Each method stores a readable copy of the call in spMethod so a
 * SqlException can be logged with it before being rethrown as a plain Exception. No state is kept
 * between calls, and each reader is closed before returning so the next command can use the
 * connection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto.Placa;
using BELDETOR.Dao.Placa;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.Placa
{
    /// <summary>
    /// Actividades sobre el catálogo para Minutas Rds
    /// (se realizan las llamadas a los sp dependiendo
    /// de la acción correspondiente a realizar): para el caso
    /// en particular Minutas Rds para RDSs
    /// </summary>
    public class MinutaRdsDao : AbstractDao
    {

        // Nombre del sp para la lectura de las minutas Rds
        private const string SP_SEARCH_MINUTAS_RDS = "usp_Pca_ReadMinutasRds";
        // Nombre del sp para la lectura de las minutas Rds con el detalle
        private const string SP_SEARCH_MINUTAS_RDS_DETALLE = "usp_Pca_ReadMinutasRdsDetalle";
        // Nombre del sp para la inserción de las asignaciones de frutas agua platillo
        private const string SP_SET_FRUTAS_AGUA_PLATILLO_MINUTA_RDS = "usp_Pca_GeneraAsignacionFrutasAguaPlatillo";
        // Nombre del sp para la generación de las minutas rdss
        private const string SP_SET_GENERACION_MINUTAS_RDS = "usp_Pca_GenerarMinutasDesarrolladas";
        // Nombre del sp para la lectura de frutats, agua y platillos asignados para una minuta
        private const string SP_SEARCH_MINUTAS_RDS_CON_FRUTAS = "usp_Pca_ReadFrutasAguaPlatilloByMinutaRds";
        // Nombre del sp para la lectura de disponibilidad de frutas. agua o platillos para una minuta
        private const string SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO = "usp_Pca_ReadDisponibilidadAguaPlatilloByMinutaRds";
        
        /// <summary>
        /// Constructor de MinutaRdsDao para
        /// reutilizar la clase del DAO y poder realizar
        /// acciones con la misma conexión.
        /// </summary>
        /// <param name="sqlConnection">Conexión a la base de datos</param>
        /// <param name="sqlTransaction">Objeto de transacciones con la base de datos</param>
        public MinutaRdsDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Método para obtener el detalle de la disponibilidad de agua, frutas y platillos de la minuta
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> READ_DISPONIBILIDAD_AGUA_PLATILLO_BY_CLAVE_MINUTA(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // spMethod starts empty and is filled only once the parameters are in place, so
            // anything caught before that assignment is logged with an empty call text.
            string spMethod = "";

            // Only SqlException is handled below; any other exception from this block, such as a
            // failed conversion while mapping a row, propagates unchanged and without a log entry.
            try
            {
                // GetNewCommand is inherited from AbstractDao, and this class sets neither a
                // connection nor a transaction on the command itself.
                SqlCommand command = GetNewCommand(SP_SEARCH_DISPONIBILIDAD_AGUA_PLATILLO);
                // With CommandType.StoredProcedure, SqlClient treats the command text as a
                // procedure name and binds parameters by name, so the names added below must match
                // the procedure's parameters exactly, while the order of the Add calls does not
                // matter.
                command.CommandType = CommandType.StoredProcedure;
                // Only the minuta key is read from dto, so its other members are ignored here; a
                // null dto throws NullReferenceException at this point, before any SQL runs.
                command.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", dto.iCveMinutaDesarrollada));

                // Built before ExecuteReader so that, if execution fails, the log shows the key
                // that was queried; a key of 15 appends "@p_iCveMinutaDesarrollada = 15" to the
                // procedure name.
                spMethod = "usp_Pca_ReadDisponibilidadAguaPlatilloByMinutaRds" +
                        "@p_iCveMinutaDesarrollada = "+ dto.iCveMinutaDesarrollada;

                // Opens a forward-only reader on the shared connection; unless the connection
                // allows multiple active result sets, no other command can run on it until this
                // reader is closed.
                SqlDataReader dataReader = command.ExecuteReader();
                // The list is created only after execution succeeds, so a query that returns no
                // rows yields this empty list rather than null.
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDetalleExtended = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();

                while (dataReader.Read())
                {
                    // Only iCveCatPlatillo and iCveHorarioAlimentacion are filled; every other
                    // member of the DTO keeps its default. Both columns may be NULL and then
                    // become a null int?, because Convert.ToInt32 cannot convert DBNull and would
                    // throw InvalidCastException. The column names must match what this procedure
                    // returns, or the reader indexer throws IndexOutOfRangeException.
                    tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoDetalleExtended = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto
                    {
                        iCveCatPlatillo = (!DBNull.Value.Equals(dataReader["CveCatPlatillo"])) ? Convert.ToInt32(dataReader["CveCatPlatillo"]) : default(int?),
                        iCveHorarioAlimentacion = (!DBNull.Value.Equals(dataReader["CveHorarioAlimentacion"])) ? Convert.ToInt32(dataReader["CveHorarioAlimentacion"]) : default(int?)
                    };
                    // Rows are appended in the order the procedure returns them; nothing is sorted
                    // or de-duplicated here, so duplicate rows produce duplicate DTOs.
                    listDetalleExtended.Add(dtoDetalleExtended);
                }
                // Closing here releases the connection for whatever command the caller runs next;
                // the list is already complete at this point.
                dataReader.Close();
                return listDetalleExtended;
            }
            catch (SqlException sqlEx)
            {
                // The log line joins the method name, the call text from spMethod and the server
                // message, separated by " : " and " | Error: ".
                CommonLogger.EscribeLog("MinutaRdsDao - READ_DISPONIBILIDAD_AGUA_PLATILLO_BY_CLAVE_MINUTA : " + spMethod + " | Error: " + sqlEx.Message);
                // Callers receive a plain Exception with the same message text; the SqlException
                // itself and its error number are not attached, so catch blocks higher up cannot
                // filter on SqlException.
                throw new Exception(sqlEx.Message);
            }

        }

        /// <summary>
        /// Método para obtener las frutas, agua y platillos asignados a la minuta
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> READ_MINUTAS_RDS_CON_FRUTAS_BY_CLAVE_MINUTA(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            string spMethod = "";

            try
            {
                // Uses the same single key parameter as the availability read but a different
                // procedure, and maps a wider row that also carries the fruit columns.
                SqlCommand command = GetNewCommand(SP_SEARCH_MINUTAS_RDS_CON_FRUTAS);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", dto.iCveMinutaDesarrollada));

                // The call text is built before execution so a failure can be traced to the minuta
                // key that was sent.
                spMethod = "usp_Pca_ReadFrutasAguaPlatilloByMinutaRds" +
                        "@p_iCveMinutaDesarrollada = " + dto.iCveMinutaDesarrollada;

                // As in the availability read, this reader holds the connection until it is closed
                // after the loop.
                SqlDataReader dataReader = command.ExecuteReader();
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDetalleExtended = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();

                while (dataReader.Read())
                {
                    // CveCatFruta is converted without a NULL check, so a NULL there makes
                    // Convert.ToInt32 throw InvalidCastException, which escapes the SqlException
                    // handler unlogged. NombreFruta is also unchecked, but a NULL becomes an empty
                    // string because Convert.ToString returns String.Empty for DBNull.
                    // CveCatPlatillo and CveHorarioAlimentacion are guarded and become null.
                    tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoDetalleExtended = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto
                    {
                        iCveCatPlatillo = (!DBNull.Value.Equals(dataReader["CveCatPlatillo"])) ? Convert.ToInt32(dataReader["CveCatPlatillo"]) : default(int?),
                        iCveCatFruta = Convert.ToInt32(dataReader["CveCatFruta"]),
                        cFrutaAsignada = Convert.ToString(dataReader["NombreFruta"]),
                        iCveHorarioAlimentacion = (!DBNull.Value.Equals(dataReader["CveHorarioAlimentacion"])) ? Convert.ToInt32(dataReader["CveHorarioAlimentacion"]) : default(int?),
                    };
                    // Each row yields its own DTO instance, so the caller can modify entries
                    // without affecting one another.
                    listDetalleExtended.Add(dtoDetalleExtended);
                }
                // The reader is closed only on the success path, after every row has been copied.
                dataReader.Close();
                return listDetalleExtended;
            }
            catch (SqlException sqlEx)
            {
                // Failures are logged under this method's name together with the key that was
                // sent, then rethrown.
                CommonLogger.EscribeLog("MinutaRdsDao - READ_MINUTAS_RDS_CON_FRUTAS_BY_CLAVE_MINUTA : " + spMethod + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }

        }

        /// <summary>
        /// Método para obtener el detalle de la minuta en base a la fecha de aplicación
        /// </summary>
        /// <param name="dto">Elemento de tipo: tbl_Pca_MinutaDesarrollada_DetalleExtendedDto</param>
        /// <returns>Retorna la lista de las minutas rds con su detalle</returns>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> SEARCH_MINUTA_RDS_DETALLE_BY_FECHA_APLICACION(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // Reads minuta detail through usp_Pca_ReadMinutasRdsDetalle using the caller's query
            // type, application date and concentrado key; each row becomes one DTO that carries
            // minuta fields (key, number, dates) alongside detail fields such as régimen,
            // platillo, ingredient, totals and schedule.
            string spMethod = "";

            // In the row mapping, nullable numeric, date and flag columns are guarded with DBNull
            // checks and become null, but CveMinutaDesarrollada and TotalIngrediente are not: a
            // NULL in either throws InvalidCastException outside the handler, while NULL text
            // columns become empty strings. CveRegimenAlimenticio and CveCatTiempoAlimentacion go
            // through Convert.ToInt16, so a value above 32767 throws OverflowException.
            // CvePlatillo and HorarioAlimentacion fill the same DTO members that the first two
            // read methods take from CveCatPlatillo and CveHorarioAlimentacion.
            try
            {
                //Manda llamar al sp
                SqlCommand command = GetNewCommand(SP_SEARCH_MINUTAS_RDS_DETALLE);

                //Define el tipo de comando como un SP
                command.CommandType = CommandType.StoredProcedure;

                // The query type comes from the caller here, whereas
                // SEARCH_MINUTAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES calls the same
                // procedure with the type fixed at 2.
                command.Parameters.Add(NewInputParameter("@p_iTipoConsulta", dto.iTipoConsulta));
                // The date is sent as text rather than as a DateTime: .Date drops the time, and
                // ToString then formats it with the current thread culture, so the text includes a
                // midnight time and its layout changes with culture settings. dFechaAplicacion
                // must have a value, because .Value on a null DateTime? throws
                // InvalidOperationException before the command runs, outside the SqlException
                // handler.
                command.Parameters.Add(NewInputParameter("@p_cFechaAplicacion", dto.dFechaAplicacion.Value.Date.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", dto.iCveConcentradoRaciones));
                // The log copy prints dFechaAplicacion with its original time part and default
                // formatting, not the date-only text actually sent, so the logged call can differ
                // from the parameter value.
                spMethod = "usp_Pca_ReadMinutasRdsDetalle " +
                        "@p_iTipoConsulta = " + dto.iTipoConsulta +
                        ", @p_cFechaAplicacion = " + dto.dFechaAplicacion +
                        ", @p_iCveConcentradoRaciones = " + dto.iCveConcentradoRaciones;

                //Ejecuta el comando
                SqlDataReader dataReader = command.ExecuteReader();

                //Crea un objeto tipo lista
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDetalleExtended = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();

                //Recorre cada resultado obtenido en la consulta
                while (dataReader.Read())
                {
                    //Crea un element temporal para guardarlo en la lista y devolverla al frm
                    tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoDetalleExtended = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto
                    {
                        // datos de la minuta
                        iCveMinutaDesarrollada = Convert.ToInt64(dataReader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = (!DBNull.Value.Equals(dataReader["NumeroMinuta"])) ? Convert.ToInt32(dataReader["NumeroMinuta"]) : default(int?),
                        dFechaElaboracion = (!DBNull.Value.Equals(dataReader["FechaElaboracion"])) ? Convert.ToDateTime(dataReader["FechaElaboracion"]) : default(DateTime?),
                        dFechaAplicacion = (!DBNull.Value.Equals(dataReader["FechaAplicacion"])) ? Convert.ToDateTime(dataReader["FechaAplicacion"]) : default(DateTime?),
                        // Datos del Detalle
                        iCveCatRegimenAlimenticio= (!DBNull.Value.Equals(dataReader["CveRegimenAlimenticio"])) ? Convert.ToInt16(dataReader["CveRegimenAlimenticio"]) : default(short?),
                        cNombreRegimemAlimenticio = Convert.ToString(dataReader["NombreRegimenAlimenticio"]),
                        iCveCatPlatillo = (!DBNull.Value.Equals(dataReader["CvePlatillo"])) ? Convert.ToInt32(dataReader["CvePlatillo"]) : default(int?),
                        cNombrePlatillo = Convert.ToString(dataReader["NombrePlatillo"]),
                        iCveIngrediente = (!DBNull.Value.Equals(dataReader["CveIngrediente"])) ? Convert.ToInt32(dataReader["CveIngrediente"]) : default(int?),
                        iCveCatIngredienteSustitucion = (!DBNull.Value.Equals(dataReader["CveCatIngredienteSustitucion"])) ? Convert.ToInt32(dataReader["CveCatIngredienteSustitucion"]) : default(int?),
                        cNombreIngrediente = Convert.ToString(dataReader["NombreIngrediente"]),
                        cNombreIngredienteSustituido =  Convert.ToString(dataReader["NombreIngredienteSustituido"]),
                        iCveCatTiempoAlimentacion = (!DBNull.Value.Equals(dataReader["CveCatTiempoAlimentacion"])) ? Convert.ToInt16(dataReader["CveCatTiempoAlimentacion"]) : default(short?),
                        cNombreTiempoAlimentacion = Convert.ToString(dataReader["NombreTiempoAlimentacion"]),
                        iAsistentes = (!DBNull.Value.Equals(dataReader["Asistentes"])) ? Convert.ToInt32(dataReader["Asistentes"]) : default(int?),
                        dTotalIngrediente = Convert.ToDecimal(dataReader["TotalIngrediente"]),
                        cUnidadMedida = Convert.ToString(dataReader["UnidadMedida"]),
                        cClasificacionReporteMinuta = Convert.ToString(dataReader["ClasificacionReporte"]),
                        cClaveCBA = Convert.ToString(dataReader["ClaveCBA"]),
                        bFrutaAsignada = (!DBNull.Value.Equals(dataReader["EstadoFrutaAsignada"])) ? Convert.ToBoolean(dataReader["EstadoFrutaAsignada"]) : default(bool?),
                        iCveHorarioAlimentacion = (!DBNull.Value.Equals(dataReader["HorarioAlimentacion"])) ? Convert.ToInt32(dataReader["HorarioAlimentacion"]) : default(int?),
                        cHoraProgramada =  Convert.ToString(dataReader["HoraProgramada"]),
                    };
                    //Agrega el elemento a la lista
                    listDetalleExtended.Add(dtoDetalleExtended);
                }
                //Cierra el lector
                dataReader.Close();
                //Regresa la lista
                return listDetalleExtended;
            }
            catch (SqlException sqlEx)
            {
                // Failures are logged with the query type, date and concentrado key that were
                // requested.
                CommonLogger.EscribeLog("MinutaRdsDao - SEARCH_MINUTA_RDS_DETALLE_BY_FECHA_APLICACION : " + spMethod + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }

        }

        /// <summary>
        /// Método para obtener el detalle de las minutas en base a la clave del concentrado de raciones
        /// </summary>
        /// <param name="dto">Elemento de tipo: tbl_Pca_MinutaDesarrollada_DetalleExtendedDto</param>
        /// <returns>Retorna la lista de las minutas rds con su detalle</returns>
        public List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> SEARCH_MINUTAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // The procedure and the row mapping below are the same as in
            // SEARCH_MINUTA_RDS_DETALLE_BY_FECHA_APLICACION, so a change to the procedure's
            // columns affects both methods in the same way.
            string spMethod = "";

            try
            {
                //Manda llamar al sp
                SqlCommand command = GetNewCommand(SP_SEARCH_MINUTAS_RDS_DETALLE);

                //Define el tipo de comando como un SP
                command.CommandType = CommandType.StoredProcedure;

                // The query type is fixed at 2 whatever dto.iTipoConsulta holds, so
                // dto.iCveConcentradoRaciones is the only caller value that reaches the procedure.
                command.Parameters.Add(NewInputParameter("@p_iTipoConsulta", 2));
                // The date parameter receives an empty string instead of anything read from dto,
                // so dto.dFechaAplicacion may be null for this call, unlike the date search, where
                // .Value would throw.
                command.Parameters.Add(NewInputParameter("@p_cFechaAplicacion", ""));
                command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", dto.iCveConcentradoRaciones));
                // The log text repeats the fixed values, so only the concentrado key differs
                // between log entries from this method.
                spMethod = "usp_Pca_ReadMinutasRdsDetalle @p_iTipoConsulta = 2" +
                        ", @p_cFechaAplicacion = ''" +
                        ", @p_iCveConcentradoRaciones = " + dto.iCveConcentradoRaciones;

                //Ejecuta el comando
                SqlDataReader dataReader = command.ExecuteReader();

                //Crea un objeto tipo lista
                List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto> listDetalleExtended = new List<tbl_Pca_MinutaDesarrollada_DetalleExtendedDto>();

                //Recorre cada resultado obtenido en la consulta
                while (dataReader.Read())
                {
                    //Crea un element temporal para guardarlo en la lista y devolverla al frm
                    tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dtoDetalleExtended = new tbl_Pca_MinutaDesarrollada_DetalleExtendedDto
                    {
                        // datos de la minuta
                        iCveMinutaDesarrollada = Convert.ToInt64(dataReader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = (!DBNull.Value.Equals(dataReader["NumeroMinuta"])) ? Convert.ToInt32(dataReader["NumeroMinuta"]) : default(int?),
                        dFechaElaboracion = (!DBNull.Value.Equals(dataReader["FechaElaboracion"])) ? Convert.ToDateTime(dataReader["FechaElaboracion"]) : default(DateTime?),
                        dFechaAplicacion = (!DBNull.Value.Equals(dataReader["FechaAplicacion"])) ? Convert.ToDateTime(dataReader["FechaAplicacion"]) : default(DateTime?),
                        // Datos del Detalle
                        iCveCatRegimenAlimenticio= (!DBNull.Value.Equals(dataReader["CveRegimenAlimenticio"])) ? Convert.ToInt16(dataReader["CveRegimenAlimenticio"]) : default(short?),
                        cNombreRegimemAlimenticio = Convert.ToString(dataReader["NombreRegimenAlimenticio"]),
                        iCveCatPlatillo = (!DBNull.Value.Equals(dataReader["CvePlatillo"])) ? Convert.ToInt32(dataReader["CvePlatillo"]) : default(int?),
                        cNombrePlatillo = Convert.ToString(dataReader["NombrePlatillo"]),
                        iCveIngrediente = (!DBNull.Value.Equals(dataReader["CveIngrediente"])) ? Convert.ToInt32(dataReader["CveIngrediente"]) : default(int?),
                        iCveCatIngredienteSustitucion = (!DBNull.Value.Equals(dataReader["CveCatIngredienteSustitucion"])) ? Convert.ToInt32(dataReader["CveCatIngredienteSustitucion"]) : default(int?),
                        cNombreIngrediente = Convert.ToString(dataReader["NombreIngrediente"]),
                        cNombreIngredienteSustituido =  Convert.ToString(dataReader["NombreIngredienteSustituido"]),
                        iCveCatTiempoAlimentacion = (!DBNull.Value.Equals(dataReader["CveCatTiempoAlimentacion"])) ? Convert.ToInt16(dataReader["CveCatTiempoAlimentacion"]) : default(short?),
                        cNombreTiempoAlimentacion = Convert.ToString(dataReader["NombreTiempoAlimentacion"]),
                        iAsistentes = (!DBNull.Value.Equals(dataReader["Asistentes"])) ? Convert.ToInt32(dataReader["Asistentes"]) : default(int?),
                        dTotalIngrediente = Convert.ToDecimal(dataReader["TotalIngrediente"]),
                        cUnidadMedida = Convert.ToString(dataReader["UnidadMedida"]),
                        cClasificacionReporteMinuta = Convert.ToString(dataReader["ClasificacionReporte"]),
                        cClaveCBA = Convert.ToString(dataReader["ClaveCBA"]),
                        bFrutaAsignada = (!DBNull.Value.Equals(dataReader["EstadoFrutaAsignada"])) ? Convert.ToBoolean(dataReader["EstadoFrutaAsignada"]) : default(bool?),
                        iCveHorarioAlimentacion = (!DBNull.Value.Equals(dataReader["HorarioAlimentacion"])) ? Convert.ToInt32(dataReader["HorarioAlimentacion"]) : default(int?),
                        cHoraProgramada =  Convert.ToString(dataReader["HoraProgramada"]),
                    };
                    //Agrega el elemento a la lista
                    listDetalleExtended.Add(dtoDetalleExtended);
                }
                //Cierra el lector
                dataReader.Close();
                //Regresa la lista
                return listDetalleExtended;
            }
            catch (SqlException sqlEx)
            {
                // Same handling as the other reads: log with the call text, then rethrow as a
                // plain Exception.
                CommonLogger.EscribeLog("MinutaRdsDao - SEARCH_MINUTAS_RDS_DETALLE_BY_CLAVE_CONCENTRADO_RACIONES : " + spMethod + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }

        }

        /// <summary>
        /// Método para obtener la lista de las Minutas Rds desarrolladas
        /// </summary>
        /// <param name="dto">Elemento de tipo: tbl_Pca_MinutaDesarrollada_DetalleExtendedDto</param>
        /// <returns>Minutas Rds desarrolladas</returns>
        public List<Pca_MinutaDesarrolladaExtendedDto> READ_MINUTAS_DESARROLLADAS(tbl_Pca_MinutaDesarrollada_DetalleExtendedDto dto)
        {
            // Reads minuta header rows, not detail, from usp_Pca_ReadMinutasRds into
            // Pca_MinutaDesarrolladaExtendedDto, although the filter values arrive in a
            // tbl_Pca_MinutaDesarrollada_DetalleExtendedDto.
            string spMethod = "";

            // In the row mapping, CveMinutaDesarrollada, Planeado and EstadoSustitucion are
            // converted without NULL checks, so a NULL in any of them throws InvalidCastException
            // outside the handler; NumeroMinuta, CveConcentradoRaciones, the two dates,
            // FrutaAsignada and CveOrdenCompra may be NULL and become null members.
            try
            {
                //Manda llamar al sp
                SqlCommand command = GetNewCommand(SP_SEARCH_MINUTAS_RDS);

                //Define el tipo de comando como un SP
                command.CommandType = CommandType.StoredProcedure;

                // Four filters come from dto: query type, concentrado key, and start and end
                // application dates; unlike the detail search, the dates are passed as the DTO
                // values themselves rather than converted to text first.
                command.Parameters.Add(NewInputParameter("@p_iTipoConsulta", dto.iTipoConsulta));
                command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", dto.iCveConcentradoRaciones));
                command.Parameters.Add(NewInputParameter("@p_dFechaAplicacionInicio", dto.dFechaAplicacionInicio));
                command.Parameters.Add(NewInputParameter("@p_dFechaAplicacionFinal", dto.dFechaAplicacionFinal));
                // The call text concatenates the four values in parameter order so a failing query
                // can be reproduced from the log.
                spMethod = "usp_Pca_ReadMinutasRds" +
                        "@p_iTipoConsulta = " + dto.iTipoConsulta +
                        "@p_iCveConcentradoRaciones = " + dto.iCveConcentradoRaciones +
                        "@p_dFechaAplicacionInicio = " + dto.dFechaAplicacionInicio +
                        "@p_dFechaAplicacionFinal = " + dto.dFechaAplicacionFinal;

                //Ejecuta el comando
                SqlDataReader dataReader = command.ExecuteReader();

                //Crea un objeto tipo lista
                List<Pca_MinutaDesarrolladaExtendedDto> list_minutasRds = new List<Pca_MinutaDesarrolladaExtendedDto>();

                //Recorre cada resultado obtenido en la consulta
                while (dataReader.Read())
                {
                    //Crea un element temporal para guardarlo en la lista y devolverla al frm
                    Pca_MinutaDesarrolladaExtendedDto dtoMinutaRds = new Pca_MinutaDesarrolladaExtendedDto
                    {
                        iCveMinutaDesarrollada = Convert.ToInt64(dataReader["CveMinutaDesarrollada"]),
                        iNumeroMinuta = (!DBNull.Value.Equals(dataReader["NumeroMinuta"])) ? Convert.ToInt32(dataReader["NumeroMinuta"]) : default(int?),
                        iCveConcentradoRaciones = (!DBNull.Value.Equals(dataReader["CveConcentradoRaciones"])) ? Convert.ToInt32(dataReader["CveConcentradoRaciones"]) : default(int?),
                        bPlaneado = Convert.ToBoolean(dataReader["Planeado"]),
                        dFechaElaboracion = (!DBNull.Value.Equals(dataReader["FechaElaboracion"])) ? Convert.ToDateTime(dataReader["FechaElaboracion"]) : default(DateTime?),
                        dFechaAplicacion = (!DBNull.Value.Equals(dataReader["FechaAplicacion"])) ? Convert.ToDateTime(dataReader["FechaAplicacion"]) : default(DateTime?),
                        iEstadoSustitucion = Convert.ToInt32(dataReader["EstadoSustitucion"]),
                        bFrutaAsignada = (!DBNull.Value.Equals(dataReader["FrutaAsignada"])) ? Convert.ToBoolean(dataReader["FrutaAsignada"]) : default(bool?),
                        iCveOrdenCompra = (!DBNull.Value.Equals(dataReader["CveOrdenCompra"])) ? Convert.ToInt32(dataReader["CveOrdenCompra"]) : default(int?),
                    };
                    //Agrega el elemento a la lista
                    list_minutasRds.Add(dtoMinutaRds);
                }
                //Cierra el lector
                dataReader.Close();
                //Regresa la lista
                return list_minutasRds;
            }
            catch (SqlException sqlEx)
            {
                // The log label reads READ_MINUTAS_RDS_BY_CLAVE_CONCENTRADO_RACIONES instead of
                // this method's name, so failures here appear under that label when the log is
                // searched.
                CommonLogger.EscribeLog("MinutaRdsDao - READ_MINUTAS_RDS_BY_CLAVE_CONCENTRADO_RACIONES : " + spMethod + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }

        }

        /// <summary>
        /// Metodo para insertar las asignaciones de frutas por minuta Rds
        /// </summary>
        /// <param name="iCveMinutaDesarollada">Clave de la minuta desarrollada</param>
        /// <param name="sValuesInOneString">Valores de las asignaciones en una sola cadena</param>
        public bool SET_FRUTAS_AGUA_PLATILLO_BY_MINUTA_RDS(long iCveMinutaDesarollada, string sValuesInOneString)
        {
            // Writes rather than reads: sends one minuta key plus every assignment value packed
            // into a single string, and leaves reading that string to
            // usp_Pca_GeneraAsignacionFrutasAguaPlatillo.
            string spMethod = "";
            try
            {
                //Manda llamar al sp
                SqlCommand command = GetNewCommand(SP_SET_FRUTAS_AGUA_PLATILLO_MINUTA_RDS);

                //Define el tipo de comando como un SP
                command.CommandType = CommandType.StoredProcedure;

                //Agrega los parametros a los que se les dara valor
                command.Parameters.Add(NewInputParameter("@p_iCveMinutaDesarrollada", iCveMinutaDesarollada));
                // sValuesInOneString is passed exactly as received; this method neither checks nor
                // splits it, so an empty or malformed string reaches the procedure unchanged.
                command.Parameters.Add(NewInputParameter("@p_cStrAllValuesArray", sValuesInOneString));
                // The whole value string goes into the call text, so a long assignment list
                // produces an equally long log line when the procedure fails.
                spMethod = "usp_Pca_GeneraAsignacionFrutasAguaPlatillo " +
                           "@p_iCveMinutaDesarrollada = " + iCveMinutaDesarollada  +
                           ", @p_cStrAllValuesArray = "+  sValuesInOneString;
                //Ejecuta el comando
                command.ExecuteNonQuery();
                // Returns true whenever ExecuteNonQuery completes and ignores the affected-row
                // count; no path returns false, because every failure ends in an exception
                // instead.
                return true;
            }
            catch (SqlException sqlEx)
            {
                // The logged call includes both the minuta key and the full assignment string that
                // was sent.
                CommonLogger.EscribeLog("MinutaRdsDao - SET_FRUTAS_AGUA_PLATILLO_BY_MINUTA_RDS : " + spMethod + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }

        /// <summary>
        /// Creación de las minutas para el Rds Escolar y Público
        /// </summary>
        /// <param name="cveConcentradoRaciones">Clave del concentrado de raciones</param>
        /// <param name="numeroMinutaInicial">Número de la minuta inicial</param>
        /// <param name="fechaAplicacionMinutaInicial">Fecha de aplicación de la minuta inicial</param>
        /// <param name="conteos">Conteos de raciones del concentrado</param>
        /// <returns>Resultado devuelto por el sp</returns>
        public string INSERT_MINUTAS_DESARROLLADAS(int cveConcentradoRaciones, int numeroMinutaInicial, 
                                                        DateTime fechaAplicacionMinutaInicial, Pca_ConteosConcentradoRacionesDto conteos)
        {
            // Generates minutas for one concentrado by calling usp_Pca_GenerarMinutasDesarrolladas
            // with the starting minuta number and application date plus every ration count in
            // conteos, and returns the procedure's scalar result as text.
            string spMethod = "";
            try
            {
                //Manda llamar al sp
                SqlCommand command = GetNewCommand(SP_SET_GENERACION_MINUTAS_RDS);

                //Define el tipo de comando como un SP
                command.CommandType = CommandType.StoredProcedure;

                //Agrega los parametros a los que se les dara valor
                command.Parameters.Add(NewInputParameter("@p_iCveConcentradoRaciones", cveConcentradoRaciones));
                // The starting number and date are sent as typed values;
                // fechaAplicacionMinutaInicial keeps whatever time part it carries, unlike the
                // date search, which strips it to the date before sending.
                command.Parameters.Add(NewInputParameter("@p_iNumeroMinuta_MinutaInicial", numeroMinutaInicial));
                command.Parameters.Add(NewInputParameter("@p_dFechaAplicacion_MinutaInicial", fechaAplicacionMinutaInicial));
                // From here on, each conteos member iRacX feeds the parameter @p_iCanAsistX with
                // the same suffix; conteos.iRacComp2_Mer, for example, goes to
                // @p_iCanAsistComp2_Mer. Because binding is by name, a mistyped suffix either
                // fills the wrong slot or makes the server raise an error, while reordering lines
                // changes nothing. conteos must not be null, or this line throws
                // NullReferenceException, which the handler does not catch.
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom1", conteos.iRacLact1_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom2", conteos.iRacLact1_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Hid1", conteos.iRacLact1_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom3", conteos.iRacLact1_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom4", conteos.iRacLact1_Tom4));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact1_Tom5", conteos.iRacLact1_Tom5));
                // The Lact2 group repeats the six suffixes of Lact1: Tom1, Tom2, Hid1, Tom3, Tom4
                // and Tom5.
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom1", conteos.iRacLact2_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom2", conteos.iRacLact2_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Hid1", conteos.iRacLact2_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom3", conteos.iRacLact2_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom4", conteos.iRacLact2_Tom4));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistLact2_Tom5", conteos.iRacLact2_Tom5));
                // Comp1 sends eight counts; Comp2 and Comp3 use the same suffixes plus Mer, nine
                // counts each.
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Des", conteos.iRacComp1_Des));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom1", conteos.iRacComp1_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Hid1", conteos.iRacComp1_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Com", conteos.iRacComp1_Com));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom2", conteos.iRacComp1_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Hid2", conteos.iRacComp1_Hid2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom3", conteos.iRacComp1_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp1_Tom4", conteos.iRacComp1_Tom4));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Des", conteos.iRacComp2_Des));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom1", conteos.iRacComp2_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Hid1", conteos.iRacComp2_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Com", conteos.iRacComp2_Com));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom2", conteos.iRacComp2_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Hid2", conteos.iRacComp2_Hid2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Mer", conteos.iRacComp2_Mer));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom3", conteos.iRacComp2_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp2_Tom4", conteos.iRacComp2_Tom4));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Des", conteos.iRacComp3_Des));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom1", conteos.iRacComp3_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Hid1", conteos.iRacComp3_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Com", conteos.iRacComp3_Com));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom2", conteos.iRacComp3_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Hid2", conteos.iRacComp3_Hid2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Mer", conteos.iRacComp3_Mer));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom3", conteos.iRacComp3_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistComp3_Tom4", conteos.iRacComp3_Tom4));
                // Tran1 and Tran2 send ten counts each: the Comp2 suffixes without Tom4, plus
                // ColRef1 and ColRef2.
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Des", conteos.iRacTran1_Des));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom1", conteos.iRacTran1_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Hid1", conteos.iRacTran1_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Com", conteos.iRacTran1_Com));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom2", conteos.iRacTran1_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Hid2", conteos.iRacTran1_Hid2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_ColRef1", conteos.iRacTran1_ColRef1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Mer", conteos.iRacTran1_Mer));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_Tom3", conteos.iRacTran1_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran1_ColRef2", conteos.iRacTran1_ColRef2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Des", conteos.iRacTran2_Des));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom1", conteos.iRacTran2_Tom1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Hid1", conteos.iRacTran2_Hid1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Com", conteos.iRacTran2_Com));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom2", conteos.iRacTran2_Tom2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Hid2", conteos.iRacTran2_Hid2));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_ColRef1", conteos.iRacTran2_ColRef1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Mer", conteos.iRacTran2_Mer));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_Tom3", conteos.iRacTran2_Tom3));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistTran2_ColRef2", conteos.iRacTran2_ColRef2));
                // Norm has only set 1, with seven counts under its own suffixes, which brings the
                // total to 65 counts after the three leading parameters.
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Des", conteos.iRacNorm1_Des));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColMat", conteos.iRacNorm1_ColMat));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Com", conteos.iRacNorm1_Com));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColVes", conteos.iRacNorm1_ColVes));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColRef1", conteos.iRacNorm1_ColRef1));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_Mer", conteos.iRacNorm1_Mer));
                command.Parameters.Add(NewInputParameter("@p_iCanAsistNorm1_ColRef2", conteos.iRacNorm1_ColRef2));
                // Unlike the other methods, spMethod holds only the procedure name, so a failure
                // log shows none of the 68 parameter values. ExecuteScalar then yields the first
                // column of the first row, and Convert.ToString turns a missing row (null) or a
                // DBNull into an empty string, so an empty return means the procedure produced no
                // value rather than an error.
                spMethod = SP_SET_GENERACION_MINUTAS_RDS;
                //Ejecuta el comando
                return Convert.ToString(command.ExecuteScalar());
            }
            catch (SqlException sqlEx)
            {
                // Failures are logged with the procedure name only, then rethrown as a plain
                // Exception carrying the server message.
                CommonLogger.EscribeLog("MinutaRdsDao - INSERT_MINUTAS_DESARROLLADAS : " + spMethod + " | Error: " + sqlEx.Message);
                throw new Exception(sqlEx.Message);
            }
        }

    }
}
