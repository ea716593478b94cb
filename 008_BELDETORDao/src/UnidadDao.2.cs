/*
 * Reads and updates unit (unidad) records in SQL Server through stored procedures and two
 * plain-text queries, mapping result columns onto UnidadDto or UnidadExtendedDto. Each public
 * method creates its own SqlCommand through the base class and adds input parameters from the DTO.
 * It then does one of three things: maps a reader by column position, converts a scalar, or
 * reports whether a non-query finished. Readers are mapped into one DTO, which is returned only
 * when exactly one row came back; any other row count yields null. Methods with a try block keep a
 * readable text of the call so the catch can write it to CommonLogger. The connection and
 * transaction given to the constructor go to the base class, and nothing here opens, commits or
 * closes them.
 */
using System;
using System.Text;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Dao
{
    /// <summary>
    /// Unit data access built on AbstractDao. Its GetNewCommand helper creates every command below,
    /// and NewInputParameter supplies the parameters of each parameterised call.
    /// </summary>
    public class UnidadDao : AbstractDao
    {
        /// <summary>
        /// Stored procedure names handed to GetNewCommand. Each method that uses one sets
        /// CommandType.StoredProcedure, so the name is executed as a procedure call rather than as
        /// SQL text. usp_ReadUnidades serves both GET_VARIABLES_INFO and GET_VARIABLES.
        /// </summary>
        private const String SP_GET_VARIABLES = "usp_ReadUnidades";
        private const String SP_GET_DATOS = "usp_UnidadesDatos";
        private const String SP_GET_UNIDAD_BY_KEY = "usp_ReadUnidadesAll";
        private const String SP_GET_DATOS_UNIDAD = "usp_ReadUnidadesDatos";
        private const String SP_UPDATE_UNIDAD = "usp_UpdateUnidades";
        private const String SP_VERIFICA_SP = "usp_ReadSysobjectsExists";
        private const String SP_GET_GENERA_PREFACTURA = "usp_ReadUnidadesPreFactura";
        private const String SP_UPDATE_UNIDADES = "usp_UpdateUnidad";
        private const String SP_GET_FECHA_INICIO = "usp_ReadUnidadFechaInicio";
        private const String SP_UPDATE_UNIDADES_STOCK_ALIEMNTO_DETALLE = "usp_UpdateUnidadStockAlimDetalle";
        private const String SP_GET_VALIDA_CONTINUIDAD_SERVICIO = "fValidaContinuidadServicio";
        
        /// <summary>
        /// The connection and transaction pass straight to AbstractDao. Several DAOs built on the
        /// same pair can therefore take part in one transaction, whose commit or rollback is left
        /// to whoever created it.
        /// </summary>
        public UnidadDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }


        /// <summary>
        /// Runs usp_ReadUnidades without parameters and maps 18 columns, ordinals 0 to 17, onto one
        /// UnidadDto. The columns cover keys, the last room fields, cycle end, schedule, SEP data,
        /// status and definitive closing. The DTO is returned only if the procedure yields exactly
        /// one row; zero rows or several rows give null.
        /// </summary>
        public UnidadDto GET_VARIABLES_INFO(UnidadDto dto)
        {
            UnidadDto resultado = null;
            SqlCommand command = this.GetNewCommand(SP_GET_VARIABLES);

            command.CommandType = CommandType.StoredProcedure;

            // Row counter checked after the loop to enforce the single-row rule.
            var i = 0;

            // The reader stays open on the shared connection until the Close call after the loop.
            SqlDataReader dataReader = command.ExecuteReader();

            // One instance is created before the loop and overwritten on every row, so after
            // several rows it would hold the last one. The count check throws such a result away.
            UnidadDto unidad = new UnidadDto();
            while (dataReader.Read())
            {
                // The ordinal is reset for each row and advanced after every read, so the
                // assignments below must follow the procedure's column order exactly. Inserting or
                // removing a column in the procedure shifts every later field.
                int j = 0;
                unidad.sCveNumeroUnidad = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sCveDelegacion = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sCveSubdelegacion = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sUltimaSalaAse = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sUltimaSalaDRARONO = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.dFechaFinCiclo = (DBNullToNotNull.GetDateTime(dataReader, j++));
                unidad.sCveLocalidad = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sCveEsquema = (DBNullToNotNull.GetString(dataReader, j++));
               
                unidad.sTelefono = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sExtension = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sCvePresupuestal = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sCvePrei = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.dHoraEntrada = DBNullToNotNull.GetDateTime(dataReader, j++);
                unidad.dHoraSalida = DBNullToNotNull.GetDateTime(dataReader, j++);
                unidad.sIncorporacionSEP = (DBNullToNotNull.GetString(dataReader, j++));
                unidad.sRegistroSEP = (DBNullToNotNull.GetString(dataReader, j++));
                // Status is read directly: a database null becomes 0, anything else goes through
                // Convert.ToByte, which throws OverflowException for values above 255. The ordinal
                // is used twice in this expression, so it is advanced on the next line rather than
                // inline.
                unidad.iCveEstatus = DBNull.Value.Equals(dataReader[j]) ? (byte)0 : Convert.ToByte(dataReader[j]);
                j++;
                // Closing date stays null when the column is DBNull instead of being replaced by a
                // default date. This is the last column, at ordinal 17, so j is not advanced
                // afterwards.
                unidad.dCierreDefinitivo = !DBNull.Value.Equals(dataReader[j]) ? Convert.ToDateTime(dataReader[j]) : (DateTime?)null;
                i++;
            }
            // The reader is closed before returning. Without multiple active result sets, a
            // connection allows only one open reader, and the next command on it would fail.
            dataReader.Close();

            // Worked cases: no rows leaves i at 0 and returns null; one row makes i 1 and returns
            // the filled DTO; two rows make i 2 and return null although the DTO holds the second
            // row.
            if (i == 1)
                resultado = unidad;
            else
                resultado = null;

            return resultado;
        }


        /// <summary>
        /// Looks up one unit by delegation and unit number through usp_ReadUnidades and maps five
        /// contact columns: name, director, phone, extension and e-mail. The same exactly-one-row
        /// rule as GET_VARIABLES_INFO decides between the DTO and null.
        /// </summary>
        public UnidadDto GET_VARIABLES(UnidadDto dto)
        {
            string query = "";
            UnidadDto resultado = null;
            SqlCommand command = this.GetNewCommand(SP_GET_VARIABLES);

            command.CommandType = CommandType.StoredProcedure;
            // SqlClient binds stored procedure parameters by name, so the order of these Add calls
            // does not have to match the procedure's declaration.
            command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
            query = "usp_ReadUnidades " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + " " + "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad);
            var i = 0;

            // There is no try block here, so a SqlException reaches the caller without being
            // logged.
            SqlDataReader dataReader = command.ExecuteReader();

            UnidadDto unidad = new UnidadDto();
            while (dataReader.Read())
            {
                int j = 0;
                unidad.sNombre = DBNullToNotNull.GetString(dataReader, j++);
                unidad.sDirectora = DBNullToNotNull.GetString(dataReader, j++);
                unidad.sTelefono = DBNullToNotNull.GetString(dataReader, j++);
                unidad.sExtension = DBNullToNotNull.GetString(dataReader, j++);
                unidad.sCorreoElectronico = DBNullToNotNull.GetString(dataReader, j++);
                i++;
            }
            dataReader.Close();

            if (i == 1)
                resultado = unidad;
            else
                resultado = null;

            return resultado;
        }

        /// <summary>
        /// Loads the full unit record for a delegation and unit number through usp_ReadUnidadesAll.
        /// It maps 28 columns, ordinals 0 to 27, covering identity, capacity, contact, address,
        /// room, cycle, fee and fiscal data. The DTO is returned only for exactly one row,
        /// otherwise null.
        /// </summary>
        public UnidadDto GET_UNIDAD_BY_KEY(UnidadDto dto)
        {
            // Declared outside the try so the catch block can include the call text in the log.
            string query = "";
            try
            {

                UnidadDto resultado = null;
                SqlCommand command = this.GetNewCommand(SP_GET_UNIDAD_BY_KEY);

                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // Log text of the call: null keys appear as the word null and values are not
                // quoted, so it is meant for reading rather than for running.
                query = "usp_ReadUnidadesAll " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " + "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad);
                var i = 0;

                SqlDataReader dataReader = command.ExecuteReader();

                UnidadDto unidad = new UnidadDto();
                while (dataReader.Read())
                {
                    int j = 0;
                    unidad.sCveNumeroUnidad = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCveDelegacion = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCveTipoUnidad = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sNombre = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCvePresupuestal = DBNullToNotNull.GetString(dataReader, j++);
                    // Capacity is read with GetInt, unlike the string columns around it. The
                    // column at this ordinal must be compatible with that reader.
                    unidad.iCapacidad = DBNullToNotNull.GetInt(dataReader, j++);
                    unidad.sCveSubdelegacion = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sNumeroGuia = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCveUnidadSINDO = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sDirectora = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sTelefono = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sExtension = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCorreoElectronico = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCalle = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sNumeroExterior = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sNumeroInterior = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sColonia = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCodigoPostal = DBNullToNotNull.GetString(dataReader, j++);


                    unidad.sUltimaSalaAse = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sUltimaSalaDRARONO = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.dFechaFinCiclo = (DBNullToNotNull.GetDateTime(dataReader, j++));
                    unidad.sCveEsquema = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sCveLocalidad = (DBNullToNotNull.GetString(dataReader, j++));

                    // Fee is read as a smallint and widened to double, so it can only carry whole
                    // numbers between -32768 and 32767 even though the DTO field is a double.
                    unidad.doCuota = (double)DBNullToNotNull.GetSmallInt(dataReader, j++);
                    unidad.sRFC = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sDomicilioFiscal = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sDescLocalidad = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sDescRegion = (DBNullToNotNull.GetString(dataReader, j++));
                    i++;
                }
                dataReader.Close();

                // Same single-row rule: any row count other than 1 returns null even when fields
                // were filled.
                if (i == 1)
                    resultado = unidad;
                else
                    resultado = null;

                return resultado;
            }
            catch (SqlException e)
            {
                // Only SqlException is caught; it is logged with the call text and then thrown
                // again. Any other exception type passes through without a log entry.
                CommonLogger.EscribeLog("UnidadDao - GET_UNIDAD_BY_KEY : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Reads display data for one unit through usp_ReadUnidadesDatos into a UnidadExtendedDto,
        /// mapping ten columns, ordinals 0 to 9. The columns are delegation description, name,
        /// contact fields, entry and exit hours, SEP incorporation and cycle end. A result exists
        /// only when the procedure returns exactly one row.
        /// </summary>
        public UnidadExtendedDto GET_DATOS_UNIDAD(UnidadDto dto)
        {   
            string query = "";
            try
            {
                UnidadExtendedDto unidadDto = null;
                SqlCommand command = this.GetNewCommand(SP_GET_DATOS_UNIDAD);

                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));

                // Log text with null keys spelled as null; the parameters above carry the actual
                // values.
                query = "usp_ReadUnidadesDatos " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " + "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad);

                var i = 0;

                SqlDataReader dataReader = command.ExecuteReader();

                UnidadExtendedDto unidad = new UnidadExtendedDto();
                while (dataReader.Read())
                {
                    int j = 0;
                    unidad.sDescDelegacion = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sNombre = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.sDirectora = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sTelefono = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sExtension = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.sCorreoElectronico = DBNullToNotNull.GetString(dataReader, j++);
                    unidad.dHoraEntrada = DBNullToNotNull.GetDateTime(dataReader, j++);
                    unidad.dHoraSalida = DBNullToNotNull.GetDateTime(dataReader, j++);
                    

                    unidad.sIncorporacionSEP = (DBNullToNotNull.GetString(dataReader, j++));
                    unidad.dFechaFinCiclo = DBNullToNotNull.GetDateTime(dataReader, j++);
                    i++;
                }
                dataReader.Close();

                // Zero or several rows give null, so callers must handle a missing unit rather
                // than an empty DTO.
                if (i == 1)
                    unidadDto = unidad;
                else
                    unidadDto = null;

                return unidadDto;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("UnidadDao - GET_DATOS_UNIDAD : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Sends 37 named parameters from the DTO to usp_UpdateUnidades. It returns true once
        /// ExecuteNonQuery completes, whatever the affected row count. Unlike the other methods, it
        /// catches every exception, logs it and returns false, so a failure never reaches the
        /// caller as an exception and the boolean must be checked.
        /// </summary>
        public Boolean UPDATE_UNIDAD(UnidadDto dto)
        {
            string query = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_UPDATE_UNIDAD);

                command.CommandType = CommandType.StoredProcedure;
                // Parameters bind by name, so these groups can be reordered freely; each name must
                // still match one the procedure declares.
                command.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
                command.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, dto.dFechaFinCiclo));
                command.Parameters.Add(NewInputParameter("@p_nCuota", SqlDbType.Float, dto.doCuota));
                command.Parameters.Add(NewInputParameter("@p_cDirectora", SqlDbType.VarChar, dto.sDirectora));
                command.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                command.Parameters.Add(NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
                command.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));

                command.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                command.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                command.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                command.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                command.Parameters.Add(NewInputParameter("@p_cDomicilioFiscal", SqlDbType.VarChar, dto.sDomicilioFiscal));
                command.Parameters.Add(NewInputParameter("@p_cDescLocalidad", SqlDbType.VarChar, dto.sDescLocalidad));
                command.Parameters.Add(NewInputParameter("@p_cDescRegion", SqlDbType.VarChar, dto.sDescRegion));
                // Keys, codes and names from here on are sent as fixed-length Char.
                // UPDATE_UNIDADES sends the same fields as VarChar.
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.Char, dto.sCveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.Char, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveTipoUnidad", SqlDbType.Char, dto.sCveTipoUnidad));
                command.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.Char, dto.sNombre));
                command.Parameters.Add(NewInputParameter("@p_cCvePresupuestal", SqlDbType.Char, dto.sCvePresupuestal));
                command.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.Char, dto.sCveSubdelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.Char, dto.sCveLocalidad));
                command.Parameters.Add(NewInputParameter("@p_cRFC", SqlDbType.Char, dto.sRFC));
                command.Parameters.Add(NewInputParameter("@p_cNumeroGuia", SqlDbType.Char, dto.sNumeroGuia));
                command.Parameters.Add(NewInputParameter("@p_cCveUnidadSINDO", SqlDbType.Char, dto.sCveUnidadSINDO));
                command.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.Char, dto.sCodigoPostal));

                command.Parameters.Add(NewInputParameter("@p_cUltimaSalaAse", SqlDbType.Char, dto.sUltimaSalaAse));
                command.Parameters.Add(NewInputParameter("@p_cUltimaSalaDRARONO", SqlDbType.Char, dto.sUltimaSalaDRARONO));
                command.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.Char, dto.sCveEsquema));

                // Start date and the entry and exit hours are sent as DateTime values; the hours
                // keep their time part in the parameter.
                command.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                command.Parameters.Add(NewInputParameter("@p_cCvePrei", SqlDbType.Char, dto.sCvePrei));
                command.Parameters.Add(NewInputParameter("@p_dHoraEntrada", SqlDbType.DateTime, dto.dHoraEntrada));
                command.Parameters.Add(NewInputParameter("@p_dHoraSalida", SqlDbType.DateTime, dto.dHoraSalida));
                command.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));
                command.Parameters.Add(NewInputParameter("@p_cIncorporacionSEP", SqlDbType.VarChar, dto.sIncorporacionSEP));
                command.Parameters.Add(NewInputParameter("@p_cRegistroSEP", SqlDbType.VarChar, dto.sRegistroSEP));
                command.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.VarChar, dto.iCveEstatus));
                // Closing date is sent as SqlDbType.Date, so any time part of the DTO value is not
                // carried.
                command.Parameters.Add(NewInputParameter("@p_dCierreDefinitivo", SqlDbType.Date, dto.dCierreDefinitivo));

                // The log text is built only after every parameter has been added, so the command
                // handed to ObtenerQueryStoredProcedure is complete.
                query = ObtenerQueryStoredProcedure(command);

                Boolean resultado = false;
                // The affected row count is not inspected: an update that matches no row still
                // leads to true.
                var rowAfected = command.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (Exception e)
            {
                // A broad catch covers SqlException and any other error. The call text is logged
                // and false is returned instead of rethrowing.
                CommonLogger.EscribeLog("UnidadDao - UPDATE_UNIDADES : " + query + " | Error: " + e.Message);
                return false;
            }
        }

        /// <summary>
        /// Asks usp_ReadSysobjectsExists whether a stored procedure named in dto.sNombreSP exists
        /// and turns the first column of the first row into a boolean.
        /// </summary>
        public Boolean VERIFICA_SP(UnidadExtendedDto dto)
        {
            string query = "";
            try
            {
                Boolean resultado = false;
             
                SqlCommand command = this.GetNewCommand(SP_VERIFICA_SP);

                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_nombresp", SqlDbType.VarChar, dto.sNombreSP));
                // Log text; here the name is appended as is, so a null name shows as nothing after
                // the equals sign.
                query = "usp_ReadSysobjectsExists " + "@p_nombresp = " + dto.sNombreSP;
                // ExecuteScalar returns null when the procedure yields no row, and Convert.ToInt16
                // turns that into 0, giving false. A DBNull or non-numeric value raises a
                // conversion exception that the SqlException handler does not catch.
                var existesp = Convert.ToInt16(command.ExecuteScalar());

                // Only exactly 1 means the procedure exists: 1 gives true, while 0, 2 or any other
                // value gives false.
                if (existesp == 1)              
                    resultado = true;
                else
                    resultado = false;
                return resultado;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("UnidadDao - VERIFICA_SP : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Reads pre-invoice data for a unit through usp_ReadUnidadesPreFactura, filtered by
        /// delegation, unit number, month, date and payment type, all sent as strings. It maps 19
        /// columns, ordinals 0 to 18, and returns the DTO only when exactly one row comes back.
        /// </summary>
        public UnidadExtendedDto GET_GENERA_PREFACTURA(UnidadExtendedDto dto)
        {
            string query = "";
            try
            {

                UnidadExtendedDto resultado = null;
                SqlCommand command = this.GetNewCommand(SP_GET_GENERA_PREFACTURA);

                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // Month and date travel as VarChar, so their text format is whatever the procedure
                // accepts; nothing here converts or checks them.
                command.Parameters.Add(NewInputParameter("@p_cMesConsulta", SqlDbType.VarChar, dto.sMesConsulta));
                command.Parameters.Add(NewInputParameter("@p_cFecha", SqlDbType.VarChar, dto.sFecha));
                command.Parameters.Add(NewInputParameter("@p_cTipoPago", SqlDbType.VarChar, dto.sTipoPago));

                // Log text joining all five filters, with null ones spelled as null.
                query = "usp_ReadUnidadesPreFactura " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " + "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", " + "@p_cMesConsulta = " + (dto.sMesConsulta == null ? "null" : dto.sMesConsulta) + ", " + "@p_cFecha = " + (dto.sFecha == null ? "null" : dto.sFecha) + ", " + "@p_cTipoPago = " + (dto.sTipoPago == null ? "null" : dto.sTipoPago);
                var i = 0;

                SqlDataReader dataReader = command.ExecuteReader();

                // This initial instance is replaced inside the loop, so it only matters as the
                // value left when no row is read, and that case returns null anyway.
                UnidadExtendedDto unidadDto = new UnidadExtendedDto();
                while (dataReader.Read())
                {
                    int j = 0;
                    // A fresh DTO per row keeps fields from an earlier row from leaking into the
                    // next. Unlike the other readers, it does not rely on every column being
                    // overwritten.
                    unidadDto = new UnidadExtendedDto();
                    unidadDto.sFolio = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sNombre = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sRFC = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sCveNumeroUnidad = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sDireccion = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sTelefono = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sDomicilioFiscal = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sDescLocalidad = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sDescDelegacion = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sNombreInstitucion = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sDraronoRfc = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sDireccionSubDeleg = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sCiudadSubDeleg = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sColoniaSubDeleg = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.sPorcientoPago = (DBNullToNotNull.GetString(dataReader, j++));
                    unidadDto.fPago = (DBNullToNotNull.GetFloat(dataReader, j++));
                    unidadDto.fPago = (DBNullToNotNull.GetFloat(dataReader, j++));
                    unidadDto.fIVA = (DBNullToNotNull.GetFloat(dataReader, j++));
                    unidadDto.fTotal = (DBNullToNotNull.GetFloat(dataReader, j++));
                  
                    i++;
                }
                dataReader.Close();

                // With one row the freshly built DTO is returned; zero or several rows give null.
                if (i == 1)
                    resultado = unidadDto;
                else
                    resultado = null;

                return resultado;
            }
            catch (SqlException e)
            {
                // Logged with the filter values, then the SqlException is thrown again.
                CommonLogger.EscribeLog("UnidadDao - GET_GENERA_PREFACTURA : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        public string GET_FORMATO_FECHA_IDIOMA_SERVIDOR()
        {
            string query = "";
            try
            {
                // Plain SQL text rather than a procedure name is handed to GetNewCommand here, so
                // CommandType.Text is set below.
                SqlCommand command = this.GetNewCommand("SELECT @@LANGUAGE");

                command.CommandType = CommandType.Text;

                query = "SELECT @@LANGUAGE";


                string diaMes = "";

                // SELECT @@LANGUAGE always yields one row, so the scalar is non-null and ToString
                // is applied directly.
                diaMes = command.ExecuteScalar().ToString();

                return diaMes;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("UnidadDao - GET_FORMATO_FECHA_IDIOMA_SERVIDOR : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Sends 32 named parameters to usp_UpdateUnidad and returns true once ExecuteNonQuery
        /// completes, regardless of affected rows. Compared with UPDATE_UNIDAD, it leaves out unit
        /// type, SEP incorporation and registration, status and definitive closing, and sends keys
        /// as VarChar. A SqlException is logged and rethrown instead of turning into false.
        /// </summary>
        public Boolean UPDATE_UNIDADES(UnidadDto dto)
        {
            string query = "";
            try
            {
                SqlCommand command = this.GetNewCommand(SP_UPDATE_UNIDADES);

                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
                command.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, dto.dFechaFinCiclo));
                command.Parameters.Add(NewInputParameter("@p_nCuota", SqlDbType.Float, dto.doCuota));
                command.Parameters.Add(NewInputParameter("@p_cDirectora", SqlDbType.VarChar, dto.sDirectora));
                command.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                command.Parameters.Add(NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
                command.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));

                command.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                command.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                command.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                command.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                command.Parameters.Add(NewInputParameter("@p_cDomicilioFiscal", SqlDbType.VarChar, dto.sDomicilioFiscal));
                command.Parameters.Add(NewInputParameter("@p_cDescLocalidad", SqlDbType.VarChar, dto.sDescLocalidad));
                command.Parameters.Add(NewInputParameter("@p_cDescRegion", SqlDbType.VarChar, dto.sDescRegion));
                // Keys and codes here are VarChar, while the Prei code further down remains Char.
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                command.Parameters.Add(NewInputParameter("@p_cCvePresupuestal", SqlDbType.VarChar, dto.sCvePresupuestal));
                command.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.VarChar, dto.sCveSubdelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));
                command.Parameters.Add(NewInputParameter("@p_cRFC", SqlDbType.VarChar, dto.sRFC));
                command.Parameters.Add(NewInputParameter("@p_cNumeroGuia", SqlDbType.VarChar, dto.sNumeroGuia));
                command.Parameters.Add(NewInputParameter("@p_cCveUnidadSINDO", SqlDbType.VarChar, dto.sCveUnidadSINDO));
                command.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));

                command.Parameters.Add(NewInputParameter("@p_cUltimaSalaAse", SqlDbType.VarChar, dto.sUltimaSalaAse));
                command.Parameters.Add(NewInputParameter("@p_cUltimaSalaDRARONO", SqlDbType.VarChar, dto.sUltimaSalaDRARONO));
                command.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.VarChar, dto.sCveEsquema));

                // Start date is nullable on the DTO; its log text below checks HasValue, while the
                // cycle end date is formatted directly.
                command.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                command.Parameters.Add(NewInputParameter("@p_cCvePrei", SqlDbType.Char, dto.sCvePrei));
                command.Parameters.Add(NewInputParameter("@p_dHoraEntrada", SqlDbType.DateTime, dto.dHoraEntrada));
                command.Parameters.Add(NewInputParameter("@p_dHoraSalida", SqlDbType.DateTime, dto.dHoraSalida));
                command.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));
                // Log text for the update. Dates are formatted with ToShortDateString in the
                // current culture. Numbers are concatenated in the current culture as well. Null
                // strings and empty nullable dates appear as null. Entry and exit hours show only
                // their date part, so their times are not visible in the log.
                query = "usp_UpdateUnidad " + "@p_iCapacidad = " + dto.iCapacidad + ", " + "@p_dFechaFinCiclo = " + dto.dFechaFinCiclo.ToShortDateString() + ", " + "@p_nCuota = " + dto.doCuota + ", " + "@p_cDirectora = " + (dto.sDirectora == null ? "null" : dto.sDirectora) + ", " + "@p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", " + "@p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension) + ", " + "@p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) + ", " + "@p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", " + "@p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", " + "@p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", " + "@p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", " + "@p_cDomicilioFiscal = " + (dto.sDomicilioFiscal == null ? "null" : dto.sDomicilioFiscal) + ", " + "@p_cDescLocalidad = " + (dto.sDescLocalidad == null ? "null" : dto.sDescLocalidad) + ", " + "@p_cDescRegion = " + (dto.sDescRegion == null ? "null" : dto.sDescRegion) + ", " + "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " + "@p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", " + "@p_cCvePresupuestal = " + (dto.sCvePresupuestal == null ? "null" : dto.sCvePresupuestal) + ", " + "@p_cCveSubdelegacion = " + (dto.sCveSubdelegacion == null ? "null" : dto.sCveSubdelegacion) + ", " + "@p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad) + ", " + "@p_cRFC = " + (dto.sRFC == null ? "null" : dto.sRFC) + ", " + "@p_cNumeroGuia = " + (dto.sNumeroGuia == null ? "null" : dto.sNumeroGuia) + ", " + "@p_cCveUnidadSINDO = " + (dto.sCveUnidadSINDO == null ? "null" : dto.sCveUnidadSINDO) + ", " + "@p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", " + "@p_cUltimaSalaAse = " + (dto.sUltimaSalaAse == null ? "null" : dto.sUltimaSalaAse) + ", " + "@p_cUltimaSalaDRARONO = " + (dto.sUltimaSalaDRARONO == null ? "null" : dto.sUltimaSalaDRARONO) + ", " + "@p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema) + ", " + "@p_dFechaInicio = " + (!dto.dFechaInicio.HasValue ? "null" : dto.dFechaInicio.Value.ToShortDateString()) + ", " + "@p_cCvePrei = " + (dto.sCvePrei == null ? "null" : dto.sCvePrei) + ", " + "@p_dHoraEntrada = " + (!dto.dHoraEntrada.HasValue ? "null" : dto.dHoraEntrada.Value.ToShortDateString()) + ", " + "@p_dHoraSalida = " + (!dto.dHoraSalida.HasValue ? "null" : dto.dHoraSalida.Value.ToShortDateString()) + ", " + "@p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal);

                Boolean resultado = false;
                // A successful call with zero affected rows still returns true.
                var rowAfected = command.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException e)
            {
                // The log label names the method; the SqlException is thrown again after logging.
                CommonLogger.EscribeLog("UnidadDao - UPDATE_UNIDADES : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Runs usp_ReadUnidadFechaInicio without parameters and reads a single column, ordinal 0,
        /// into dFechaInicio. The other DTO fields stay at their defaults. It returns the DTO for
        /// exactly one row and null otherwise, and any SqlException reaches the caller unlogged
        /// since there is no try block.
        /// </summary>
        public UnidadDto GET_FECHA_INICIO()
        {
            UnidadDto resultado = null;
            SqlCommand command = this.GetNewCommand(SP_GET_FECHA_INICIO);

            command.CommandType = CommandType.StoredProcedure;

            var i = 0;

            SqlDataReader dataReader = command.ExecuteReader();

            UnidadDto unidad = new UnidadDto();
            while (dataReader.Read())
            {
                int j = 0;
                unidad.dFechaInicio = (DBNullToNotNull.GetDateTime(dataReader, j++));
                i++;
            }
            // Closed before the count check so the shared connection is free for the caller's next
            // command.
            dataReader.Close();

            if (i == 1)
                resultado = unidad;
            else
                resultado = null;

            return resultado;
        }

        /// <summary>
        /// Sends the same 32 parameters as UPDATE_UNIDADES, with the same types and names, to
        /// usp_UpdateUnidadStockAlimDetalle. The two procedures therefore receive identical inputs
        /// from one DTO. It returns true once the non-query completes and rethrows a SqlException
        /// after logging.
        /// </summary>
        public Boolean UPDATE_UNIDADES_STOCK_ALIMENTO_DETALLE(UnidadDto dto)
        {
            string query = "";
            try
            {
                // The constant is referenced under its spelling as declared above.
                SqlCommand command = this.GetNewCommand(SP_UPDATE_UNIDADES_STOCK_ALIEMNTO_DETALLE);

                command.CommandType = CommandType.StoredProcedure;
                // Parameter names, types and order repeat UPDATE_UNIDADES line for line; a change
                // to one list is not reflected in the other automatically.
                command.Parameters.Add(NewInputParameter("@p_iCapacidad", SqlDbType.Int, dto.iCapacidad));
                command.Parameters.Add(NewInputParameter("@p_dFechaFinCiclo", SqlDbType.DateTime, dto.dFechaFinCiclo));
                command.Parameters.Add(NewInputParameter("@p_nCuota", SqlDbType.Float, dto.doCuota));
                command.Parameters.Add(NewInputParameter("@p_cDirectora", SqlDbType.VarChar, dto.sDirectora));
                command.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                command.Parameters.Add(NewInputParameter("@p_cExtension", SqlDbType.VarChar, dto.sExtension));
                command.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));

                command.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                command.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                command.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                command.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                command.Parameters.Add(NewInputParameter("@p_cDomicilioFiscal", SqlDbType.VarChar, dto.sDomicilioFiscal));
                command.Parameters.Add(NewInputParameter("@p_cDescLocalidad", SqlDbType.VarChar, dto.sDescLocalidad));
                command.Parameters.Add(NewInputParameter("@p_cDescRegion", SqlDbType.VarChar, dto.sDescRegion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                command.Parameters.Add(NewInputParameter("@p_cCvePresupuestal", SqlDbType.VarChar, dto.sCvePresupuestal));
                command.Parameters.Add(NewInputParameter("@p_cCveSubdelegacion", SqlDbType.VarChar, dto.sCveSubdelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveLocalidad", SqlDbType.VarChar, dto.sCveLocalidad));
                command.Parameters.Add(NewInputParameter("@p_cRFC", SqlDbType.VarChar, dto.sRFC));
                command.Parameters.Add(NewInputParameter("@p_cNumeroGuia", SqlDbType.VarChar, dto.sNumeroGuia));
                command.Parameters.Add(NewInputParameter("@p_cCveUnidadSINDO", SqlDbType.VarChar, dto.sCveUnidadSINDO));
                command.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));

                command.Parameters.Add(NewInputParameter("@p_cUltimaSalaAse", SqlDbType.VarChar, dto.sUltimaSalaAse));
                command.Parameters.Add(NewInputParameter("@p_cUltimaSalaDRARONO", SqlDbType.VarChar, dto.sUltimaSalaDRARONO));
                command.Parameters.Add(NewInputParameter("@p_cCveEsquema", SqlDbType.VarChar, dto.sCveEsquema));

                command.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.dFechaInicio));
                command.Parameters.Add(NewInputParameter("@p_cCvePrei", SqlDbType.Char, dto.sCvePrei));
                command.Parameters.Add(NewInputParameter("@p_dHoraEntrada", SqlDbType.DateTime, dto.dHoraEntrada));
                command.Parameters.Add(NewInputParameter("@p_dHoraSalida", SqlDbType.DateTime, dto.dHoraSalida));
                command.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));
                // Same log layout as UPDATE_UNIDADES, prefixed with this procedure's name, with
                // culture-formatted dates and null placeholders.
                query = "usp_UpdateUnidadStockAlimDetalle " + "@p_iCapacidad = " + dto.iCapacidad + ", " + "@p_dFechaFinCiclo = " + dto.dFechaFinCiclo.ToShortDateString() + ", " + "@p_nCuota = " + dto.doCuota + ", " + "@p_cDirectora = " + (dto.sDirectora == null ? "null" : dto.sDirectora) + ", " + "@p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", " + "@p_cExtension = " + (dto.sExtension == null ? "null" : dto.sExtension) + ", " + "@p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) + ", " + "@p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", " + "@p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", " + "@p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", " + "@p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", " + "@p_cDomicilioFiscal = " + (dto.sDomicilioFiscal == null ? "null" : dto.sDomicilioFiscal) + ", " + "@p_cDescLocalidad = " + (dto.sDescLocalidad == null ? "null" : dto.sDescLocalidad) + ", " + "@p_cDescRegion = " + (dto.sDescRegion == null ? "null" : dto.sDescRegion) + ", " + "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", " + "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " + "@p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", " + "@p_cCvePresupuestal = " + (dto.sCvePresupuestal == null ? "null" : dto.sCvePresupuestal) + ", " + "@p_cCveSubdelegacion = " + (dto.sCveSubdelegacion == null ? "null" : dto.sCveSubdelegacion) + ", " + "@p_cCveLocalidad = " + (dto.sCveLocalidad == null ? "null" : dto.sCveLocalidad) + ", " + "@p_cRFC = " + (dto.sRFC == null ? "null" : dto.sRFC) + ", " + "@p_cNumeroGuia = " + (dto.sNumeroGuia == null ? "null" : dto.sNumeroGuia) + ", " + "@p_cCveUnidadSINDO = " + (dto.sCveUnidadSINDO == null ? "null" : dto.sCveUnidadSINDO) + ", " + "@p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", " + "@p_cUltimaSalaAse = " + (dto.sUltimaSalaAse == null ? "null" : dto.sUltimaSalaAse) + ", " + "@p_cUltimaSalaDRARONO = " + (dto.sUltimaSalaDRARONO == null ? "null" : dto.sUltimaSalaDRARONO) + ", " + "@p_cCveEsquema = " + (dto.sCveEsquema == null ? "null" : dto.sCveEsquema) + ", " + "@p_dFechaInicio = " + (!dto.dFechaInicio.HasValue ? "null" : dto.dFechaInicio.Value.ToShortDateString()) + ", " + "@p_cCvePrei = " + (dto.sCvePrei == null ? "null" : dto.sCvePrei) + ", " + "@p_dHoraEntrada = " + (!dto.dHoraEntrada.HasValue ? "null" : dto.dHoraEntrada.Value.ToShortDateString()) + ", " + "@p_dHoraSalida = " + (!dto.dHoraSalida.HasValue ? "null" : dto.dHoraSalida.Value.ToShortDateString()) + ", " + "@p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal);

                Boolean resultado = false;
                // Affected rows are not checked, so a call that changes nothing still counts as
                // success.
                var rowAfected = command.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException e)
            {
                CommonLogger.EscribeLog("UnidadDao - UPDATE_UNIDADES_STOCK_ALIMENTO_DETALLE : " + query + " | Error: " + e.Message);
                throw e;
            }
        }

        /// <summary>
        /// Calls the scalar function fValidaContinuidadServicio and converts its result with
        /// Convert.ToBoolean. A bit value of 1 gives true and 0 gives false. A null scalar gives
        /// false, while a DBNull result raises InvalidCastException, which the SqlException handler
        /// does not catch.
        /// </summary>
        public Boolean GET_VALIDA_CONTINUIDAD_SERVICIO()
        {
            string query = "";
            try
            {
                // SQL Server requires scalar user-defined functions to be called with their
                // schema, hence dbo, inside a SELECT run as text.
                SqlCommand command = this.GetNewCommand("Select dbo.fValidaContinuidadServicio()");

                command.CommandType = CommandType.Text;

                query = "Select dbo.fValidaContinuidadServicio()";

                return Convert.ToBoolean(command.ExecuteScalar());
            }
            catch (SqlException e)
            {
                // Logged with the function call text, then the SqlException is thrown again to the
                // caller.
                CommonLogger.EscribeLog("UnidadDao - GET_VALIDA_CONTINUIDAD_SERVICIO : " + query + " | Error: " + e.Message);
                throw e;
            }
        }
    }
}
