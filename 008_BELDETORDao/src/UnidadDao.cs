/*
 * Wraps SQL Server stored procedures that read and update unit (unidad) records, using a
 * connection and transaction supplied by the caller. Each read method runs a procedure and reads
 * the columns by position into a single dto. It returns that dto only when exactly one row came
 * back, and null otherwise. The update methods bind every dto field as a parameter, run the
 * procedure and return true once it completes. Methods wrapped in try blocks first build a
 * readable text of the call, which appears only in the log line written when an exception is
 * caught. On the normal path each reader is closed before the method returns, so the next command
 * on the shared connection can run.
 */
#region

using BELDETOR.Dto;
using System;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;

#endregion

namespace BELDETOR.Dao
{
    /// <summary>
    /// Data access for unit rows. Every method gets its command from the inherited GetNewCommand
    /// and its input parameters from the inherited NewInputParameter.
    /// </summary>
    public class UnidadDao : AbstractDao
    {
        /// <summary>
        /// Passes the caller's open connection and transaction to AbstractDao. The methods open,
        /// commit and dispose nothing themselves, so the caller controls the connection's lifetime
        /// and the end of the transaction.
        /// </summary>
        public UnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        #region stored procedures

        /// <summary>
        /// Two methods use this procedure. GET_VARIABLES_INFO calls it with no parameters and reads
        /// fourteen columns. GET_VARIABLES calls it with the delegation and unit keys and reads
        /// five columns.
        /// </summary>
        private const string SP_GET_VARIABLES = "usp_ReadUnidades";
        private const string SP_GET_DATOS = "usp_UnidadesDatos";
        /// <summary>
        /// GET_UNIDAD_BY_KEY uses this procedure to read the full unit row of twenty-eight columns.
        /// </summary>
        private const string SP_GET_UNIDAD_BY_KEY = "usp_ReadUnidadesAll";
        /// <summary>
        /// GET_DATOS_UNIDAD uses this procedure to read an eight-column summary that includes the
        /// delegation description and the entry and exit hours.
        /// </summary>
        private const string SP_GET_DATOS_UNIDAD = "usp_ReadUnidadesDatos";
        /// <summary>
        /// UPDATE_UNIDAD uses this procedure. Its name differs from SP_UPDATE_UNIDADES by one
        /// letter, and the two methods bind different parameter types, so check which constant a
        /// change touches.
        /// </summary>
        private const string SP_UPDATE_UNIDAD = "usp_UpdateUnidades";
        /// <summary>
        /// VERIFICA_SP uses this procedure and reads back a single scalar instead of a result set.
        /// </summary>
        private const string SP_VERIFICA_SP = "usp_ReadSysobjectsExists";
        private const string SP_GET_GENERA_PREFACTURA = "usp_ReadUnidadesPreFactura";
        /// <summary>
        /// UPDATE_UNIDADES uses this procedure, binding the same fields as UPDATE_UNIDAD except the
        /// unit type.
        /// </summary>
        private const string SP_UPDATE_UNIDADES = "usp_UpdateUnidad";
        /// <summary>
        /// GET_FECHA_INICIO calls this procedure without parameters and reads only its first
        /// column.
        /// </summary>
        private const string SP_GET_FECHA_INICIO = "usp_ReadUnidadFechaInicio";
        /// <summary>
        /// Keep the constant name as spelled, because UPDATE_UNIDADES_STOCK_ALIMENTO_DETALLE refers
        /// to it by this exact identifier.
        /// </summary>
        private const string SP_UPDATE_UNIDADES_STOCK_ALIEMNTO_DETALLE = "usp_UpdateUnidadStockAlimDetalle";

        #endregion stored procedures


        #region custom methods

        /// <summary>
        /// Obtiene el detalle de la unidad
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public UnidadDto GET_VARIABLES_INFO(UnidadDto dto)
        {
            // Stays null unless the read loop below ends with exactly one row counted.
            UnidadDto resultado = null;
            // This call attaches no parameters, unlike GET_VARIABLES, which runs the same
            // procedure with two keys. The column order read below must match what the procedure
            // returns when called this way.
            SqlCommand oCmd = GetNewCommand(SP_GET_VARIABLES);
            oCmd.CommandType = CommandType.StoredProcedure;
            // Counts the rows read, so the single-row rule after the loop can reject empty and
            // multi-row results alike.
            int count = 0;
            // This method has no try block, so a SqlException from execution or reading goes
            // straight to the caller without being logged.
            SqlDataReader dr = oCmd.ExecuteReader();
            // A single dto is reused for every row, so each row overwrites the fields written by
            // the row before it.
            UnidadDto unidad = new UnidadDto();
            while (dr.Read())
            {
                // The ordinal restarts at zero for each row, and the post-increment makes each
                // read use the current position before advancing. Here sCveNumeroUnidad comes from
                // column 0, sCveDelegacion from column 1, and so on up to dHoraSalida at column
                // 13.
                int i = 0;
                unidad.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, i++);
                unidad.sCveDelegacion = DBNullToNotNull.GetString(dr, i++);
                unidad.sCveSubdelegacion = DBNullToNotNull.GetString(dr, i++);
                unidad.sUltimaSalaAse = DBNullToNotNull.GetString(dr, i++);
                unidad.sUltimaSalaDRARONO = DBNullToNotNull.GetString(dr, i++);
                unidad.dFechaFinCiclo = DBNullToNotNull.GetDateTime(dr, i++);
                unidad.sCveLocalidad = DBNullToNotNull.GetString(dr, i++);
                unidad.sCveEsquema = DBNullToNotNull.GetString(dr, i++);
                unidad.sTelefono = DBNullToNotNull.GetString(dr, i++);
                unidad.sExtension = DBNullToNotNull.GetString(dr, i++);
                unidad.sCvePresupuestal = DBNullToNotNull.GetString(dr, i++);
                unidad.sCvePrei = DBNullToNotNull.GetString(dr, i++);
                unidad.dHoraEntrada = DBNullToNotNull.GetDateTime(dr, i++);
                // The last read uses i without incrementing it because no column follows. If a
                // column is appended after this one, this read must become i++ or the new read
                // would take column 13 again.
                unidad.dHoraSalida = DBNullToNotNull.GetDateTime(dr, i);
                count++;
            }
            // The reader must be closed before another command runs on the same SqlConnection.
            // Without multiple active result sets, a connection allows only one open reader.
            dr.Close();
            // Worked cases: zero rows leaves count at 0 and returns null. One row returns the
            // filled dto. Three rows leave count at 3 and also return null, even though unidad
            // holds the third row's values.
            if (count == 1) resultado = (UnidadDto)unidad;
            else resultado = null;

            return resultado;
        }

        #endregion custom methods


      
        /// <summary>
        /// Obtiene el detalle de(las) variable(s) no. de unidad, no. de delegación recibido
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public UnidadDto GET_VARIABLES(UnidadDto dto)
        {
            string myQuery = "";
            // Stays null unless exactly one row is read.
            UnidadDto resultado = null;
            SqlCommand oCmd = GetNewCommand(SP_GET_VARIABLES);
            oCmd.CommandType = CommandType.StoredProcedure;

            // Delegation and unit number are bound by parameter name as VarChar, so the order they
            // are added in does not matter to the procedure.
            oCmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            oCmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            myQuery = "usp_ReadUnidades @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
              " @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad);

            int count = 0;
            // There is no try block here, so failures reach the caller unlogged.
            SqlDataReader dr = oCmd.ExecuteReader();

            // Reused across rows, so with several rows only the last row's values remain before
            // the count check discards them.
            UnidadDto unidad = new UnidadDto();
            while (dr.Read())
            {
                int i = 0;
                // Five columns are read by position: name at 0, director at 1, phone at 2,
                // extension at 3 and email at 4. Any change to the procedure's select list must
                // keep this order.
                unidad.sNombre = DBNullToNotNull.GetString(dr, i++);
                unidad.sDirectora = DBNullToNotNull.GetString(dr, i++);
                unidad.sTelefono = DBNullToNotNull.GetString(dr, i++);
                unidad.sExtension = DBNullToNotNull.GetString(dr, i++);
                unidad.sCorreoElectronico = DBNullToNotNull.GetString(dr, i++);
                count++;
            }
            dr.Close();
            // Returns the dto only for exactly one row. Zero rows or duplicates both give null, so
            // callers cannot tell "not found" from "ambiguous".
            if (count == 1) resultado = (UnidadDto)unidad;
            else resultado = null;

            return resultado;
        }


        /// <summary>
        /// Obtiene el registro de la unidad con la key indicada
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public UnidadDto GET_UNIDAD_BY_KEY(UnidadDto dto)
        {
            // Declared before the try so the catch block can read it. If the failure happens
            // before the assignment below, the log line carries an empty query text.
            string myQuery = "";
            try
            {
                UnidadDto resultado = null;
                SqlCommand oCmd = GetNewCommand(SP_GET_UNIDAD_BY_KEY);
                oCmd.CommandType = CommandType.StoredProcedure;

                // Both keys come from the incoming dto. The result is a separate, newly created
                // dto, and the input is not modified.
                oCmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                oCmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // This text exists only for the log message. Null keys appear as the word null,
                // and values are concatenated without quotes.
                myQuery = "usp_ReadUnidadesAll @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                  ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad);

                int count = 0;
                SqlDataReader dr = oCmd.ExecuteReader();

                // Reused across rows, so only the last row survives if more than one is returned,
                // and that case is then turned into null.
                UnidadDto unidad = new UnidadDto();
                while (dr.Read())
                {
                    int i = 0;
                    // Twenty-eight columns are read in order, from unit number at column 0 to
                    // region description at column 27. Capacity at column 5 is read as an int, and
                    // the fee at column 23 as a small int.
                    unidad.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCveDelegacion = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCveTipoUnidad = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNombre = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCvePresupuestal = DBNullToNotNull.GetString(dr, i++);
                    unidad.iCapacidad = DBNullToNotNull.GetInt(dr, i++);
                    unidad.sCveSubdelegacion = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNumeroGuia = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCveUnidadSINDO = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDirectora = DBNullToNotNull.GetString(dr, i++);
                    unidad.sTelefono = DBNullToNotNull.GetString(dr, i++);
                    unidad.sExtension = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCorreoElectronico = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCalle = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNumeroExterior = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNumeroInterior = DBNullToNotNull.GetString(dr, i++);
                    unidad.sColonia = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCodigoPostal = DBNullToNotNull.GetString(dr, i++);
                    unidad.sUltimaSalaAse = DBNullToNotNull.GetString(dr, i++);
                    unidad.sUltimaSalaDRARONO = DBNullToNotNull.GetString(dr, i++);
                    // The cycle end date at column 20 lands in a field the update methods later
                    // format directly with ToShortDateString, without a null check.
                    unidad.dFechaFinCiclo = DBNullToNotNull.GetDateTime(dr, i++);
                    unidad.sCveEsquema = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCveLocalidad = DBNullToNotNull.GetString(dr, i++);
                    // The fee is read with GetSmallInt here. The three update methods bind the
                    // same doCuota field as SqlDbType.Float.
                    unidad.doCuota = DBNullToNotNull.GetSmallInt(dr, i++);
                    unidad.sRFC = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDomicilioFiscal = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDescLocalidad = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDescRegion = DBNullToNotNull.GetString(dr, i++);
                    count++;
                }
                dr.Close();
                // The same single-row rule applies: exactly one row returns the dto, and any other
                // count returns null.
                if (count == 1) resultado = (UnidadDto)unidad;
                else resultado = null;

                return resultado;
            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is caught. The message combines the method label, the
                // reconstructed call text and the server's error text, then the exception is
                // thrown again to the caller.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - GET_UNIDAD_BY_KEY : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }


        /// <summary>
        /// Obtiene el registro de la unidad con la key indicada
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public UnidadExtendedDto GET_DATOS_UNIDAD(UnidadDto dto)
        {
            string myQuery = "";
            try
            {
                // Takes a UnidadDto but returns the extended type, filled only with the eight
                // summary columns read below.
                UnidadExtendedDto resultado = null;
                SqlCommand oCmd = GetNewCommand(SP_GET_DATOS_UNIDAD);
                oCmd.CommandType = CommandType.StoredProcedure;

                // Only the delegation and unit number keys from the input are sent. The other
                // fields of the input dto play no part in this query.
                oCmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                oCmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                myQuery = "usp_ReadUnidadesDatos @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                     ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad);

                int count = 0;
                SqlDataReader dr = oCmd.ExecuteReader();

                // Reused across rows, so duplicate rows overwrite each other before the count
                // check rejects them.
                UnidadExtendedDto unidad = new UnidadExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    // Eight columns by position: delegation description 0, name 1, director 2,
                    // phone 3, extension 4, email 5, entry hour 6 and exit hour 7.
                    unidad.sDescDelegacion = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNombre = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDirectora = DBNullToNotNull.GetString(dr, i++);
                    unidad.sTelefono = DBNullToNotNull.GetString(dr, i++);
                    unidad.sExtension = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCorreoElectronico = DBNullToNotNull.GetString(dr, i++);
                    unidad.dHoraEntrada = DBNullToNotNull.GetDateTime(dr, i++);
                    unidad.dHoraSalida = DBNullToNotNull.GetDateTime(dr, i++);
                    count++;
                }
                dr.Close();
                // One row returns the filled dto. Zero or several rows return null.
                if (count == 1) resultado = (UnidadExtendedDto)unidad;
                else resultado = null;

                return resultado;
            }
            catch (SqlException sqlEx)
            {
                // Logs the call text and SQL error, then rethrows, so the caller still sees the
                // failure.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - GET_DATOS_UNIDAD : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Actualiza el registro de la unidad.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_UNIDAD(UnidadDto dto)
        {
            string myQuery = "";
            try
            {
                // Binds thirty-three parameters by name. Unlike the other two update methods, this
                // one also sends @p_cCveTipoUnidad and binds the key and code fields as Char
                // instead of VarChar.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_UNIDAD);
                cmd.CommandType = CommandType.StoredProcedure;
                // Capacity is bound as Int and the fee as Float. These are the same fields
                // GET_UNIDAD_BY_KEY reads back as int and small int.
                cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
                // The cycle end date is bound directly, and the log text below calls
                // ToShortDateString on it without a null test. The start date and the two hours
                // are handled as nullable values.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, dto.dFechaFinCiclo));
                cmd.Parameters.Add(NewInputParameter("@p_nCuota", SqlDbType.Float, dto.doCuota));
                cmd.Parameters.Add(NewInputParameter("@p_cDirectora", SqlDbType.VarChar, dto.sDirectora));
                cmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                cmd.Parameters.Add(NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
                cmd.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                cmd.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                cmd.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilioFiscal", SqlDbType.VarChar, dto.sDomicilioFiscal));
                cmd.Parameters.Add(NewInputParameter("@p_cDescLocalidad", SqlDbType.VarChar, dto.sDescLocalidad));
                cmd.Parameters.Add(NewInputParameter("@p_cDescRegion", SqlDbType.VarChar, dto.sDescRegion));
                // The unit and delegation keys are bound as fixed-length Char here. The stored
                // procedure's parameter types decide how the values are padded or compared.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.Char, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.Char, dto.sCveDelegacion));
                // The unit type is the one field only this update method sends.
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoUnidad", SqlDbType.Char, dto.sCveTipoUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.Char, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePresupuestal", SqlDbType.Char, dto.sCvePresupuestal));
                cmd.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.Char, dto.sCveSubdelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.Char, dto.sCveLocalidad));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", SqlDbType.Char, dto.sRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroGuia", SqlDbType.Char, dto.sNumeroGuia));
                cmd.Parameters.Add(NewInputParameter("@p_cCveUnidadSINDO", SqlDbType.Char, dto.sCveUnidadSINDO));
                cmd.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.Char, dto.sCodigoPostal));
                cmd.Parameters.Add(NewInputParameter("@p_cUltimaSalaAse", SqlDbType.Char, dto.sUltimaSalaAse));
                cmd.Parameters.Add(NewInputParameter("@p_cUltimaSalaDRARONO", SqlDbType.Char, dto.sUltimaSalaDRARONO));
                cmd.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.Char, dto.sCveEsquema));
                // Start date and the entry and exit hours are nullable on the dto. The log text
                // checks each for null before formatting.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePrei", SqlDbType.Char, dto.sCvePrei));
                cmd.Parameters.Add(NewInputParameter("@p_dHoraEntrada", SqlDbType.DateTime, dto.dHoraEntrada));
                cmd.Parameters.Add(NewInputParameter("@p_dHoraSalida", SqlDbType.DateTime, dto.dHoraSalida));
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));


                // Rebuilds the call as text for the log only. Dates use the current culture's
                // short date form, so the logged entry and exit hours show their date part and not
                // the time of day.
                myQuery = "usp_UpdateUnidades @p_iCapacidad = " + (dto.iCapacidad) + ", @p_dFechaFinCiclo = " + (dto.dFechaFinCiclo.ToShortDateString()) +
                        ", @p_nCuota = " + (dto.doCuota) + ", @p_cDirectora = " + (dto.sDirectora == null ? "null" : dto.sDirectora) +
                        ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension) +
                        ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) +
                        ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                        ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                        ", @p_cDomicilioFiscal = " + (dto.sDomicilioFiscal == null ? "null" : dto.sDomicilioFiscal) +
                        ", @p_cDescLocalidad = " + (dto.sDescLocalidad == null ? "null" : dto.sDescLocalidad) + ", @p_cDescRegion = " + (dto.sDescRegion == null ? "null" : dto.sDescRegion) +
                        ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                        ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCvePresupuestal = " + (dto.sCvePresupuestal == null ? "null" : dto.sCvePresupuestal) +
                        ", @p_cCveSubdelegacion = " + (dto.sCveSubdelegacion == null ? "null" : dto.sCveSubdelegacion) + ", @p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad) +
                        ", @p_cRFC = " + (dto.sRFC == null ? "null" : dto.sRFC) + ", @p_cNumeroGuia = " + (dto.sNumeroGuia == null ? "null" : dto.sNumeroGuia) +
                        ", @p_cCveUnidadSINDO = " + (dto.sCveUnidadSINDO == null ? "null" : dto.sCveUnidadSINDO) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                        ", @p_cUltimaSalaAse = " + (dto.sUltimaSalaAse == null ? "null" : dto.sUltimaSalaAse) + ", @p_cUltimaSalaDRARONO = " + (dto.sUltimaSalaDRARONO == null ? "null" : dto.sUltimaSalaDRARONO) +
                        ", @p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema) +
                        ", @p_dFechaInicio = " + (dto.dFechaInicio == null ? "null" : dto.dFechaInicio.Value.ToShortDateString()) + ", @p_cCvePrei = " + (dto.sCvePrei == null ? "null" : dto.sCvePrei) +
                        ", @p_dHoraEntrada = " + (dto.dHoraEntrada == null ? "null" : dto.dHoraEntrada.Value.ToShortDateString()) +
                        ", @p_dHoraSalida = " + (dto.dHoraSalida == null ? "null" : dto.dHoraSalida.Value.ToShortDateString()) + ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal);

                // The result starts false but is set to true as soon as ExecuteNonQuery returns.
                bool result = false;
                // The affected-row count is stored but not inspected. An update that matches zero
                // rows still leads to a true result.
                int num = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (Exception ex)
            {
                // This catch takes every exception type, not only SqlException, and after logging
                // it returns false instead of rethrowing, so callers must check the bool. The log
                // label reads UPDATE_UNIDADES, like the other method's label. The procedure name
                // at the start of the logged call text tells them apart.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - UPDATE_UNIDADES : " + myQuery + " | Error: " + ex.Message);
                return false;
            }
        }

        /// <summary>
        /// Verifica si existe el sp indicado.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool VERIFICA_SP(UnidadExtendedDto dto)
        {
            string myQuery = "";
            try
            {
                // Starts false and becomes true only when the scalar below equals exactly 1.
                bool result = false;

                SqlCommand oCmd = GetNewCommand(SP_VERIFICA_SP);
                oCmd.CommandType = CommandType.StoredProcedure;
                // The name to look up comes from sNombreSP on the extended dto and is sent as a
                // VarChar.
                oCmd.Parameters.Add(NewInputParameter("@p_nombresp", SqlDbType.VarChar, dto.sNombreSP));
                // Concatenating a null name yields nothing after the equals sign, because C#
                // string concatenation treats null as empty.
                myQuery = "usp_ReadSysobjectsExists @p_nombresp = " + dto.sNombreSP;
                // ExecuteScalar gives the first column of the first row. A null result (no rows)
                // converts to 0 and gives false. A DBNull raises InvalidCastException, and a value
                // outside the short range raises OverflowException. Neither of those is a
                // SqlException, so neither is logged here. Examples: 1 gives true, and 0 or 2 give
                // false.
                int valor = Convert.ToInt16(oCmd.ExecuteScalar());
                if (valor == 1) result = true;
                else result = false;

                return result;
            }
            catch (SqlException sqlEx)
            {
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - VERIFICA_SP : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Obtiene el registro de la unidad paa la función de prefatura
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public UnidadExtendedDto GET_GENERA_PREFACTURA(UnidadExtendedDto dto)
        {
            string myQuery = "";
            try
            {
                // Stays null unless exactly one row comes back.
                UnidadExtendedDto resultado = null;
                SqlCommand oCmd = GetNewCommand(SP_GET_GENERA_PREFACTURA);
                oCmd.CommandType = CommandType.StoredProcedure;

                // Five VarChar parameters are sent. Month, date and payment type travel as
                // strings, so their format is whatever the procedure expects to parse.
                oCmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                oCmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                oCmd.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                oCmd.Parameters.Add(NewInputParameter("@p_cFecha", SqlDbType.VarChar, dto.sFecha));
                oCmd.Parameters.Add(NewInputParameter("@p_cTipoPago", SqlDbType.VarChar, dto.sTipoPago));
                // This call text is used only in the log entry written by the catch block.
                myQuery = "usp_ReadUnidadesPreFactura @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) +
                    ", @p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta) +
                    ", @p_cFecha = " + (dto.sFecha == null ? "null" : dto.sFecha) +
                    ", @p_cTipoPago = " + (dto.sTipoPago == null ? "null" : dto.sTipoPago);

                int count = 0;
                SqlDataReader dr = oCmd.ExecuteReader();

                // This first instance is replaced on every row at the top of the loop. It is only
                // returned if exactly one row is read, in which case it has already been replaced.
                UnidadExtendedDto unidad = new UnidadExtendedDto();
                while (dr.Read())
                {
                    int i = 0;
                    // Unlike the other readers, each row gets a fresh dto, so the returned object
                    // holds only values from that one row. Fields not read below keep
                    // UnidadExtendedDto defaults.
                    unidad = new UnidadExtendedDto();
                    // Columns are consumed strictly in order from folio at column 0 through
                    // fTotal. Inserting a column in the procedure's select list shifts every later
                    // assignment.
                    unidad.sFolio = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNombre = DBNullToNotNull.GetString(dr, i++);
                    unidad.sRFC = DBNullToNotNull.GetString(dr, i++);
                    // The unit number in the result comes from column 3 of the procedure's output,
                    // not from the input dto.
                    unidad.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDireccion = DBNullToNotNull.GetString(dr, i++);
                    unidad.sTelefono = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDomicilioFiscal = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDescLocalidad = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDescDelegacion = DBNullToNotNull.GetString(dr, i++);
                    unidad.sNombreInstitucion = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDraronoRfc = DBNullToNotNull.GetString(dr, i++);
                    unidad.sDireccionSubDeleg = DBNullToNotNull.GetString(dr, i++);
                    unidad.sCiudadSubDeleg = DBNullToNotNull.GetString(dr, i++);
                    unidad.sColoniaSubDeleg = DBNullToNotNull.GetString(dr, i++);
                    unidad.sPorcientoPago = DBNullToNotNull.GetString(dr, i++);
                    unidad.fPago = DBNullToNotNull.GetFloat(dr, i++);
                    unidad.fPago = DBNullToNotNull.GetFloat(dr, i++);
                    // The tax and total are read as floats. Any rounding of these amounts happens
                    // in the procedure or in the reader helper, not in this method.
                    unidad.fIVA = DBNullToNotNull.GetFloat(dr, i++);
                    unidad.fTotal = DBNullToNotNull.GetFloat(dr, i++);
                    count++;
                }
                dr.Close();
                // The single-row rule also applies to the prefactura query. Several rows for the
                // same keys give null.
                if (count == 1) resultado = (UnidadExtendedDto)unidad;
                else resultado = null;

                return resultado;
            }
            catch (SqlException sqlEx)
            {
                // Logs the five-parameter call text with the SQL error, then rethrows.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - GET_GENERA_PREFACTURA : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }


        /// <summary>
        /// Obtiene el formato de la fecha del servidor.
        /// </summary>
        /// <returns></returns>
        public string GET_FORMATO_FECHA_IDIOMA_SERVIDOR()
        {
            string myQuery = "";
            try
            {
                // This is a plain text command, not a procedure. @@LANGUAGE returns the language
                // name of the current session, and SQL Server takes its default date order from
                // that setting.
                SqlCommand oCmd = GetNewCommand("SELECT @@LANGUAGE");
                oCmd.CommandType = CommandType.Text;
                myQuery = "SELECT @@LANGUAGE";
                string dtRegister = "";

                // The scalar is the language name, for example us_english. The method returns that
                // name as is and leaves any mapping to a date format to the caller.
                dtRegister = oCmd.ExecuteScalar().ToString();

                return dtRegister;
            }
            catch (SqlException sqlEx)
            {
                // Only SqlException is logged and rethrown.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - GET_FORMATO_FECHA_IDIOMA_SERVIDOR : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Actualiza el registro de la unidad.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_UNIDADES(UnidadDto dto)
        {
            string myQuery = "";
            try
            {
                // Binds thirty-two parameters to usp_UpdateUnidad. These are the fields of
                // UPDATE_UNIDAD except the unit type, with keys and codes as VarChar, while the
                // Prei code stays Char.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_UNIDADES);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, dto.dFechaFinCiclo));
                cmd.Parameters.Add(NewInputParameter("@p_nCuota", SqlDbType.Float, dto.doCuota));
                cmd.Parameters.Add(NewInputParameter("@p_cDirectora", SqlDbType.VarChar, dto.sDirectora));
                cmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                cmd.Parameters.Add(NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
                cmd.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                cmd.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                cmd.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilioFiscal", SqlDbType.VarChar, dto.sDomicilioFiscal));
                cmd.Parameters.Add(NewInputParameter("@p_cDescLocalidad", SqlDbType.VarChar, dto.sDescLocalidad));
                cmd.Parameters.Add(NewInputParameter("@p_cDescRegion", SqlDbType.VarChar, dto.sDescRegion));
                // Unit and delegation keys are VarChar here, where UPDATE_UNIDAD binds them as
                // Char.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePresupuestal", SqlDbType.VarChar, dto.sCvePresupuestal));
                cmd.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.VarChar, dto.sCveSubdelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", SqlDbType.VarChar, dto.sRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroGuia", SqlDbType.VarChar, dto.sNumeroGuia));
                cmd.Parameters.Add(NewInputParameter("@p_cCveUnidadSINDO", SqlDbType.VarChar, dto.sCveUnidadSINDO));
                cmd.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                cmd.Parameters.Add(NewInputParameter("@p_cUltimaSalaAse", SqlDbType.VarChar, dto.sUltimaSalaAse));
                cmd.Parameters.Add(NewInputParameter("@p_cUltimaSalaDRARONO", SqlDbType.VarChar, dto.sUltimaSalaDRARONO));
                cmd.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.VarChar, dto.sCveEsquema));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                // The Prei code is the one string field still bound as Char in this method.
                cmd.Parameters.Add(NewInputParameter("@p_cCvePrei", SqlDbType.Char, dto.sCvePrei));
                cmd.Parameters.Add(NewInputParameter("@p_dHoraEntrada", SqlDbType.DateTime, dto.dHoraEntrada));
                cmd.Parameters.Add(NewInputParameter("@p_dHoraSalida", SqlDbType.DateTime, dto.dHoraSalida));
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));


                // Log-only text with the same layout as in UPDATE_UNIDAD, headed by this method's
                // procedure name.
                myQuery = "usp_UpdateUnidad @p_iCapacidad = " + (dto.iCapacidad) + ", @p_dFechaFinCiclo = " + (dto.dFechaFinCiclo.ToShortDateString()) +
                        ", @p_nCuota = " + (dto.doCuota) + ", @p_cDirectora = " + (dto.sDirectora == null ? "null" : dto.sDirectora) +
                        ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension) +
                        ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) +
                        ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                        ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                        ", @p_cDomicilioFiscal = " + (dto.sDomicilioFiscal == null ? "null" : dto.sDomicilioFiscal) +
                        ", @p_cDescLocalidad = " + (dto.sDescLocalidad == null ? "null" : dto.sDescLocalidad) + ", @p_cDescRegion = " + (dto.sDescRegion == null ? "null" : dto.sDescRegion) +
                        ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                        ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCvePresupuestal = " + (dto.sCvePresupuestal == null ? "null" : dto.sCvePresupuestal) +
                        ", @p_cCveSubdelegacion = " + (dto.sCveSubdelegacion == null ? "null" : dto.sCveSubdelegacion) + ", @p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad) +
                        ", @p_cRFC = " + (dto.sRFC == null ? "null" : dto.sRFC) + ", @p_cNumeroGuia = " + (dto.sNumeroGuia == null ? "null" : dto.sNumeroGuia) +
                        ", @p_cCveUnidadSINDO = " + (dto.sCveUnidadSINDO == null ? "null" : dto.sCveUnidadSINDO) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                        ", @p_cUltimaSalaAse = " + (dto.sUltimaSalaAse == null ? "null" : dto.sUltimaSalaAse) + ", @p_cUltimaSalaDRARONO = " + (dto.sUltimaSalaDRARONO == null ? "null" : dto.sUltimaSalaDRARONO) +
                        ", @p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema) +
                        ", @p_dFechaInicio = " + (dto.dFechaInicio == null ? "null" : dto.dFechaInicio.Value.ToShortDateString()) + ", @p_cCvePrei = " + (dto.sCvePrei == null ? "null" : dto.sCvePrei) +
                        ", @p_dHoraEntrada = " + (dto.dHoraEntrada == null ? "null" : dto.dHoraEntrada.Value.ToShortDateString()) +
                        ", @p_dHoraSalida = " + (dto.dHoraSalida == null ? "null" : dto.dHoraSalida.Value.ToShortDateString()) + ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal);

                // Starts false and is set to true once the update runs without throwing.
                bool result = false;
                // The affected-row count is not checked, so zero matched rows still returns true.
                int num = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlEx)
            {
                // Unlike UPDATE_UNIDAD, a SqlException is logged and then rethrown instead of
                // becoming false. Any other exception type leaves the method without being logged.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - UPDATE_UNIDADES : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Obtiene la fecha de inicio.
        /// </summary>
        /// <returns></returns>
        public UnidadDto GET_FECHA_INICIO()
        {
            // Stays null unless exactly one row is read.
            UnidadDto resultado = null;
            // No parameters are bound and there is no try block, so any SqlException reaches the
            // caller unlogged.
            SqlCommand oCmd = GetNewCommand(SP_GET_FECHA_INICIO);
            oCmd.CommandType = CommandType.StoredProcedure;
            int count = 0;
            SqlDataReader dr = oCmd.ExecuteReader();
            // Only dFechaInicio is set on this dto. Every other field keeps its default.
            UnidadDto unidad = new UnidadDto();
            while (dr.Read())
            {
                int i = 0;
                // Reads column 0 only, so any extra columns the procedure returns are ignored.
                unidad.dFechaInicio = DBNullToNotNull.GetDateTime(dr, i++);
                count++;
            }
            dr.Close();
            // Zero rows, or more than one, give null. Callers must handle null before reading
            // dFechaInicio.
            if (count == 1) resultado = (UnidadDto)unidad;
            else resultado = null;

            return resultado;
        }


        /// <summary>
        /// Actualiza el registro de la unidad.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_UNIDADES_STOCK_ALIMENTO_DETALLE(UnidadDto dto)
        {
            string myQuery = "";
            try
            {
                // Binds the same thirty-two parameters, with the same types, as UPDATE_UNIDADES,
                // and only the procedure differs. A field added to one list has to be added to the
                // other if both procedures change together.
                SqlCommand cmd = GetNewCommand(SP_UPDATE_UNIDADES_STOCK_ALIEMNTO_DETALLE);
                cmd.CommandType = CommandType.StoredProcedure;
                // Capacity as Int and fee as Float, matching the other two update methods.
                cmd.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, dto.dFechaFinCiclo));
                cmd.Parameters.Add(NewInputParameter("@p_nCuota", SqlDbType.Float, dto.doCuota));
                cmd.Parameters.Add(NewInputParameter("@p_cDirectora", SqlDbType.VarChar, dto.sDirectora));
                cmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                cmd.Parameters.Add(NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
                cmd.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                cmd.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                cmd.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                cmd.Parameters.Add(NewInputParameter("@p_cDomicilioFiscal", SqlDbType.VarChar, dto.sDomicilioFiscal));
                cmd.Parameters.Add(NewInputParameter("@p_cDescLocalidad", SqlDbType.VarChar, dto.sDescLocalidad));
                cmd.Parameters.Add(NewInputParameter("@p_cDescRegion", SqlDbType.VarChar, dto.sDescRegion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePresupuestal", SqlDbType.VarChar, dto.sCvePresupuestal));
                cmd.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.VarChar, dto.sCveSubdelegacion));
                cmd.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));
                cmd.Parameters.Add(NewInputParameter("@p_cRFC", SqlDbType.VarChar, dto.sRFC));
                cmd.Parameters.Add(NewInputParameter("@p_cNumeroGuia", SqlDbType.VarChar, dto.sNumeroGuia));
                cmd.Parameters.Add(NewInputParameter("@p_cCveUnidadSINDO", SqlDbType.VarChar, dto.sCveUnidadSINDO));
                cmd.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                cmd.Parameters.Add(NewInputParameter("@p_cUltimaSalaAse", SqlDbType.VarChar, dto.sUltimaSalaAse));
                cmd.Parameters.Add(NewInputParameter("@p_cUltimaSalaDRARONO", SqlDbType.VarChar, dto.sUltimaSalaDRARONO));
                cmd.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.VarChar, dto.sCveEsquema));
                // Start date and the two hours are passed from the nullable dto fields.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                cmd.Parameters.Add(NewInputParameter("@p_cCvePrei", SqlDbType.Char, dto.sCvePrei));
                cmd.Parameters.Add(NewInputParameter("@p_dHoraEntrada", SqlDbType.DateTime, dto.dHoraEntrada));
                cmd.Parameters.Add(NewInputParameter("@p_dHoraSalida", SqlDbType.DateTime, dto.dHoraSalida));
                cmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));


                // Log-only text, identical in shape to UPDATE_UNIDADES but headed by
                // usp_UpdateUnidadStockAlimDetalle, so the log shows which procedure failed.
                myQuery = "usp_UpdateUnidadStockAlimDetalle @p_iCapacidad = " + (dto.iCapacidad) + ", @p_dFechaFinCiclo = " + (dto.dFechaFinCiclo.ToShortDateString()) +
                        ", @p_nCuota = " + (dto.doCuota) + ", @p_cDirectora = " + (dto.sDirectora == null ? "null" : dto.sDirectora) +
                        ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension) +
                        ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) +
                        ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                        ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                        ", @p_cDomicilioFiscal = " + (dto.sDomicilioFiscal == null ? "null" : dto.sDomicilioFiscal) +
                        ", @p_cDescLocalidad = " + (dto.sDescLocalidad == null ? "null" : dto.sDescLocalidad) + ", @p_cDescRegion = " + (dto.sDescRegion == null ? "null" : dto.sDescRegion) +
                        ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                        ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCvePresupuestal = " + (dto.sCvePresupuestal == null ? "null" : dto.sCvePresupuestal) +
                        ", @p_cCveSubdelegacion = " + (dto.sCveSubdelegacion == null ? "null" : dto.sCveSubdelegacion) + ", @p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad) +
                        ", @p_cRFC = " + (dto.sRFC == null ? "null" : dto.sRFC) + ", @p_cNumeroGuia = " + (dto.sNumeroGuia == null ? "null" : dto.sNumeroGuia) +
                        ", @p_cCveUnidadSINDO = " + (dto.sCveUnidadSINDO == null ? "null" : dto.sCveUnidadSINDO) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                        ", @p_cUltimaSalaAse = " + (dto.sUltimaSalaAse == null ? "null" : dto.sUltimaSalaAse) + ", @p_cUltimaSalaDRARONO = " + (dto.sUltimaSalaDRARONO == null ? "null" : dto.sUltimaSalaDRARONO) +
                        ", @p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema) +
                        ", @p_dFechaInicio = " + (dto.dFechaInicio == null ? "null" : dto.dFechaInicio.Value.ToShortDateString()) + ", @p_cCvePrei = " + (dto.sCvePrei == null ? "null" : dto.sCvePrei) +
                        ", @p_dHoraEntrada = " + (dto.dHoraEntrada == null ? "null" : dto.dHoraEntrada.Value.ToShortDateString()) +
                        ", @p_dHoraSalida = " + (dto.dHoraSalida == null ? "null" : dto.dHoraSalida.Value.ToShortDateString()) + ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal);

                // Starts false and is set to true once the update completes.
                bool result = false;
                // The returned row count is discarded, so success means "executed without error",
                // not "a row changed".
                int num = cmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlEx)
            {
                // Logs this method's label with the call text and SQL message, then rethrows the
                // SqlException to the caller.
                Framework.Logger.CommonLogger.EscribeLog("UnidadDao - UPDATE_UNIDADES_STOCK_ALIMENTO_DETALLE : " + myQuery + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }


    }
}
