/*
 * Runs the stored procedures for baja records, keyed by the CURP value in sCURPNino, as
 * data-access methods. Each method gets a command from the base class through GetNewCommand and
 * binds values from a BajaDto, a BajaExtendedDto or a plain CURP string. It then runs the command
 * in one of four ways: as a scalar, as a non-query with an output value, as a reader mapped by
 * column position, or as a plain non-query. The connection and transaction given to the
 * constructor go to AbstractDao, and this class keeps no state of its own between calls, so
 * callers decide the order of calls. Before executing, each method except
 * SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES builds a text form of the call. When a SqlException occurs,
 * that text goes to CommonLogger together with the server message before the error is rethrown.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao
{
    // CU 1.30
    // CU 2.2.14.2.20
    public class BajasDao : AbstractDao
    {
        // Constantes
        private const string SP_REVISA_ULTIMA_BAJA = "usp_ReadNinoBajaRevisa";
        /// <summary>
        /// Each constant names one stored procedure and is used twice: as the command text given to
        /// GetNewCommand and as the first word of the log text. Renaming a constant therefore
        /// changes both the call and what the log shows.
        /// </summary>
        private const string SP_GET_ULTIMA_BAJA = "usp_ReadBajaExistencia";
        private const string SP_SEARCH_CONSULTA_BAJAS = "usp_ReadConsultabaja";
        private const string SP_COUNT_REVISA_BAJA_DEFINITIVA = "usp_ReadBajaDefinitiva";
        private const string SP_COUNT_REVISA_INTERVALO_BAJA = "usp_ReadBajaIntervalo";
        private const string SP_VALIDA_BAJA_X_SALA_Y_TIPO_BAJA = "usp_ReadObtenSalaNinoMotivoBaja";
        private const string SP_GET_CONSECUTIVO_BAJA = "usp_ReadBajaCons";
        private const string SP_VALIDA_MOTIVO_BAJA = "usp_ReadValidaBajaXLimiteEdad";
        private const string SP_COUNT_ASISTENCIAS = "usp_ReadAsistenciaCount";
        private const string SP_COUNT_JUSTIFICACIONES = "usp_ReadJustificacionesCount";
        private const string SP_INSERT_BAJA = "usp_CreateBaja";
        private const string SP_EXISTE_BAJA_POSTERIOR = "usp_ReadNinoBaja";
        private const string SP_GET_MAX_FECHA_BAJA = "usp_ReadBajaMax";
        private const string SP_UPDATE_BAJA = "usp_UpdateBaja";
        private const string SP_SEARCH_REPORTE_BAJAS = "usp_ReadMuestraBaja";
        private const string SP_SEARCH_BAJAS_BY_MES_ESTATUS = "usp_ReadBajaMesEst";
        private const string SP_SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE = "usp_ReadBajasXLimiteEdadCierre";
        private const string SP_SEARCH_BAJAS_X_FALTAS_CIERRE = "usp_ReadprocBajasPorFaltasMesCierre";
        private const string SP_APLICA_BAJAS_TEMPORALES = "usp_UpdateAplicaBajaTemporal";
        private const string SP_VERIFICA_BAJAS_TEMPORALES = "usp_ReadBajaCount";
        private const string SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS = "usp_ReadprocGeneraBajasPorFaltas";
        private const string SP_SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES = "usp_ReadMovivientoDiaNoLaborable";
        private const string SP_SEARCH_BAJAS_SYNC = "usp_ReadSyncBajas";
        private const string SP_UPDATE_BAJA_SYNC = "usp_UpdateSyncBajas";

        // TAREA 036 Se ocupa nuevo SP para consultar si existen bajas por pérdida de derechos
        private const string SP_READ_OBTIENE_BAJAS_PERDIDA_DERECHOS = "usp_InscripcionReadBajaPorPerdidaDeDerechos";


        /// <summary>
        /// Only forwards the connection and transaction to AbstractDao; no fields are added here,
        /// so everything a call depends on lives in the base class and in the argument passed to
        /// each method.
        /// </summary>
        public BajasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
                : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Sends the CURP and baja date to SP_REVISA_ULTIMA_BAJA and returns the single value the
        /// procedure selects, as Int64; what that number means is decided by the caller.
        /// </summary>
        public Int64 COUNT_REVISA_ULTIMA_BAJA(Dto.BajaDto dto)
        {
            // Declared outside the try so the catch block can put it into the log line; it is
            // filled in only after every parameter has been added.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_REVISA_ULTIMA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                // dFechaBaja is a nullable date handed to NewInputParameter unchanged; how a
                // missing date is sent depends on that base helper, while the log text writes the
                // word null for it.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));

                // Para la bitácora
                psQuery = $"{SP_REVISA_ULTIMA_BAJA} " +
                            "@p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 lResultado = 0;
                // Convert.ToInt64 turns a null scalar (no row returned) into 0, whereas a DBNull
                // in the first column raises InvalidCastException, which is not a SqlException and
                // so passes to the caller without a log entry.
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                // Writes the method name, the rebuilt call text and the server message, then
                // rethrows the same exception object to the caller.
                CommonLogger.EscribeLog($"BajasDao - COUNT_REVISA_ULTIMA_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Returns a new BajaDto whose only filled field is dFechaBaja when the procedure yields
        /// exactly one row, and null for any other row count.
        /// </summary>
        public Dto.BajaDto GET_ULTIMA_BAJA(Dto.BajaDto dto)
        {
            String psQuery = String.Empty;
            try
            {
                BajaDto psBajaDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_ULTIMA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_CurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));

                // Para la bitácora
                psQuery = $"{SP_GET_ULTIMA_BAJA} " +
                            "@p_CurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int32 liExistencias = 0;
                // The reader is drained completely before the row count is judged, so a second row
                // is detected instead of being ignored.
                SqlDataReader reader = cmd.ExecuteReader();

                // A single dto is reused for every row, so after several rows it holds the last
                // row's date; that case is discarded below.
                BajaDto psBajaReadedDto = new BajaDto();

                while (reader.Read())
                {
                    // Reset on every row; only column 0 is read, so the procedure's first column
                    // must be the baja date.
                    Int32 liPosiciones = 0;
                    psBajaReadedDto.dFechaBaja = DBNullToNotNull.GetDateTime(reader, liPosiciones++);

                    liExistencias++;
                }
                // Closed before returning; the connection cannot run another command while this
                // reader is open unless multiple active result sets are enabled.
                reader.Close();

                // Si existe siempre debe de ser 1
                psBajaDto = (liExistencias == 1) ? psBajaReadedDto : null;

                // Example: no rows leaves liExistencias at 0 and returns null; two rows give 2 and
                // also return null, even though the dto then holds the second row's date.
                return psBajaDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - GET_ULTIMA_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Lists every baja the procedure returns for one CURP, reading eleven columns per row by
        /// position; an empty result gives an empty list, never null.
        /// </summary>
        public List<Dto.Bajas.BajaExtendedDto> SEARCH_CONSULTA_BAJAS(Dto.BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_CONSULTA_BAJAS);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                // Para la bitácora
                psQuery = $"{SP_SEARCH_CONSULTA_BAJAS} " +
                            "@p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

                while (lector.Read())
                {
                    BajaExtendedDto baja;
                    // The ordinal i counts up through the columns, so the assignments below must
                    // keep the same order as the procedure's select list; adding or removing one
                    // line shifts every later field.
                    int i = 0;
                    baja = new BajaExtendedDto();

                    baja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionSala = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaReingreso = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionTipoBaja = DBNullToNotNull.GetString(lector, i++);
                    baja.sDescripcionMotivo = DBNullToNotNull.GetString(lector, i++);
                    baja.sCveTipoBaja = DBNullToNotNull.GetString(lector, i++);
                    baja.sCveMotivoBaja = DBNullToNotNull.GetString(lector, i++);
                    baja.sObservaciones = DBNullToNotNull.GetString(lector, i++);
                    // dFechaBajaSINDO and iConsecutivo are the tenth and eleventh columns, read
                    // with i at 9 and 10.
                    baja.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.iConsecutivo = DBNullToNotNull.GetInt(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_CONSULTA_BAJAS : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Sends only the CURP, with no date, unlike COUNT_REVISA_ULTIMA_BAJA and
        /// COUNT_REVISA_INTERVALO_BAJA; the scalar comes back as Int64, and no row gives 0.
        /// </summary>
        public Int64 COUNT_REVISA_BAJA_DEFINITIVA(Dto.BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_REVISA_BAJA_DEFINITIVA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                // Para la bitácora
                psQuery = $"{SP_COUNT_REVISA_BAJA_DEFINITIVA} " +
                            "@p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 lResultado = 0;
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - COUNT_REVISA_BAJA_DEFINITIVA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Sends the CURP and baja date and returns the procedure's scalar as Int64, with a null
        /// result becoming 0 through Convert.ToInt64.
        /// </summary>
        public Int64 COUNT_REVISA_INTERVALO_BAJA(Dto.BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_REVISA_INTERVALO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dfechabaja", SqlDbType.DateTime, dto.dFechaBaja));

                // Para la bitácora
                psQuery = $"{SP_COUNT_REVISA_INTERVALO_BAJA} " +
                            "@p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_dfechabaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 lResultado = 0;
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - COUNT_REVISA_INTERVALO_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Reads the scalar the procedure selects for the CURP and returns it as Int64; this method
        /// only reads and writes nothing.
        /// </summary>
        public Int64 GET_CONSECUTIVO_BAJA(Dto.BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_GET_CONSECUTIVO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Para la bitácora
                psQuery = $"{SP_GET_CONSECUTIVO_BAJA} " +
                            "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 lResultado = 0;
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - GET_CONSECUTIVO_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        public String VALIDA_MOTIVO_BAJA(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_VALIDA_MOTIVO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMotivoBajaNino", SqlDbType.VarChar, dto.sCveMotivoBaja));
                // The output parameter is declared with size 10, so the text returned through it
                // is limited to 10 characters.
                SqlParameter pMotivoBaja = new SqlParameter("@p_cMotivoBaja", SqlDbType.VarChar, 10);
                pMotivoBaja.Direction = ParameterDirection.Output;
                cmd.Parameters.Add(pMotivoBaja);

                // Para la bitácora
                psQuery = $"{SP_VALIDA_MOTIVO_BAJA} " +
                            "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_cMotivoBajaNino = " + (dto.sCveMotivoBaja == null ? "null" : dto.sCveMotivoBaja);

                // Output parameters are filled only once the command has run, so Value has to be
                // read after ExecuteNonQuery and never before.
                Int32 liResultado = cmd.ExecuteNonQuery();
                String psResult = pMotivoBaja.Value.ToString();


                return psResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - VALIDA_MOTIVO_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// The procedure's scalar is converted to Boolean here; the baja date goes as text rather
        /// than as a DateTime parameter.
        /// </summary>
        public Boolean VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(Dto.BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_VALIDA_BAJA_X_SALA_Y_TIPO_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Ps_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The nullable date is formatted with Microsoft.VisualBasic.Strings.Format and
                // Constants.sFormatoFechaIdiomaServidor and sent as VarChar; the log text repeats
                // the same formatting, so the logged value matches the sent one whenever a date is
                // present.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pd_FechaBaja", SqlDbType.VarChar, (string)Microsoft.VisualBasic.Strings.Format(dto.dFechaBaja, Constants.sFormatoFechaIdiomaServidor)));

                // Para la bitácora
                psQuery = $"{SP_VALIDA_BAJA_X_SALA_Y_TIPO_BAJA} " +
                            "@Ps_CURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@Pd_FechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : ((string)Microsoft.VisualBasic.Strings.Format(dto.dFechaBaja, Constants.sFormatoFechaIdiomaServidor)));

                Boolean lResultado = false;
                // Convert.ToBoolean gives true for a nonzero numeric scalar, parses a text scalar
                // only when it reads true or false, and turns a null scalar (no row) into false.
                lResultado = Convert.ToBoolean(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - VALIDA_BAJA_X_SALA_Y_TIPO_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        // METODOS PARA LA LIBERACION DE BAJAS

        public Int64 COUNT_ASISTENCIAS(BajaDto dto)
        {
            // The dto's baja date travels as the general @p_dFecha parameter, next to the CURP;
            // the scalar is returned as Int64, and no row gives 0.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_ASISTENCIAS);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFechaBaja));

                // Para la bitácora
                psQuery = $"{SP_COUNT_ASISTENCIAS} " +
                            "@p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_dFecha = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 lResultado = 0;
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - COUNT_ASISTENCIAS : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        public Int64 COUNT_JUSTIFICACIONES(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_JUSTIFICACIONES);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFecha", SqlDbType.DateTime, dto.dFechaBaja));

                // Para la bitácora
                psQuery = $"{SP_COUNT_JUSTIFICACIONES} " +
                            "@p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_dFecha = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString());

                Int64 lResultado = 0;
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - COUNT_JUSTIFICACIONES : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Inserts one baja built from six dto fields; iConsecutivo is sent exactly as the caller
        /// set it, so this method computes no number itself.
        /// </summary>
        public Boolean INSERT_BAJA(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;


                // Called without the AbstractDao prefix, NewInputParameter resolves to the same
                // inherited helper the other methods call by qualified name.
                cmd.Parameters.Add(NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cCveMotivoBaja", SqlDbType.VarChar, dto.sCveMotivoBaja));
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                // Para la bitácora
                psQuery = $"{SP_INSERT_BAJA} " +
                            "@p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) + ", " +
                            "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString()) + ", " +
                            "@p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja) + ", " +
                            "@p_cCveMotivoBaja = " + (dto.sCveMotivoBaja == null ? "null" : dto.sCveMotivoBaja) + ", " +
                            "@p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones);

                // The flag turns true only after ExecuteNonQuery returns, and the rows-affected
                // count is not checked; a SqlException skips the return, so the method either
                // returns true or throws.
                Boolean lResult = false;
                cmd.ExecuteNonQuery();
                lResult = true;

                return lResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - INSERT_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Sends only the CURP and returns the procedure's scalar as Int64, with a missing row
        /// giving 0.
        /// </summary>
        public Int64 COUNT_EXISTE_BAJA_POSTERIOR(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_EXISTE_BAJA_POSTERIOR);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                // Para la bitácora
                psQuery = $"{SP_EXISTE_BAJA_POSTERIOR} " +
                            "@p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 lResultado = 0;
                lResultado = Convert.ToInt64(cmd.ExecuteScalar());

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - COUNT_EXISTE_BAJA_POSTERIOR : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Same single-row pattern as GET_ULTIMA_BAJA but keyed by CURP alone: it returns a BajaDto
        /// carrying column 0 as dFechaBaja when exactly one row comes back, otherwise null.
        /// </summary>
        public BajaDto GET_MAX_FECHA_BAJA(BajaDto dto)
        {
            String psQuery = String.Empty;
            try
            {
                BajaDto psBajaDto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_MAX_FECHA_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                // Para la bitácora
                psQuery = $"{SP_GET_MAX_FECHA_BAJA} " +
                            "@p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int32 liExistencias = 0;
                var reader = cmd.ExecuteReader();

                BajaDto psBajaReadedDto = new BajaDto();

                while (reader.Read())
                {
                    Int32 liPosiciones = 0;
                    // Only the first column of each row is read, so the procedure may return more
                    // columns as long as the date stays first.
                    psBajaReadedDto.dFechaBaja = DBNullToNotNull.GetDateTime(reader, liPosiciones++);

                    liExistencias++;
                }
                reader.Close();

                // Si existe siempre debe de ser 1
                psBajaDto = (liExistencias == 1) ? psBajaReadedDto : null;

                return psBajaDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - GET_MAX_FECHA_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Builds the report list for a date range and a tipo key; both ends of the range go as
        /// formatted text, as in VALIDA_BAJA_X_SALA_Y_TIPO_BAJA, and each row maps eleven columns
        /// by position.
        /// </summary>
        public List<Dto.Bajas.BajaExtendedDto> SEARCH_REPORTE_BAJAS(BajaExtendedDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_REPORTE_BAJAS);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cFechaBajaInicio", SqlDbType.VarChar, (string)Microsoft.VisualBasic.Strings.Format(dto.dFechaInicio, Constants.sFormatoFechaIdiomaServidor)));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cFechaBajaFinal", SqlDbType.VarChar, (string)Microsoft.VisualBasic.Strings.Format(dto.dFechaFin, Constants.sFormatoFechaIdiomaServidor)));
                // sCveTipoBaja is passed unchanged, so a null key reaches NewInputParameter as
                // null, and the log shows the word null.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));


                // Para la bitácora
                psQuery = $"{SP_SEARCH_REPORTE_BAJAS} " +
                            "@p_cFechaBajaInicio = " + (!dto.dFechaInicio.HasValue ? "null" : (string)Microsoft.VisualBasic.Strings.Format(dto.dFechaInicio, Constants.sFormatoFechaIdiomaServidor)) + ", " +
                            "@p_cFechaBajaFinal = " + (!dto.dFechaFin.HasValue ? "null" : (string)Microsoft.VisualBasic.Strings.Format(dto.dFechaFin, Constants.sFormatoFechaIdiomaServidor)) + ", " +
                            "@p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja);

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();
                // Declared outside the loop but given a new object on every row, so entries in the
                // list never share an instance.
                BajaExtendedDto baja;
                while (lector.Read())
                {
                    int i = 0;
                    baja = new BajaExtendedDto();
                    // The column order differs from SEARCH_CONSULTA_BAJAS: consecutive number and
                    // name parts come first, then the CURP, the dates and the descriptions.
                    baja.iConsecutivo = DBNullToNotNull.GetInt(lector, i++);
                    baja.sApellidoPaterno = DBNullToNotNull.GetString(lector, i++);
                    baja.sApellidoMaterno = DBNullToNotNull.GetString(lector, i++);
                    baja.sNombre = DBNullToNotNull.GetString(lector, i++);
                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionSala = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaReingreso = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionTipoBaja = DBNullToNotNull.GetString(lector, i++);
                    baja.sDescripcionMotivo = DBNullToNotNull.GetString(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_REPORTE_BAJAS : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Rewrites one baja from seven dto fields, including iConsecutivo and the CURP; like
        /// INSERT_BAJA it returns true once the command finishes and throws instead of returning
        /// false.
        /// </summary>
        public Boolean UPDATE_BAJA(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_BAJA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                // dFechaReingreso may be null in the dto; in that case the log text writes the
                // word null for it.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaReingreso", SqlDbType.DateTime, dto.dFechaReingreso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaBaja));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveMotivoBaja", SqlDbType.VarChar, dto.sCveMotivoBaja));

                // Para la bitácora
                psQuery = $"{SP_UPDATE_BAJA} " +
                            "@p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) + ", " +
                            "@p_dFechaReingreso = " + (!dto.dFechaReingreso.HasValue ? "null" : dto.dFechaReingreso.Value.ToShortDateString()) + ", " +
                            "@p_dFechaBaja = " + (!dto.dFechaBaja.HasValue ? "null" : dto.dFechaBaja.Value.ToShortDateString()) + ", " +
                            "@p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", " +
                            "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", " +
                            "@p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja) + ", " +
                            "@p_cCveMotivoBaja = " + (dto.sCveMotivoBaja == null ? "null" : dto.sCveMotivoBaja);

                Boolean lResult = false;
                cmd.ExecuteNonQuery();
                lResult = true;

                return lResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - UPDATE_BAJA : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }

        // CU 2.2.14.2.20
        public List<Dto.Bajas.BajaExtendedDto> SEARCH_BAJAS_BY_MES_ESTATUS(BajaExtendedDto dto)
        {
            // Filters by the month and estatus keys held as strings in sMesBaja and sCveEstatus;
            // each row fills four fields: CURP, name, baja date and motive description.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_BY_MES_ESTATUS);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cMesBaja", SqlDbType.VarChar, dto.sMesBaja));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.sCveEstatus));

                // Para la bitácora
                psQuery = $"{SP_SEARCH_BAJAS_BY_MES_ESTATUS} " +
                            "@p_cMesBaja = " + (dto.sMesBaja == null ? "null" : dto.sMesBaja) + ", " +
                            "@p_cCveEstatus = " + (dto.sCveEstatus == null ? "null" : dto.sCveEstatus);

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();
                BajaExtendedDto baja;
                while (lector.Read())
                {
                    int i = 0;
                    baja = new BajaExtendedDto();
                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    baja.sNombre = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionMotivo = DBNullToNotNull.GetString(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_BY_MES_ESTATUS : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        // CU 2.2.14.2.18
        public List<BajaExtendedDto> SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE(BajaExtendedDto dto)
        {
            // Takes delegation, unit, month and year; iMes and iAnio are nullable ints but are
            // bound with SqlDbType.VarChar, so they reach the procedure as text.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMesCierre", SqlDbType.VarChar, dto.iMes));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iAnioCierre", SqlDbType.VarChar, dto.iAnio));

                // Para la bitácora
                psQuery = $"{SP_SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE} " +
                            "@p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", " +
                            "@p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", " +
                            "@p_iMesCierre = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", " +
                            "@p_iAnioCierre = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

                while (lector.Read())
                {
                    BajaExtendedDto baja;
                    int i = 0;
                    baja = new BajaExtendedDto();

                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    baja.sFechaNacimiento = DBNullToNotNull.GetString(lector, i++);     // Aqui me llega el string directo de la base, por eso no convierto a fecha
                    baja.sNSS = DBNullToNotNull.GetString(lector, i++);
                    // iEsAseguradoDRARONO is read with GetSmallInt from the fourth column, between
                    // sNSS and the baja date.
                    baja.iEsAseguradoDRARONO = DBNullToNotNull.GetSmallInt(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sDescripcionMotivo = DBNullToNotNull.GetString(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        // CU 2.2.14.2.17
        public List<BajaExtendedDto> SEARCH_BAJAS_X_FALTAS_CIERRE(BajaExtendedDto dto)
        {
            // Unlike SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE, month and year are bound as Int; each row
            // yields the CURP, baja date and inscription date.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_FALTAS_CIERRE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMes));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnio));

                // Para la bitácora
                psQuery = $"{SP_SEARCH_BAJAS_X_FALTAS_CIERRE} " +
                            "@p_iMes = " + (!dto.iMes.HasValue ? "null" : dto.iMes.ToString()) + ", " +
                            "@p_iAnio = " + (!dto.iAnio.HasValue ? "null" : dto.iAnio.ToString());

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

                while (lector.Read())
                {
                    BajaExtendedDto baja;
                    int i = 0;
                    baja = new BajaExtendedDto();

                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_X_FALTAS_CIERRE : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Runs the update for one tipo key and reingreso date; which rows change is decided by the
        /// procedure, and the method returns true whenever no exception occurs.
        /// </summary>
        public Boolean APLICA_BAJAS_TEMPORALES(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_APLICA_BAJAS_TEMPORALES);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaReingreso", SqlDbType.DateTime, dto.dFechaReingreso));

                // Para la bitácora
                psQuery = $"{SP_APLICA_BAJAS_TEMPORALES} " +
                            "@p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja) + ", " +
                            "@p_dFechaReingreso = " + (!dto.dFechaReingreso.HasValue ? "null" : dto.dFechaReingreso.Value.ToShortDateString());

                Boolean lResult = false;
                cmd.ExecuteNonQuery();
                lResult = true;

                return lResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - APLICA_BAJAS_TEMPORALES : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Sends the reingreso date and tipo key and turns the procedure's scalar into a Boolean.
        /// </summary>
        public Boolean VERIFICA_BAJAS_TEMPORALES(BajaDto dto)
        {
            string psQuery = "";
            try
            {
                Boolean lResultado = false;
                SqlCommand cmd = GetNewCommand(SP_VERIFICA_BAJAS_TEMPORALES);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_dFechaReingreso", SqlDbType.DateTime, dto.dFechaReingreso));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCveTipoBaja", SqlDbType.VarChar, dto.sCveTipoBaja));

                // Para la bitácora
                psQuery = $"{SP_VERIFICA_BAJAS_TEMPORALES} " +
                            "@p_dFechaReingreso = " + (!dto.dFechaReingreso.HasValue ? "null" : dto.dFechaReingreso.Value.ToShortDateString()) + ", " +
                            "@p_cCveTipoBaja = " + (dto.sCveTipoBaja == null ? "null" : dto.sCveTipoBaja);

                // Convert.ToInt16 turns a null scalar into 0, so no row gives false; example: a
                // scalar of 3 makes iFilas 3 and the method returns true.
                Int16 iFilas = Convert.ToInt16(cmd.ExecuteScalar());              // Si existe regresa 1

                // Ajusto resultado
                if (iFilas > 0) lResultado = true;
                else lResultado = false;

                return lResultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - VERIFICA_BAJAS_TEMPORALES : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Takes no input, so the log text is just the procedure name; rows map to the CURP, baja
        /// date and inscription date, the same three fields as SEARCH_BAJAS_X_FALTAS_CIERRE.
        /// </summary>
        public List<Dto.Bajas.BajaExtendedDto> SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS()
        {
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS);
                cmd.CommandType = CommandType.StoredProcedure;

                // Para la bitácora
                psQuery = SP_SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS;

                var lector = cmd.ExecuteReader();
                List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

                while (lector.Read())
                {
                    BajaExtendedDto psBaja;
                    int i = 0;
                    psBaja = new BajaExtendedDto();

                    psBaja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    psBaja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    psBaja.dFechaInscripcion = DBNullToNotNull.GetDateTime(lector, i++);

                    loBajas.Add(psBaja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }


        /// <summary>
        /// Has no try/catch and builds no log text, so a SqlException from this call reaches the
        /// caller without a CommonLogger entry.
        /// </summary>
        public List<Dto.Bajas.BajaExtendedDto> SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES(BajaExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES);
            cmd.CommandType = CommandType.StoredProcedure;
            // Month and year are bound as VarChar here too, as in
            // SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE.
            cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pi_Mes", SqlDbType.VarChar, dto.iMes));
            cmd.Parameters.Add(AbstractDao.NewInputParameter("@Pi_Anio", SqlDbType.VarChar, dto.iAnio));

            var lector = cmd.ExecuteReader();
            List<BajaExtendedDto> loBajas = new List<BajaExtendedDto>();

            while (lector.Read())
            {
                BajaExtendedDto psBaja;
                int i = 0;
                psBaja = new BajaExtendedDto();

                psBaja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                psBaja.sNombre = DBNullToNotNull.GetString(lector, i++);
                psBaja.sDescSala = DBNullToNotNull.GetString(lector, i++);
                psBaja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                // sDescMoviemiento is the fifth and last column read; the row's other four fields
                // come before it in select-list order.
                psBaja.sDescMoviemiento = DBNullToNotNull.GetString(lector, i++);
                loBajas.Add(psBaja);
            }
            lector.Close();
            return loBajas;

        }


        /// <summary>
        /// Consulta de todas las bajas para sincronizar (flag de enviar)
        /// </summary>
        public List<Dto.BajaDto> SEARCH_BAJAS_SYNC()
        {
            // Reads every row of the procedure, which takes no parameters, and returns them as a
            // list typed by the base BajaDto.
            string psQuery = "";

            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_BAJAS_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                psQuery = SP_SEARCH_BAJAS_SYNC;

                var lector = cmd.ExecuteReader();
                List<BajaDto> loBajas = new List<BajaDto>();

                while (lector.Read())
                {
                    BajaDto baja;
                    int i = 0;
                    // Each row is created as a BajaExtendedDto but held as a BajaDto, so only base
                    // fields are set; callers see the base type and can cast back.
                    baja = new BajaExtendedDto();

                    baja.iConsecutivo = DBNullToNotNull.GetInt(lector, i++);
                    baja.sCURPNino = DBNullToNotNull.GetString(lector, i++);
                    baja.dFechaReingreso = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.dFechaBaja = DBNullToNotNull.GetDateTime(lector, i++);
                    baja.sCveTipoBaja = DBNullToNotNull.GetString(lector, i++);
                    baja.sCveMotivoBaja = DBNullToNotNull.GetString(lector, i++);
                    baja.sObservaciones = DBNullToNotNull.GetString(lector, i++);
                    // bEnviar is the eighth column, read with GetBool.
                    baja.bEnviar = DBNullToNotNull.GetBool(lector, i++);

                    loBajas.Add(baja);
                }
                lector.Close();

                return loBajas;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - SEARCH_BAJAS_SYNC : {psQuery} | Error: {ex.Message}");

                // Unlike most methods, the SqlException is replaced by a plain Exception whose
                // message matches the log line, so a caller catching SqlException will not catch
                // this one.
                throw new Exception($"BajasDao - SEARCH_BAJAS_SYNC : {psQuery} | Error: {ex.Message}");
            }
        }


        /// <summary>
        /// Actualiza el flag de la tabla de bajas para dar de baja la sincronizacion
        /// </summary>
        public Boolean UPDATE_BAJA_SYNC(BajaDto dto)
        {
            // Identifies the baja by iConsecutivo and the CURP and runs the procedure; it returns
            // true once the procedure completes, and failures surface as a plain Exception as in
            // SEARCH_BAJAS_SYNC.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_BAJA_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(AbstractDao.NewInputParameter("@pConsecutivo", SqlDbType.Int, dto.iConsecutivo));
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@pCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Para la bitácora
                psQuery = $"{SP_UPDATE_BAJA_SYNC} " +
                            "@p_iConsecutivo = " + (!dto.iConsecutivo.HasValue ? "null" : dto.iConsecutivo.ToString()) + ", " +
                            "@p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Boolean lResult = false;
                cmd.ExecuteNonQuery();
                lResult = true;

                return lResult;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog($"BajasDao - UPDATE_BAJA_SYNC : {psQuery} | Error: {ex.Message}");

                throw new Exception($"BajasDao - UPDATE_BAJA_SYNC : {psQuery} | Error: {ex.Message}");
            }
        }

        /// <summary>
        /// Obtiene las bajas de un nino considerando la perdida de derechos.
        /// TAREA 036 Se ocupa nuevo SP
        /// </summary>
        public int ConsultaBajasPorPedidaDerechos(string curpNino)
        {
            // Takes the CURP as a plain string instead of a dto and returns the procedure's scalar
            // as int, with no row giving 0 through Convert.ToInt32.
            string psQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_READ_OBTIENE_BAJAS_PERDIDA_DERECHOS);
                cmd.CommandType = CommandType.StoredProcedure;

                // curpNino is bound as given; only the log text below treats null and empty alike
                // by writing the word null.
                cmd.Parameters.Add(AbstractDao.NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, curpNino));

                // Para la bitácora
                psQuery = $"{SP_READ_OBTIENE_BAJAS_PERDIDA_DERECHOS} " +
                            "@p_cCURPNino = '" + (string.IsNullOrEmpty(curpNino) ? "null" : curpNino + "'");

                int ExisteBaja = 0;
                ExisteBaja = Convert.ToInt32(cmd.ExecuteScalar());

                return ExisteBaja;
            }
            catch (SqlException ex)
            {
                // Logs with the method name and rethrows the original SqlException, as the
                // dto-based methods do.
                CommonLogger.EscribeLog($"BajasDao - ConsultaBajasPorPedidaDerechos : {psQuery} | Error: {ex.Message}");
                throw ex;
            }
        }

    }
}
