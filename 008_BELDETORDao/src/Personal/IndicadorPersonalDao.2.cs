/*
 * Runs the stored procedures behind staff attendance indicators: counting and inserting marks for
 * a CURP on a date, reading the recorded hour and daily totals, building monthly and per-block
 * reports, and reading and updating rows for synchronization. Each method gets a command from
 * AbstractDao through GetNewCommand and marks it as a stored procedure. It adds typed input
 * parameters taken from the DTO, executes the command, and maps any result set by column position.
 * Beside the parameters, each method also builds a readable text of the call, and that text is
 * used only in the log entry written when a SqlException occurs. The sync readers return the same
 * iConsecutivo, sCurp and dFecha values that UPDATE_INDICADORPERSONAL_SYNC takes as its
 * parameters.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.WebServices;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Holds no fields of its own, and each method creates a fresh command, so nothing carries over
    /// between calls except what the base class and the database keep.
    /// </summary>
    public class IndicadorPersonalDao : AbstractDao
    {
        #region "Constantes"
        /// <summary>
        /// Procedure names passed to GetNewCommand. SEARCH_INDICADOR_SYNC_ENV chooses its two
        /// procedure names inline rather than from this list.
        /// </summary>
        private const string SP_COUNT_INDICADOR_PERSONAL = "usp_IpeReadIndicadorPerCount";
        private const string SP_INSERT_INDICADOR_PERSONAL = "usp_IpeCreateIndicadorPer";
        private const string SP_SEARCH_PERSONAL_REPORTE_INDPER = "usp_IpeReadPersRptAsistencias";
        private const string SP_GET_HORA_BY_CURP = "usp_IpeReadIndicadorHoraCurp";
        private const string SP_GET_TOTAL_ENTRADAS_SALIDAS = "usp_IpeReadIndicadorTotalES";
        private const string SP_INSERT_INDICADOR_BLOQUE = "usp_IpeCreateIndPerBloque";
        private const string SP_SEARCH_INDICADORES_BLOQUE = "usp_IpeReadIndPersonalBloque";
        private const string SP_SEARCH_PERSONAL_ENVIO_INDPER = "usp_IpeReadPersRptEnvioAsistencias";
        private const string SP_SEARCH_PERSONAL_SYNC = "usp_ReadSyncIndicadorPersonal";
        private const string SP_UPDATE_PERSONAL_SYNC = "usp_UpdateSyncIndicadorPersonal";
        #endregion "Constantes"

        #region "Constructores"
        /// <summary>
        /// Hands the connection and transaction straight to AbstractDao. Nothing in this class
        /// commits, rolls back or closes them, so that stays with the caller.
        /// </summary>
        public IndicadorPersonalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
    : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion "Constructores"

        #region "Metodos publicos"
        /// <summary>
        /// Returns the scalar from usp_IpeReadIndicadorPerCount for one CURP and date.
        /// Convert.ToInt64 turns a null scalar, which is what comes back when the procedure returns
        /// no row, into 0. A DBNull first cell instead makes it throw InvalidCastException, which
        /// the catch below does not handle.
        /// </summary>
        public Int64 COUNT_INDICADOR_PERSONAL(IndicadorPersonalDto dto)
        {
            // Text used only for logging. It is never sent to the server, which receives the typed
            // parameters added to the command instead.
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_INDICADOR_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));

                // A null or empty CURP and a missing date are written as null. The date goes
                // through ToShortDateString, so its format follows the current culture, while the
                // parameter itself keeps the full DateTime including time.
                sQuery = "usp_IpeReadIndicadorPerCount " +
                    "@p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", " +
                    "@p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());

                Int64 retorno = 0;

                // The value is read from the first column of the first row only; any further rows
                // or columns are ignored.
                retorno = Convert.ToInt64(cmd.ExecuteScalar());

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - COUNT_INDICADOR_PERSONAL : " + sQuery + " | Error: " + e.Message);

                // Only SqlException reaches this catch. Any other exception passes up without a
                // log entry.
                throw e;
            }
        }

        /// <summary>
        /// Inserts one indicator (CURP, date, hour text) through usp_IpeCreateIndicadorPer. The
        /// affected-row count is not looked at, so the result is true whenever ExecuteNonQuery
        /// returns, and a failure shows up only as an exception.
        /// </summary>
        public Boolean INSERT_INDICADOR_PERSONAL(IndicadorPersonalDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_INDICADOR_PERSONAL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                // The hour travels as VarChar text rather than a time type, in whatever format the
                // DTO holds.
                cmd.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));

                sQuery = "usp_IpeCreateIndicadorPer " +
                    "@p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", " +
                    "@p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) + ", " +
                    "@p_cHora = " + (string.IsNullOrEmpty(dto.sHora) ? "null" : dto.sHora);

                Boolean retorno = false;

                cmd.ExecuteNonQuery();

                retorno = true;

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - INSERT_INDICADOR_PERSONAL : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }

        public List<IndicadorPersonalExtendedDto> SEARCH_PERSONAL_REPORTE_INDPER(IndicadorPersonalExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_REPORTE_INDPER);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cAnioMes", SqlDbType.VarChar, dto.sMesConsulta));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));

                sQuery = "usp_IpeReadPersRptAsistencias " +
                    "@p_cAnioMes = " + (string.IsNullOrEmpty(dto.sMesConsulta) ? "null" : dto.sMesConsulta) + ", " +
                    "@p_cCveNumeroSala = " + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala);

                List<IndicadorPersonalExtendedDto> retorno = new List<IndicadorPersonalExtendedDto>();

                SqlDataReader dr = cmd.ExecuteReader();

                // Fields are read by ordinal with a counter that restarts at 0 for each row, so
                // the procedure's column order must match these assignments. Column 0 is
                // sCveTurno, column 2 is siCveCategoria read with GetInt16, column 8 is dDia and
                // column 9 is sTipoAsistencia. Inserting or moving a column shifts every field
                // after it.
                while (dr.Read())
                {
                    IndicadorPersonalExtendedDto indPer;
                    int iCont = 0;

                    indPer = new IndicadorPersonalExtendedDto();
                    indPer.sCveTurno = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sDescTurno = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.siCveCategoria = Framework.Util.DBNullToNotNull.GetInt16(dr, iCont++);
                    indPer.sDescCategoria = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sCveNumeroSala = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sDescSala = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sCurp = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sNombreCompleto = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.dDia = Framework.Util.DBNullToNotNull.GetDateTime(dr, iCont++);
                    indPer.sTipoAsistencia = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    retorno.Add(indPer);
                }

                // Closing the reader releases the connection for the next command issued through
                // it.
                dr.Close();

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_PERSONAL_REPORTE_INDPER : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }

        /// <summary>
        /// Returns the hour recorded for a CURP on a date as text. Convert.ToString gives an empty
        /// string both when no row comes back and when the cell is NULL, so callers see those cases
        /// the same as an empty hour.
        /// </summary>
        public string GET_HORA_BY_CURP(IndicadorPersonalDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_HORA_BY_CURP);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));

                sQuery = "usp_IpeReadIndicadorHoraCurp " +
                    "@p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", " +
                    "@p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());

                string retorno = "";

                retorno = Convert.ToString(cmd.ExecuteScalar());

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - GET_HORA_BY_CURP : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }

        /// <summary>
        /// Reads a total from usp_IpeReadIndicadorTotalES filtered only by date, since no CURP is
        /// sent. As in COUNT_INDICADOR_PERSONAL, a missing row gives 0.
        /// </summary>
        public Int64 GET_TOTAL_ENTRADAS_SALIDAS(IndicadorPersonalDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_TOTAL_ENTRADAS_SALIDAS);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));

                sQuery = "usp_IpeReadIndicadorTotalES " +
                    "@p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString());

                Int64 retorno = 0;

                retorno = Convert.ToInt64(cmd.ExecuteScalar());

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - GET_TOTAL_ENTRADAS_SALIDAS : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }

        /// <summary>
        /// Same three parameters and the same true-unless-it-throws result as
        /// INSERT_INDICADOR_PERSONAL, but it calls usp_IpeCreateIndPerBloque. Of the extended DTO
        /// it reads only sCurp, dFecha and sHora.
        /// </summary>
        public Boolean INSERT_INDICADOR_BLOQUE(IndicadorPersonalExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_INDICADOR_BLOQUE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@p_cHora", SqlDbType.VarChar, dto.sHora));

                sQuery = "usp_IpeCreateIndPerBloque " +
                    "@p_cCurp = " + (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp) + ", " +
                    "@p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) + ", " +
                    "@p_cHora = " + (string.IsNullOrEmpty(dto.sHora) ? "null" : dto.sHora);

                Boolean retorno = false;

                cmd.ExecuteNonQuery();

                retorno = true;

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - INSERT_INDICADOR_BLOQUE : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }

        public List<IndicadorPersonalExtendedDto> SEARCH_INDICADORES_BLOQUE(IndicadorPersonalExtendedDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_INDICADORES_BLOQUE);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFecha));
                cmd.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                cmd.Parameters.Add(NewInputParameter("@p_CveTurno", SqlDbType.VarChar, dto.sCveTurno));

                sQuery = "usp_IpeReadIndPersonalBloque " +
                    "@p_dFecha = " + (!dto.dFecha.HasValue ? "null" : dto.dFecha.Value.ToShortDateString()) + ", " +
                    "@p_CveNumeroSala = " + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala) + ", " +
                    "@p_CveTurno = " + (string.IsNullOrEmpty(dto.sCveTurno) ? "null" : dto.sCveTurno);

                SqlDataReader dr = cmd.ExecuteReader();
                List<IndicadorPersonalExtendedDto> retorno = new List<IndicadorPersonalExtendedDto>();

                // Reads six columns by position: 0 is the name, 1 the CURP, 2 the entry hour, 3
                // the entry sequence (GetInt), 4 the exit hour and 5 the exit sequence. Each hour
                // is followed by its own sequence number, so a row with an entry but no exit still
                // fills all six fields through the DBNullToNotNull readers.
                while (dr.Read())
                {
                    IndicadorPersonalExtendedDto indPer;
                    int iCont = 0;

                    indPer = new IndicadorPersonalExtendedDto();
                    indPer.sNombreCompleto = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sCurp = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.sHoraEntrada = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.iSecEntrada = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    indPer.sHoraSalida = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    indPer.iSecSalida = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    retorno.Add(indPer);
                }

                dr.Close();

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_INDICADORES_BLOQUE : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }

        public List<PersonalEnvioExtendedDto> SEARCH_PERSONAL_ENVIO_INDPER(EnvioDocumentoDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_ENVIO_INDPER);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.Char, dto.sMesConsulta));

                sQuery = "usp_IpeReadPersRptEnvioAsistencias " +
                    "@p_cMesInfo = " + (string.IsNullOrEmpty(dto.sMesConsulta) ? "null" : dto.sMesConsulta);

                List<PersonalEnvioExtendedDto> retorno = new List<PersonalEnvioExtendedDto>();

                SqlDataReader dr = cmd.ExecuteReader();

                // Thirty columns are mapped by ordinal, 0 through 29, in exactly this order. For
                // example, column 17 is siCveEntidadFederativa and column 18 is siCveMunicipio,
                // both read with GetSmallInt. Category, contract state and status use GetInt16,
                // the entry and exit consecutives at 26 and 28 use GetInt, and a change in the
                // procedure's column list must be mirrored here.
                while (dr.Read())
                {
                    PersonalEnvioExtendedDto ip;
                    int iCont = 0;

                    ip = new PersonalEnvioExtendedDto();
                    ip.siCveCategoria = Framework.Util.DBNullToNotNull.GetInt16(dr, iCont++);
                    ip.sCveNumeroSala = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sNombreCompleto = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.dDia = Framework.Util.DBNullToNotNull.GetDateTime(dr, iCont++);
                    ip.sTipoAsistencia = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sCveTurno = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sCurp = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sNss = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sNombre = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sApellidoPaterno = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sApellidoMaterno = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sCveEstadoCivil = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sCalle = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sNumeroExterior = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sNumeroInterior = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sCodigoPostal = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sColonia = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.siCveEntidadFederativa = Framework.Util.DBNullToNotNull.GetSmallInt(dr, iCont++);
                    ip.siCveMunicipio = Framework.Util.DBNullToNotNull.GetSmallInt(dr, iCont++);
                    ip.sTelefono = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sTelefonoCelular = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sCorreoElectronico = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.siCveEstadoContrato = Framework.Util.DBNullToNotNull.GetInt16(dr, iCont++);
                    ip.siEstatus = Framework.Util.DBNullToNotNull.GetInt16(dr, iCont++);
                    ip.sCveNumeroSalaDia = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.sObservaciones = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.iConsecutivoEntrada = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    ip.sHoraEntrada = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    ip.iConsecutivoSalida = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    ip.sHoraSalida = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);

                    retorno.Add(ip);
                }

                dr.Close();

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_PERSONAL_ENVIO_INDPER : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
        }
        
        /// <summary>
        /// Reads indicator rows for synchronization and sends no parameters. Each row becomes an
        /// IndicadorPersonalDto carrying its consecutive, CURP, date, hour and the bEnviar and
        /// bEsManual flags.
        /// </summary>
        public List<IndicadorPersonalDto> SEARCH_INDICADOR_SYNC()
        {
            string sQuery = "";
            // The command is created before the try, so an exception at this point is not logged
            // by the catch below.
            SqlCommand cmd = GetNewCommand(SP_SEARCH_PERSONAL_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;

            // With no parameters, the log text is just the procedure name.
            sQuery = SP_SEARCH_PERSONAL_SYNC;
            SqlDataReader dr = null;
            try
            {
                dr = cmd.ExecuteReader();
                List<IndicadorPersonalDto> retorno = new List<IndicadorPersonalDto>();

                while (dr.Read())
                {
                    IndicadorPersonalDto dtoRet;
                    int iCont = 0;

                    dtoRet = new IndicadorPersonalDto();
                    // Six columns by ordinal: 0 iConsecutivo, 1 sCurp, 2 dFecha, 3 sHora, 4
                    // bEnviar, 5 bEsManual. SEARCH_INDICADOR_SYNC_ENV reads the same layout.
                    dtoRet.iConsecutivo = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    dtoRet.sCurp = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    dtoRet.dFecha = Framework.Util.DBNullToNotNull.GetDateTime(dr, iCont++);
                    dtoRet.sHora = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    dtoRet.bEnviar = Framework.Util.DBNullToNotNull.GetBool(dr, iCont++);
                    dtoRet.bEsManual = Framework.Util.DBNullToNotNull.GetBool(dr, iCont++);

                    retorno.Add(dtoRet);
                }

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_INDICADOR_SYNC : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
            finally
            {
                // The finally block runs on both return and exception, so the reader is released
                // either way. The IsClosed test skips the close when ExecuteReader never produced
                // a reader or it is already closed.
                if(dr != null && dr.IsClosed == false)
                    dr.Close();
            }

        }

        /// <summary>
        /// Same mapping and cleanup as SEARCH_INDICADOR_SYNC, but the procedure is chosen by
        /// estatus. A value of 1 selects usp_ReadSyncIndicadorPersonalBitacoraEnvios, and any other
        /// value, such as 0 or 2, selects usp_ReadSyncIndicadorPersonalEnv. Both procedures must
        /// return the six columns in the order read below.
        /// </summary>
        public List<IndicadorPersonalDto> SEARCH_INDICADOR_SYNC_ENV(int estatus)
        {
            string sQuery = "";
            string nombreSP = estatus == 1 ? "usp_ReadSyncIndicadorPersonalBitacoraEnvios" : "usp_ReadSyncIndicadorPersonalEnv";
            SqlCommand cmd = GetNewCommand(nombreSP);
            cmd.CommandType = CommandType.StoredProcedure;

            // The log text is whichever procedure name was chosen above.
            sQuery = nombreSP;
            SqlDataReader dr = null;
            try
            {
                dr = cmd.ExecuteReader();
                List<IndicadorPersonalDto> retorno = new List<IndicadorPersonalDto>();

                while (dr.Read())
                {
                    IndicadorPersonalDto dtoRet;
                    int iCont = 0;

                    dtoRet = new IndicadorPersonalDto();
                    dtoRet.iConsecutivo = Framework.Util.DBNullToNotNull.GetInt(dr, iCont++);
                    dtoRet.sCurp = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    dtoRet.dFecha = Framework.Util.DBNullToNotNull.GetDateTime(dr, iCont++);
                    dtoRet.sHora = Framework.Util.DBNullToNotNull.GetString(dr, iCont++);
                    dtoRet.bEnviar = Framework.Util.DBNullToNotNull.GetBool(dr, iCont++);
                    dtoRet.bEsManual = Framework.Util.DBNullToNotNull.GetBool(dr, iCont++);

                    retorno.Add(dtoRet);
                }

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - SEARCH_INDICADOR_SYNC : " + sQuery + " | Error: " + e.Message);

                throw e;
            }
            finally
            {
                if (dr != null && dr.IsClosed == false)
                    dr.Close();
            }

        }

        /// <summary>
        /// Sends iConsecutivo, CURP and date to usp_UpdateSyncIndicadorPersonal. It returns true
        /// whenever ExecuteNonQuery completes; the returned row count is stored but never compared,
        /// so an update that matches no row still yields true.
        /// </summary>
        public Boolean UPDATE_INDICADORPERSONAL_SYNC(IndicadorPersonalDto dto)
        {
            string sQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERSONAL_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@piConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));
                cmd.Parameters.Add(NewInputParameter("@pdFecha", SqlDbType.DateTime, dto.dFecha));

                sQuery = "usp_UpdateSyncIndicadorPersonal " +
                    "@piConsecutivo = " + ((object)dto.sCurp == null ? "null" : dto.iConsecutivo.ToString()) + ", " +
                    "@pcCurp = " + ((object)dto.sCurp == null ? "null" : dto.sCurp.ToString()) + ", " +
                    "@pdFecha = " + ((object)dto.sCurp == null ? "null" : dto.dFecha.ToString());

                Boolean retorno = false;

                var res = cmd.ExecuteNonQuery();                

                retorno = true;

                return retorno;
            }
            catch (SqlException e)
            {
                Framework.Logger.CommonLogger.EscribeLog("IndicadorPersonalDao - UPDATE_INDICADORPERSONAL_SYNC : " + sQuery + " | Error: " + e.Message);

                // Instead of rethrowing, the SqlException is replaced by a plain Exception whose
                // message repeats the logged text. Callers catching SqlException will not catch
                // it, and the original exception is not attached as an inner exception.
                throw new Exception("IndicadorPersonalDao - UPDATE_INDICADORPERSONAL_SYNC : " + sQuery + " | Error: " + e.Message);
            }
        }

        #endregion "Metodos publicos"
    }
}
