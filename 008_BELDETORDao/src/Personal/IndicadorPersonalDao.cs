/*
 * Runs the stored procedures for personnel indicator records: counting, inserting single and block
 * entries, reading a time value and a daily total, listing report, block and send rows, and
 * reading and updating sync rows. Each method gets a command from GetNewCommand by procedure name,
 * binds dto fields as input parameters, and executes it once. Alongside, each builds a readable
 * text form of the call, used only in the log line written when a SqlException is caught; other
 * exception types pass through without logging. SEARCH_INDICADOR_SYNC returns rows carrying
 * iConsecutivo, sCurp and dFecha, the same three values UPDATE_INDICADORPERSONAL_SYNC sends back.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    public class IndicadorPersonalDao : AbstractDao
    {
        #region SP_STATEMENTS

        /// <summary>
        /// Procedure names passed to GetNewCommand; most methods also repeat the literal name in
        /// their log text, so renaming a procedure means changing it in both places.
        /// </summary>
        private const string SP_COUNT_INDICADOR_PERSONAL = "usp_IpeReadIndicadorPerCount";
        private const string SP_INSERT_INDICADOR_PERSONAL = "usp_IpeCreateIndicadorPer";
        private const string SP_SEARCH_PERSONAL_REPORTE_INDPER = "usp_IpeReadPersRptAsistencias";
        private const string SP_GET_HORA_BY_CURP = "usp_IpeReadIndicadorHoraCurp";
        private const string SP_GET_TOTAL_ENTRADAS_SALIDAS = "usp_IpeReadIndicadorTotalES";
        private const string SP_INSERT_INDICADOR_BLOQUE = "usp_IpeCreateIndPerBloque";
        private const string SP_SEARCH_INDICADORES_BLOQUE = "usp_IpeReadIndPersonalBloque";
        private const string SP_SEARCH_PERSONAL_ENVIO_INDPER = "usp_IpeReadPersRptEnvioAsistencias";

        /// <summary>
        /// The sync pair: the read lists rows with no input, and the update receives the key fields
        /// of one of those rows.
        /// </summary>
        private const string SP_SEARCH_PERSONAL_SYNC = "usp_ReadSyncIndicadorPersonal";
        private const string SP_UPDATE_PERSONAL_SYNC = "usp_UpdateSyncIndicadorPersonal";
        #endregion SP_STATEMENTS

        #region :: Constructor ::
        /// <summary>
        /// Holds no state of its own; the connection and transaction go to AbstractDao, and every
        /// command in this class is created through the base GetNewCommand.
        /// </summary>
        public IndicadorPersonalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) :
            base(sqlConnection, sqlTransaction)
        {
        }

        #endregion :: Constructor ::

        /// <summary>
        /// Returns the scalar from the count procedure for one CURP and date, as a long. If the
        /// procedure returns no rows, ExecuteScalar yields null and Convert.ToInt64 gives 0; a
        /// DBNull scalar would instead throw InvalidCastException, which this catch does not
        /// handle.
        /// </summary>
        public long COUNT_INDICADOR_PERSONAL(IndicadorPersonalDto dto)
        {
            // Declared before the try so the catch can log it; it is still empty in the log if the
            // exception comes before it is assigned.
            string sQuerySQL = string.Empty;
            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_COUNT_INDICADOR_PERSONAL);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp)); 
                sqlCmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha)); 
                

                // Log text only, never executed, because the command uses the bound parameters;
                // e.g. sCurp "X" and a null dFecha give "usp_IpeReadIndicadorPerCount @p_cCurp =
                // X, @p_dFecha = null". The date prints in the current culture's short date
                // format, without the time part.
                sQuerySQL = "usp_IpeReadIndicadorPerCount @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString());

                Int64 returned = 0;
                returned = Convert.ToInt64(sqlCmd.ExecuteScalar());
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - COUNT_INDICADOR_PERSONAL : " + sQuerySQL + " | Error: " + Sqle.Message);
                // Rethrows the caught exception after logging, so callers still receive a
                // SqlException.
                throw Sqle;
            }
        }

        /// <summary>
        /// Inserts one indicator row from CURP, date and time text. Returns true whenever the
        /// procedure runs without error; a SqlException is logged and rethrown, so false is never
        /// returned and failure reaches callers only as the exception.
        /// </summary>
        public bool INSERT_INDICADOR_PERSONAL(IndicadorPersonalDto dto)
        {
            string sQuerySQL = string.Empty;
            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_INSERT_INDICADOR_PERSONAL);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                // sHora is bound as VarChar text, not a time type, so its format is whatever the
                // caller placed in the dto.
                sqlCmd.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));

                sQuerySQL = "usp_IpeCreateIndicadorPer @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString()) + 
                    ", @p_cHora = " + (string.IsNullOrEmpty(dto.sHora) ? "null" : dto.sHora);

                bool returned = false;
                sqlCmd.ExecuteNonQuery();

                returned = true;
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - INSERT_INDICADOR_PERSONAL : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Reads report rows for one month value and room key. Columns are read by position in the
        /// order the initializer lists them, from sCveTurno to sTipoAsistencia, so adding or
        /// reordering a column in the procedure shifts every later field.
        /// </summary>
        public List<IndicadorPersonalExtendedDto> SEARCH_PERSONAL_REPORTE_INDPER(IndicadorPersonalExtendedDto dto)
        {
            string sQuerySQL = string.Empty;

            try
            {

                SqlCommand sqlCmd = GetNewCommand(SP_SEARCH_PERSONAL_REPORTE_INDPER);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                // sMesConsulta is sent as @p_cAnioMes; its expected format is set by the procedure
                // and is not checked here.
                sqlCmd.Parameters.Add(NewInputParameter("@p_cAnioMes", SqlDbType.VarChar, dto.sMesConsulta));                
                sqlCmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                sQuerySQL = "usp_IpeReadPersRptAsistencias @p_cAnioMes = " + (string.IsNullOrEmpty(dto.sMesConsulta) ? "null" : dto.sMesConsulta) +
                    ", @p_cCveNumeroSala = " + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala);

                // A result set with no rows yields an empty list, not null.
                List<IndicadorPersonalExtendedDto> listReturn = new List<IndicadorPersonalExtendedDto>();

                SqlDataReader reader = sqlCmd.ExecuteReader();

                while (reader.Read())
                {
                    // Reset for each row so each record starts at column 0; the index++ calls work
                    // because C# evaluates object initializer members in the order written.
                    int index = 0;

                    var dtoTemporal = new IndicadorPersonalExtendedDto
                    {
                        sCveTurno = DBNullToNotNull.GetString(reader, index++),
                        sDescTurno = DBNullToNotNull.GetString(reader, index++),
                        siCveCategoria = DBNullToNotNull.GetInt16(reader, index++),
                        sDescCategoria = DBNullToNotNull.GetString(reader, index++),
                        sCveNumeroSala = DBNullToNotNull.GetString(reader, index++),
                        sDescSala = DBNullToNotNull.GetString(reader, index++),
                        sCurp = DBNullToNotNull.GetString(reader, index++),
                        sNombreCompleto = DBNullToNotNull.GetString(reader, index++),
                        dDia = DBNullToNotNull.GetDateTime(reader, index++),
                        sTipoAsistencia = DBNullToNotNull.GetString(reader, index++)   
                    };

                    listReturn.Add(dtoTemporal);
                }

                // Closing the reader frees the connection for the next command, since a
                // SqlConnection allows one open reader at a time unless multiple active result
                // sets are enabled.
                reader.Close();

                return listReturn;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_PERSONAL_REPORTE_INDPER : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Returns the first column of the first row for a CURP and date as a string. No rows and a
        /// DBNull value both come back as an empty string through Convert.ToString, so callers
        /// cannot tell them apart from an empty stored value.
        /// </summary>
        public string GET_HORA_BY_CURP(IndicadorPersonalDto dto)
        {
            string sQuerySQL = string.Empty;
            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_GET_HORA_BY_CURP);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));


                sQuerySQL = "usp_IpeReadIndicadorHoraCurp @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString());

                string returned = "";
                returned = Convert.ToString(sqlCmd.ExecuteScalar());
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - GET_HORA_BY_CURP : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Takes only the date. As in COUNT_INDICADOR_PERSONAL, no rows gives 0 and a DBNull scalar
        /// throws InvalidCastException.
        /// </summary>
        public Int64 GET_TOTAL_ENTRADAS_SALIDAS(IndicadorPersonalDto dto)
        {
            string sQuerySQL = string.Empty;
            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_GET_TOTAL_ENTRADAS_SALIDAS);
                sqlCmd.CommandType = CommandType.StoredProcedure;
                
                sqlCmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));


                sQuerySQL = "usp_IpeReadIndicadorTotalES @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString());

                Int64 returned = 0;
                returned = Convert.ToInt64(sqlCmd.ExecuteScalar());
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - GET_TOTAL_ENTRADAS_SALIDAS : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Same parameters and flow as INSERT_INDICADOR_PERSONAL but calls the block procedure with
        /// the extended dto; returns true on success and rethrows on failure.
        /// </summary>
        public bool INSERT_INDICADOR_BLOQUE(IndicadorPersonalExtendedDto dto)
        {
            string sQuerySQL = string.Empty;
            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_INSERT_INDICADOR_BLOQUE);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                sqlCmd.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));

                sQuerySQL = "usp_IpeCreateIndPerBloque @p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) +
                    ", @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString()) +
                    ", @p_cHora = " + (string.IsNullOrEmpty(dto.sHora) ? "null" : dto.sHora);

                bool returned = false;
                sqlCmd.ExecuteNonQuery();

                returned = true;
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - INSERT_INDICADOR_BLOQUE : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Lists block rows for a date, room key and sCveTurno. Each row gives sNombreCompleto,
        /// sCurp, then entry time and sequence, then exit time and sequence, read by position.
        /// </summary>
        public List<IndicadorPersonalExtendedDto> SEARCH_INDICADORES_BLOQUE(IndicadorPersonalExtendedDto dto)
        {
            string sQuerySQL = string.Empty;

            try
            {
                var listReturn = new List<IndicadorPersonalExtendedDto>();

                SqlCommand sqlCmd = GetNewCommand(SP_SEARCH_INDICADORES_BLOQUE);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                sqlCmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                // Parameter names here are @p_CveNumeroSala and @p_CveTurno, spelled differently
                // from the @p_c names elsewhere; they must match the procedure's declared names
                // exactly.
                sqlCmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCmd.Parameters.Add(NewInputParameter("@p_CveTurno", SqlDbType.VarChar, dto.sCveTurno));

                sQuerySQL = "usp_IpeReadIndPersonalBloque @p_dFecha = " + ((dto.dFecha == null) ? "null" : dto.dFecha.Value.ToShortDateString()) +                     
                    ", @p_CveNumeroSala = " + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala) +
                    ", @p_CveTurno = " + (string.IsNullOrEmpty(dto.sCveTurno) ? "null" : dto.sCveTurno);

                SqlDataReader reader = sqlCmd.ExecuteReader();

                while (reader.Read())
                {
                    // Reset to 0 for each row; the six positional reads need at least six columns
                    // in the result set.
                    short idx = 0;
                    var dtoTemporal = new IndicadorPersonalExtendedDto
                    {
                        sNombreCompleto = DBNullToNotNull.GetString(reader, idx++),
                        sCurp = DBNullToNotNull.GetString(reader, idx++),
                        sHoraEntrada = DBNullToNotNull.GetString(reader, idx++),
                        iSecEntrada = DBNullToNotNull.GetInt(reader, idx++),
                        sHoraSalida = DBNullToNotNull.GetString(reader, idx++),
                        iSecSalida = DBNullToNotNull.GetInt(reader, idx++),
                    };
                    listReturn.Add(dtoTemporal);
                }
                reader.Close();
                return listReturn;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_INDICADORES_BLOQUE : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Reads send rows for one month: thirty columns per row, read strictly by position from
        /// siCveCategoria to sHoraSalida into PersonalEnvioExtendedDto.
        /// </summary>
        public List<PersonalEnvioExtendedDto> SEARCH_PERSONAL_ENVIO_INDPER(EnvioDocumentoDto dto)
        {
            string sQuerySQL = string.Empty;

            try
            {

                SqlCommand sqlCmd = GetNewCommand(SP_SEARCH_PERSONAL_ENVIO_INDPER);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                // Only sMesConsulta of the EnvioDocumentoDto is used, bound as Char to
                // @p_cMesInfo.
                sqlCmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.Char, dto.sMesConsulta));

                sQuerySQL = "usp_IpeReadPersRptEnvioAsistencias @p_cMesInfo = " + (string.IsNullOrEmpty(dto.sMesConsulta) ? "null" : dto.sMesConsulta);

                List<PersonalEnvioExtendedDto> listReturn = new List<PersonalEnvioExtendedDto>();

                SqlDataReader reader = sqlCmd.ExecuteReader();

                while (reader.Read())
                {
                    short index = 0;

                    // The field order mirrors the column order, and the first columns appear in a
                    // different order than in SEARCH_PERSONAL_REPORTE_INDPER; inserting a column
                    // in the procedure needs a matching line at the same place here, or every
                    // later field reads its neighbour's value or fails on type.
                    var dtoTemporal = new PersonalEnvioExtendedDto()
                    {
                        siCveCategoria = DBNullToNotNull.GetInt16(reader, index++),
                        sCveNumeroSala = DBNullToNotNull.GetString(reader, index++),
                        sNombreCompleto = DBNullToNotNull.GetString(reader, index++),
                        dDia = DBNullToNotNull.GetDateTime(reader, index++),
                        sTipoAsistencia = DBNullToNotNull.GetString(reader, index++),
                        sCveTurno = DBNullToNotNull.GetString(reader, index++),
                        sCurp = DBNullToNotNull.GetString(reader, index++),
                        sNss = DBNullToNotNull.GetString(reader, index++),
                        sNombre = DBNullToNotNull.GetString(reader, index++),
                        sApellidoPaterno = DBNullToNotNull.GetString(reader, index++),
                        sApellidoMaterno = DBNullToNotNull.GetString(reader, index++),
                        sCveEstadoCivil = DBNullToNotNull.GetString(reader, index++),
                        sCalle = DBNullToNotNull.GetString(reader, index++),
                        sNumeroExterior = DBNullToNotNull.GetString(reader, index++),
                        sNumeroInterior = DBNullToNotNull.GetString(reader, index++),
                        sCodigoPostal = DBNullToNotNull.GetString(reader, index++),
                        sColonia = DBNullToNotNull.GetString(reader, index++),
                        siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, index++),
                        siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, index++),
                        sTelefono = DBNullToNotNull.GetString(reader, index++),
                        sTelefonoCelular = DBNullToNotNull.GetString(reader, index++),
                        sCorreoElectronico = DBNullToNotNull.GetString(reader, index++),
                        siCveEstadoContrato = DBNullToNotNull.GetInt16(reader, index++),
                        siEstatus = DBNullToNotNull.GetInt16(reader, index++),
                        sCveNumeroSalaDia = DBNullToNotNull.GetString(reader, index++),
                        sObservaciones = DBNullToNotNull.GetString(reader, index++),
                        iConsecutivoEntrada = DBNullToNotNull.GetInt(reader, index++),
                        sHoraEntrada = DBNullToNotNull.GetString(reader, index++),
                        iConsecutivoSalida = DBNullToNotNull.GetInt(reader, index++),
                        sHoraSalida = DBNullToNotNull.GetString(reader, index++),
                    };

                    listReturn.Add(dtoTemporal);
                }

                reader.Close();

                return listReturn;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_PERSONAL_ENVIO_INDPER : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw Sqle;
            }
        }

        /// <summary>
        /// Descripción: Metodo que obtiene los registros de Indicadores de Personal
        /// </summary>
        /// <returns>Lista de indicadores de personal</returns>
        public List<IndicadorPersonalDto> SEARCH_INDICADOR_SYNC()
        {
            string sQuerySQL = string.Empty;

            try
            {

                // Sends no parameters, so the procedure alone decides which rows come back.
                SqlCommand sqlCmd = GetNewCommand(SP_SEARCH_PERSONAL_SYNC);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                // The log text is only the procedure name, since there are no parameters to show.
                sQuerySQL =  SP_SEARCH_PERSONAL_SYNC;

                SqlDataReader reader = sqlCmd.ExecuteReader();

                List<IndicadorPersonalDto> listReturn = new List<IndicadorPersonalDto>();

                while (reader.Read())
                { 
                    int index = 0;

                    // Six columns by position; bEnviar and bEsManual are read as booleans.
                    var dtoTemporal = new IndicadorPersonalDto()
                    {
                        iConsecutivo = DBNullToNotNull.GetInt(reader,index++),
                        sCurp = DBNullToNotNull.GetString(reader, index++),
                        dFecha = DBNullToNotNull.GetDateTime(reader, index++),
                        sHora = DBNullToNotNull.GetString(reader, index++),
                        bEnviar = DBNullToNotNull.GetBool(reader, index++),
                        bEsManual = DBNullToNotNull.GetBool(reader, index++)
                    };

                    listReturn.Add(dtoTemporal);
                }

                reader.Close();
                return listReturn;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_INDICADOR_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
                // Unlike the methods above, the SqlException is replaced by a plain Exception
                // carrying the same text, so an upstream catch for SqlException will not see it.
                throw new Exception("IndicadorPersonalDao - SEARCH_INDICADOR_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
            }
        }

        /// <summary>
        /// Descripción: Actualiza la sincronización de un indicador de personal
        /// </summary>
        /// <returns>booleano true o false</returns>
        public bool UPDATE_INDICADORPERSONAL_SYNC(IndicadorPersonalDto dto)
        {
            string sQuerySQL = string.Empty;

            try
            {
                SqlCommand sqlCmd = GetNewCommand(SP_UPDATE_PERSONAL_SYNC);
                sqlCmd.CommandType = CommandType.StoredProcedure;

                // The three values identify a row as returned by SEARCH_INDICADOR_SYNC.
                sqlCmd.Parameters.Add(NewInputParameter("@piConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                sqlCmd.Parameters.Add(NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp)); 
                sqlCmd.Parameters.Add(NewInputParameter("@pdFecha", SqlDbType.DateTime, dto.dFecha));

                // Log text only; every value prints as null when sCurp is null, otherwise
                // iConsecutivo, sCurp and dFecha print through ToString in the current culture.
                sQuerySQL = "usp_UpdateSyncIndicadorPersonal @piConsecutivo = " + (dto.sCurp == null ? "null" : dto.iConsecutivo.ToString()) +
                    ", @pcCurp = " + (dto.sCurp == null ? "null" : dto.sCurp.ToString()) +
                    ", @pdFecha = " + (dto.sCurp == null ? "null" : dto.dFecha.ToString());

                bool returned = false;
                // The affected row count is not used, so true is returned whenever the call
                // completes, including when zero rows changed.
                int rowsAffected = sqlCmd.ExecuteNonQuery();
                returned = true;
                return returned;
            }
            catch (SqlException Sqle)
            {
                CommonLogger.EscribeLog("IndicadorPersonalDao - UPDATE_INDICADORPERSONAL_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
                throw new Exception("IndicadorPersonalDao - UPDATE_INDICADORPERSONAL_SYNC : " + sQuerySQL + " | Error: " + Sqle.Message);
            }
        }
    }
}
