/*
 * Reads and writes children's medical examination records through SQL Server stored procedures. It
 * also provides a child header lookup, an insured-child lookup and a report of children due for
 * reassessment within a date range. The constructor hands a connection and transaction to
 * AbstractDao, and every method builds its command with the inherited GetNewCommand and
 * NewInputParameter helpers, so all calls share that connection and transaction. Reads map each
 * result row by column position into DTOs; writes send one typed parameter per DTO field and
 * return true once the procedure completes. Each method also builds a readable text of its call,
 * used only when logging a SqlException.
 */
#region

using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Dao;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

#endregion

namespace BELDETOR.Dao.Inscripcion
{
    /// <summary>
    /// Each public method wraps one stored procedure in the same steps: create the command, add
    /// named input parameters, build the log text in l_cQuery, execute, map the rows, then close
    /// the reader. Only SqlException is caught. It is logged with l_cQuery and the server message
    /// and then thrown again; any other exception passes through without a log line. Nothing in
    /// this class opens, commits, rolls back or closes the connection or transaction, so that
    /// lifetime belongs to whoever created the instance.
    /// </summary>
    public class ExamenMedicoDao : AbstractDao
    {
        #region SYNCH_MOBILITY

        #region Constantes
        /// <summary>
        /// Procedure read by SEARCH_EXAMEN_MEDICO_SYNC. It is called with no parameters, so which
        /// exams come back is decided entirely by the procedure.
        /// </summary>
        private const string SP_SEARCH_EXAMEN_MEDICO_SYNC = "usp_ReadSyncExamenMedico";
        /// <summary>
        /// Procedure called by UPDATE_EXAMEN_MEDICO_SYNC with the child's CURP as its only
        /// parameter.
        /// </summary>
        private const string SP_UPDATE_EXAMEN_MEDICO_SYNC = "usp_UpdateSyncExamenMedico";
        #endregion

        /// <summary>
        /// Obtiene Examen Médico Syncronizacion
        /// </summary>
        /// <returns></returns>
        public List<ExamenMedicoDto> SEARCH_EXAMEN_MEDICO_SYNC()
        {
            // Holds only text for the error log, never the command itself. It is assigned right
            // after the command is created, so a SqlException raised later in the method logs the
            // procedure name; one raised before the assignment would log an empty query.
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_SEARCH_EXAMEN_MEDICO_SYNC);

                // StoredProcedure makes the command text be taken as a procedure name rather than
                // a SQL batch. Every method here sets it right after creating the command.
                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                l_cQuery = SP_SEARCH_EXAMEN_MEDICO_SYNC;

                // While this reader is open the shared connection cannot run another command,
                // which is why the loop is followed by Close before the list is returned.
                var l_oDataReaderVigencia = l_oSqlCommand.ExecuteReader();

                // With no rows the method returns this empty list, not null, so callers can
                // iterate over the result without a null check.
                var l_oDtoList = new List<ExamenMedicoDto>();
                while (l_oDataReaderVigencia.Read())
                {
                    ExamenMedicoDto l_oDto;
                    // Columns are read by ordinal, not by name: indice restarts at 0 for every row
                    // and each getter call advances it by one. The result set therefore has to
                    // return its 61 columns in exactly this order, ordinals 0 to 60. For example,
                    // sCURPNino is ordinal 0, iEdadMadre is ordinal 14 and dFechaEmision is
                    // ordinal 58.
                    var indice = 0;
                    l_oDto = new ExamenMedicoDto();
                    // Adding, removing or reordering a column in the procedure shifts every later
                    // ordinal, so the procedure and this list must change together.
                    l_oDto.sCURPNino = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaExamen = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.bControlCrecimiento = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bInmunizaciones = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAlergias = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bConvulsiones = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bFimicos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bCardiopatia = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bOncologicos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bEndocrinos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bHemofilicos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bSordera = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bOtros = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sOtrosAntecedentes = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.iEdadMadre = DBNullToNotNull.GetInt(l_oDataReaderVigencia, indice++);
                    l_oDto.sG = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sP = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sC = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sA = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bControlPrenatal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sControlPrenatalComplicaciones = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bVaginal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAbdominal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sMotivoCesarea = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bHipoxiaNeonatal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sApgar = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    // nPesoPerinatal is the only decimal column and iEdadMadre the only integer
                    // one. Fields such as sPeso, sTalla and sTallaPerinatal are read as strings.
                    l_oDto.nPesoPerinatal = DBNullToNotNull.GetDecimal(l_oDataReaderVigencia, indice++);
                    l_oDto.sTallaPerinatal = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sIncubadora = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bSenoMaterno = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bFormula = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bMixta = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sAblactacion = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sDestete = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sAntecedentesPersonales = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sPeso = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sTalla = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sPC = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sFC = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sFR = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sTemperatura = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bCabeza = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bCavOral = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bTorax = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bExtremidades = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAno = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bOsteomuscular = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bExpNeurologica = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bCuello = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAbdomen = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bGenitales = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bPiel = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bDesPsicomotor = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sDiagnostico = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bApto = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bNuevoExamen = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sNombreMedico = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sMatricula = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaEmision = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaProximaRevaloracion = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    // cMotivoEdicion is the last column, ordinal 60. This read has no sFolioSol
                    // column, so from ordinal 58 on its positions differ from
                    // SEARCH_EXAMEN_MEDICO_BY_CURP_NINO, where sFolioSol sits at 58 and pushes
                    // dFechaEmision to 59.
                    l_oDto.cMotivoEdicion = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDtoList.Add(l_oDto);
                }
                // Closing here releases the shared connection for whatever command the caller runs
                // next on this instance.
                l_oDataReaderVigencia.Close();

                return l_oDtoList;
            }
            catch (SqlException l_oSqlException)
            {
                // The log line names the class and method, then gives l_cQuery, then the server's
                // message. The same exception object is thrown again, so callers still receive a
                // SqlException.
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_EXAMEN_MEDICO_SYNC : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }

        /// <summary>
        /// Actualiza la sincronizacion del examen medico del nino
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_EXAMEN_MEDICO_SYNC(ExamenMedicoDto dto)
        {
            // Sends only the CURP; this method reads no other field of the DTO.
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_UPDATE_EXAMEN_MEDICO_SYNC);
                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                // Named @p_CURPNino here, while the other procedures use @p_cCURPNino or
                // @p_cCurpNino. Each name has to match its own procedure's declaration, so the
                // spellings are not interchangeable.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
         

                // Unlike the other log texts, this one calls ToString on the CURP without a null
                // check. A null sCURPNino therefore throws NullReferenceException at this line,
                // after the parameter is added but before the procedure runs. That exception is
                // not a SqlException, so the catch below does not log it.
                l_cQuery = "usp_UpdateSyncExamenMedico  @p_CURPNino = " + dto.sCURPNino.ToString();

                var lb_result = false;

                // The affected-row count that ExecuteNonQuery returns is not examined, so a CURP
                // that matches no row still yields true.
                l_oSqlCommand.ExecuteNonQuery();

                // Reaching this line means the procedure finished without an exception. Failures
                // are thrown rather than turned into false, so this method returns true or throws,
                // never false.
                lb_result = true;
                return lb_result;
            }
            catch (SqlException l_oSqlException)
            {
                // Logged in the same format as the other methods, so log lines from every method
                // here can be searched the same way.
                CommonLogger.EscribeLog("ExamenMedicoDao - UPDATE_EXAMEN_MEDICO_SYNC : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                // Unlike the other catch blocks, this one throws a new plain Exception carrying
                // the same text as the log line. A caller catching SqlException will not catch
                // failures from this method. The SqlException is not attached as the inner
                // exception, so its error number and other details reach the caller only as far as
                // the message text holds them.
                throw new Exception("ExamenMedicoDao - UPDATE_EXAMEN_MEDICO_SYNC : " + l_cQuery + " | Error: " + l_oSqlException.Message);
            }
        }
        #endregion SYNCH_MOBILITY

        #region Constantes
        /// <summary>
        /// Procedure for GET_HEADER_BY_CURP_NINO, keyed by the child's CURP.
        /// </summary>
        private const string SP_GET_HEADER_BY_CURP_NINO = "usp_ReadNinoUni";
        /// <summary>
        /// Procedure for SEARCH_EXAMEN_MEDICO_BY_CURP_NINO. Its result set carries sFolioSol in
        /// addition to the columns of the sync read.
        /// </summary>
        private const string SP_SEARCH_EXAMEN_MEDICO_BY_CURP_NINO = "usp_ReadExamenMedico";
        /// <summary>
        /// UPDATE_EXAMEN_MEDICO and INSERT_EXAMEN_MEDICO send the same 61 parameters to this
        /// procedure and the next one; only the procedure name differs.
        /// </summary>
        private const string SP_UPDATE_EXAMEN_MEDICO = "usp_UpdateExamenMedico";
        private const string SP_INSERT_EXAMEN_MEDICO = "usp_CreateExamenMedico";
        /// <summary>
        /// Procedure for SEARCH_NINO_ASEGURADO_BY_CURP_NINO, which returns four columns per row.
        /// </summary>
        private const string SP_SEARCH_NINO_ASEGURADO_BY_CURP_NINO = "usp_ReadAseguradoNino";
        /// <summary>
        /// Procedure for the reassessment report, filtered by a start date and an end date.
        /// </summary>
        private const string SP_SEARCH_NINOS_CON_REVALORACION = "usp_ReadNinosConRevaloracion";
        #endregion Constantes

        #region Constructores
        /// <summary>
        /// Both objects go to AbstractDao, and every command in this class is created through the
        /// inherited GetNewCommand, so all methods of one instance work on the same connection and
        /// transaction. Calls on one instance run one after another on that connection; on success
        /// each method closes its reader before returning.
        /// </summary>
        public ExamenMedicoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion Constructores

        #region Operaciones
        public NinoExtendedDto GET_HEADER_BY_CURP_NINO(ExamenMedicoDto dto)
        {
            // Returns a NinoExtendedDto only when the procedure yields exactly one row. Zero rows
            // and more than one row both give null, so callers must check the result for null.
            var l_cQuery = string.Empty;
            try
            {
                NinoExtendedDto l_oReturnDto = null;


                var l_oSqlCommand = GetNewCommand(SP_GET_HEADER_BY_CURP_NINO);
                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // When sCURPNino is null the log shows the word null instead of empty text. The
                // same pattern is used in the other lookups below.
                l_cQuery = "usp_ReadNinoUni @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // index counts the rows read and decides the result below. It is separate from
                // indice, which counts columns within one row.
                var index = 0;

                var l_oDataReaderVigencia = l_oSqlCommand.ExecuteReader();

                // One DTO is created before the loop and filled again by each row, so a second row
                // overwrites the first. That case returns null anyway, because index then ends
                // above 1.
                var XTram = new NinoExtendedDto();
                while (l_oDataReaderVigencia.Read())
                {
                    // Reads 13 columns, ordinals 0 to 12. The first five fill sApellidoPaternoN,
                    // sApellidoMaternoN, sNombreN, sNSSN and sCURPNino. The next three fill the
                    // unsuffixed sApellidoPaterno, sApellidoMaterno and sNombre. Ordinals 8 to 12
                    // fill dFechaNacimientoN, sCURP, sDirectoraN, sNombreumN and sGeneroN.
                    var indice = 0;
                    XTram.sApellidoPaternoN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sApellidoMaternoN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNombreN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNSSN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sCURPNino = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sApellidoPaterno = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sApellidoMaterno = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNombre = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.dFechaNacimientoN = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    XTram.sCURP = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sDirectoraN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNombreumN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sGeneroN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    // Counted once per row, after all 13 columns of that row are read.
                    index++;
                }
                l_oDataReaderVigencia.Close();

                // Worked cases: no rows leaves index at 0 and returns null; one row gives index 1
                // and returns the filled DTO; three rows give index 3 and return null, even though
                // XTram holds the third row.
                if (index == 1)
                    l_oReturnDto = XTram;
                else
                {
                    l_oReturnDto = null;
                }
                return l_oReturnDto;
            }
            catch (SqlException l_oSqlException)
            {
                CommonLogger.EscribeLog("ExamenMedicoDao - GET_HEADER_BY_CURP_NINO : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }

        /// <summary>
        /// Obtiene Examen Médico
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<ExamenMedicoExtendedDto> SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(ExamenMedicoDto dto)
        {
            // Unlike the header lookup, this returns every row the procedure yields, each as its
            // own DTO, in the order the procedure returns them. It returns an empty list when
            // there are none.
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_SEARCH_EXAMEN_MEDICO_BY_CURP_NINO);

                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                // Spelled @p_cCurpNino, as in usp_ReadAseguradoNino, whereas usp_ReadNinoUni uses
                // @p_cCURPNino.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                l_cQuery = "usp_ReadExamenMedico @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                var l_oDataReaderVigencia = l_oSqlCommand.ExecuteReader();

                var l_oDtoList = new List<ExamenMedicoExtendedDto>();
                while (l_oDataReaderVigencia.Read())
                {
                    var indice = 0;
                    // A fresh ExamenMedicoExtendedDto is created for each row, so rows share no
                    // state.
                    var l_oDto = new ExamenMedicoExtendedDto();
                    // Reads 62 columns, ordinals 0 to 61. Up to sMatricula at 57 the order is the
                    // same as in SEARCH_EXAMEN_MEDICO_SYNC, so a column change made to both
                    // procedures has to be made in both readers.
                    l_oDto.sCURPNino = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaExamen = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.bControlCrecimiento = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bInmunizaciones = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAlergias = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bConvulsiones = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bFimicos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bCardiopatia = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bOncologicos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bEndocrinos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bHemofilicos = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bSordera = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bOtros = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sOtrosAntecedentes = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.iEdadMadre = DBNullToNotNull.GetInt(l_oDataReaderVigencia, indice++);
                    l_oDto.sG = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sP = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sC = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sA = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bControlPrenatal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sControlPrenatalComplicaciones = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bVaginal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAbdominal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sMotivoCesarea = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bHipoxiaNeonatal = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sApgar = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.nPesoPerinatal = DBNullToNotNull.GetDecimal(l_oDataReaderVigencia, indice++);
                    l_oDto.sTallaPerinatal = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sIncubadora = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bSenoMaterno = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bFormula = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bMixta = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sAblactacion = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sDestete = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sAntecedentesPersonales = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sPeso = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sTalla = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sPC = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sFC = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sFR = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sTemperatura = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bCabeza = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bCavOral = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bTorax = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bExtremidades = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAno = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bOsteomuscular = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bExpNeurologica = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bCuello = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bAbdomen = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bGenitales = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bPiel = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bDesPsicomotor = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sDiagnostico = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.bApto = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.bNuevoExamen = DBNullToNotNull.GetBool(l_oDataReaderVigencia, indice++);
                    l_oDto.sNombreMedico = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.sMatricula = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    // sFolioSol, at ordinal 58, exists only in this read. dFechaEmision,
                    // dFechaProximaRevaloracion and cMotivoEdicion follow at 59, 60 and 61.
                    l_oDto.sFolioSol = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaEmision = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaProximaRevaloracion = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.cMotivoEdicion = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDtoList.Add(l_oDto);
                }
                l_oDataReaderVigencia.Close();

                // Returns the list, which is empty when the CURP has no exams in the result.
                return l_oDtoList;
            }
            catch (SqlException l_oSqlException)
            {
                // Logs l_cQuery with the CURP, so the failing child can be found from the log line
                // alone.
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_EXAMEN_MEDICO_BY_CURP_NINO : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }

        /// <summary>
        /// Modifica el examen medico del nino
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_EXAMEN_MEDICO(ExamenMedicoDto dto)
        {
            // Writes an existing exam from the DTO. Which row changes is decided by
            // usp_UpdateExamenMedico from the parameters; the method itself does not check that a
            // row exists.
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_UPDATE_EXAMEN_MEDICO);
                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                // Adds 61 named input parameters, one per DTO field. The procedure receives them
                // by name, so their order here does not matter, but each name and SqlDbType must
                // match the procedure's declaration. sFolioSol is not sent, so this method cannot
                // change it.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_iEdadMadre", SqlDbType.Int, dto.iEdadMadre));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaExamen", SqlDbType.DateTime, dto.dFechaExamen));
                // Every flag goes as SqlDbType.Bit. The parameter names use an l prefix where the
                // DTO fields use b.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lControlCrecimiento", SqlDbType.Bit, dto.bControlCrecimiento));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lInmunizaciones", SqlDbType.Bit, dto.bInmunizaciones));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAlergias", SqlDbType.Bit, dto.bAlergias));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lConvulsiones", SqlDbType.Bit, dto.bConvulsiones));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lFimicos", SqlDbType.Bit, dto.bFimicos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCardiopatia", SqlDbType.Bit, dto.bCardiopatia));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lApto", SqlDbType.Bit, dto.bApto));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lNuevoExamen", SqlDbType.Bit, dto.bNuevoExamen));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lExpNeurologica", SqlDbType.Bit, dto.bExpNeurologica));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCuello", SqlDbType.Bit, dto.bCuello));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAbdomen", SqlDbType.Bit, dto.bAbdomen));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lGenitales", SqlDbType.Bit, dto.bGenitales));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lPiel", SqlDbType.Bit, dto.bPiel));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lDesPsicomotor", SqlDbType.Bit, dto.bDesPsicomotor));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCabeza", SqlDbType.Bit, dto.bCabeza));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCavOral", SqlDbType.Bit, dto.bCavOral));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lTorax", SqlDbType.Bit, dto.bTorax));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lExtremidades", SqlDbType.Bit, dto.bExtremidades));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAno", SqlDbType.Bit, dto.bAno));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lOsteomuscular", SqlDbType.Bit, dto.bOsteomuscular));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lVaginal", SqlDbType.Bit, dto.bVaginal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAbdominal", SqlDbType.Bit, dto.bAbdominal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lHipoxiaNeonatal", SqlDbType.Bit, dto.bHipoxiaNeonatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lSenoMaterno", SqlDbType.Bit, dto.bSenoMaterno));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lFormula", SqlDbType.Bit, dto.bFormula));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lMixta", SqlDbType.Bit, dto.bMixta));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lOncologicos", SqlDbType.Bit, dto.bOncologicos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lEndocrinos", SqlDbType.Bit, dto.bEndocrinos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lHemofilicos", SqlDbType.Bit, dto.bHemofilicos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lSordera", SqlDbType.Bit, dto.bSordera));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lOtros", SqlDbType.Bit, dto.bOtros));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lControlPrenatal", SqlDbType.Bit, dto.bControlPrenatal));
                // Sent as SqlDbType.Decimal; this method sets no precision or scale on the
                // parameter.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_nPesoPerinatal", SqlDbType.Decimal, dto.nPesoPerinatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cDiagnostico", SqlDbType.VarChar, dto.sDiagnostico));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cNombreMedico", SqlDbType.VarChar, dto.sNombreMedico));
                // The CURP is one parameter among the 61 and is passed by name like the rest.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cOtrosAntecedentes", SqlDbType.VarChar, dto.sOtrosAntecedentes));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cG", SqlDbType.VarChar, dto.sG));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cP", SqlDbType.VarChar, dto.sP));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cC", SqlDbType.VarChar, dto.sC));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cA", SqlDbType.VarChar, dto.sA));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cFR", SqlDbType.VarChar, dto.sFR));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cTemperatura", SqlDbType.VarChar, dto.sTemperatura));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cDestete", SqlDbType.VarChar, dto.sDestete));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cAntecedentesPersonales", SqlDbType.VarChar, dto.sAntecedentesPersonales));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cPeso", SqlDbType.VarChar, dto.sPeso));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cTalla", SqlDbType.VarChar, dto.sTalla));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cPC", SqlDbType.VarChar, dto.sPC));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cFC", SqlDbType.VarChar, dto.sFC));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cControlPrenatalComplicaciones", SqlDbType.VarChar, dto.sControlPrenatalComplicaciones));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cMotivoCesarea", SqlDbType.VarChar, dto.sMotivoCesarea));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cApgar", SqlDbType.VarChar, dto.sApgar));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cTallaPerinatal", SqlDbType.VarChar, dto.sTallaPerinatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cIncubadora", SqlDbType.VarChar, dto.sIncubadora));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cAblactacion", SqlDbType.VarChar, dto.sAblactacion));
                // dFechaEmision and dFechaProximaRevaloracion are nullable on the DTO, as the
                // HasValue checks in the log text below show.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaProximaRevaloracion", SqlDbType.DateTime, dto.dFechaProximaRevaloracion));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cMotivoEdicion", SqlDbType.VarChar, dto.cMotivoEdicion));

                // Log text only; the procedure receives the typed parameters above, not this
                // string. bool.ToString gives True or False, dFechaExamen is written as a short
                // date in the current culture, and a null string normally shows as the word null.
                // sTemperatura, sMatricula and sDestete are appended without that check. C# turns
                // a null string into empty text during concatenation, so a null sTemperatura logs
                // as "@p_cTemperatura = " followed by nothing.
                l_cQuery = "usp_UpdateExamenMedico @p_iEdadMadre = " + dto.iEdadMadre + ", @p_dFechaExamen = " + dto.dFechaExamen.ToShortDateString() + ", @p_lControlCrecimiento = " + dto.bControlCrecimiento.ToString() + ", @p_lInmunizaciones = " + dto.bInmunizaciones.ToString() + ", @p_lAlergias = " + dto.bAlergias.ToString() + ", @p_lConvulsiones = " + dto.bConvulsiones.ToString() + ", @p_lFimicos = " + dto.bFimicos.ToString() + ", @p_lCardiopatia = " + dto.bCardiopatia.ToString() + ", @p_lApto = " + dto.bApto.ToString() + ", @p_lNuevoExamen = " + dto.bNuevoExamen.ToString() + ", @p_lExpNeurologica = " + dto.bExpNeurologica.ToString() + ", @p_lCuello = " + dto.bCuello.ToString() + ", @p_lAbdomen = " + dto.bAbdomen.ToString() + ", @p_lGenitales = " + dto.bGenitales.ToString() + ", @p_lPiel = " + dto.bPiel.ToString() + ", @p_lDesPsicomotor = " + dto.bDesPsicomotor.ToString() + ", @p_lCabeza = " + dto.bCabeza.ToString() + ", @p_lCavOral = " + dto.bCavOral.ToString() + ", @p_lTorax = " + dto.bTorax.ToString() + ", @p_lExtremidades = " + dto.bExtremidades.ToString() + ", @p_lAno = " + dto.bAno.ToString() + ", @p_lOsteomuscular = " + dto.bOsteomuscular.ToString() + ", @p_lVaginal = " + dto.bVaginal.ToString() + ", @p_lAbdominal = " + dto.bAbdominal.ToString() + ", @p_lHipoxiaNeonatal = " + dto.bHipoxiaNeonatal.ToString() + ", @p_lSenoMaterno = " + dto.bSenoMaterno.ToString() + ", @p_lFormula = " + dto.bFormula.ToString() + ", @p_lMixta = " + dto.bMixta.ToString() + ", @p_lOncologicos = " + dto.bOncologicos.ToString() + ", @p_lEndocrinos = " + dto.bEndocrinos.ToString() + ", @p_lHemofilicos = " + dto.bHemofilicos.ToString() + ", @p_lSordera = " + dto.bSordera.ToString() + ", @p_lOtros = " + dto.bOtros.ToString() + ", @p_lControlPrenatal = " + dto.bControlPrenatal.ToString() + ", @p_nPesoPerinatal = " + dto.nPesoPerinatal.ToString() + ", @p_cDiagnostico = " + (dto.sDiagnostico == null ? "null" : dto.sDiagnostico) + ", @p_cNombreMedico = " + (dto.sNombreMedico == null ? "null" : dto.sNombreMedico) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cOtrosAntecedentes = " + (dto.sOtrosAntecedentes == null ? "null" : dto.sOtrosAntecedentes) + ", @p_cG = " + (dto.sG == null ? "null" : dto.sG) + ", @p_cP = " + (dto.sP == null ? "null" : dto.sP) + ", @p_cC = " + (dto.sC == null ? "null" : dto.sC) + ", @p_cA = " + (dto.sA == null ? "null" : dto.sA) + ", @p_cFR = " + (dto.sFR == null ? "null" : dto.sFR) + ", @p_cTemperatura = " + dto.sTemperatura + ", @p_cMatricula = " + dto.sMatricula + ", @p_cDestete = " + dto.sDestete + ", @p_cAntecedentesPersonales = " + (dto.sAntecedentesPersonales == null ? "null" : dto.sAntecedentesPersonales) + ", @p_cPeso = " + (dto.sPeso == null ? "null" : dto.sPeso) + ", @p_cTalla = " + (dto.sTalla == null ? "null" : dto.sTalla) + ", @p_cPC = " + (dto.sPC == null ? "null" : dto.sPC) + ", @p_cFC = " + (dto.sFC == null ? "null" : dto.sFC) + ", @p_cControlPrenatalComplicaciones = " + (dto.sControlPrenatalComplicaciones == null ? "null" : dto.sControlPrenatalComplicaciones) + ", @p_cMotivoCesarea = " + (dto.sMotivoCesarea == null ? "null" : dto.sMotivoCesarea) + ", @p_cApgar = " + (dto.sApgar == null ? "null" : dto.sApgar) + ", @p_cTallaPerinatal = " + (dto.sTallaPerinatal == null ? "null" : dto.sTallaPerinatal) + ", @p_cIncubadora = " + (dto.sIncubadora == null ? "null" : dto.sIncubadora) + ", @p_cAblactacion = " + (dto.sAblactacion == null ? "null" : dto.sAblactacion)
                    + ", @p_dFechaEmision = " + (!dto.dFechaEmision.HasValue ? "null" : dto.dFechaEmision.ToString())
                    + ", @p_dFechaProximaRevaloracion = " + (!dto.dFechaProximaRevaloracion.HasValue ? "null" : dto.dFechaProximaRevaloracion.ToString())
                    + ", @p_cMotivoEdicion = " + (dto.cMotivoEdicion == null ? "null" : dto.cMotivoEdicion);

                var lb_result = false;

                // As in UPDATE_EXAMEN_MEDICO_SYNC, the affected-row count is discarded and any
                // failure comes out as an exception, so the method either returns true or throws.
                l_oSqlCommand.ExecuteNonQuery();

                lb_result = true;
                return lb_result;
            }
            catch (SqlException l_oSqlException)
            {
                // Logs the full parameter text built above, then rethrows the same SqlException to
                // the caller.
                CommonLogger.EscribeLog("ExamenMedicoDao - UPDATE_EXAMEN_MEDICO : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }

        /// <summary>
        /// Sends the same 61 parameters as UPDATE_EXAMEN_MEDICO, with identical names and types,
        /// but to usp_CreateExamenMedico. A field added to one list must be added to the other.
        /// Nothing here checks for an existing exam, so whether a second exam for the same CURP is
        /// accepted is left to the procedure.
        /// </summary>
        public bool INSERT_EXAMEN_MEDICO(ExamenMedicoDto dto)
        {
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_INSERT_EXAMEN_MEDICO);
                l_oSqlCommand.CommandType = CommandType.StoredProcedure;
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_iEdadMadre", SqlDbType.Int, dto.iEdadMadre));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaExamen", SqlDbType.DateTime, dto.dFechaExamen));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lControlCrecimiento", SqlDbType.Bit, dto.bControlCrecimiento));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lInmunizaciones", SqlDbType.Bit, dto.bInmunizaciones));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAlergias", SqlDbType.Bit, dto.bAlergias));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lConvulsiones", SqlDbType.Bit, dto.bConvulsiones));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lFimicos", SqlDbType.Bit, dto.bFimicos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCardiopatia", SqlDbType.Bit, dto.bCardiopatia));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lApto", SqlDbType.Bit, dto.bApto));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lNuevoExamen", SqlDbType.Bit, dto.bNuevoExamen));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lExpNeurologica", SqlDbType.Bit, dto.bExpNeurologica));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCuello", SqlDbType.Bit, dto.bCuello));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAbdomen", SqlDbType.Bit, dto.bAbdomen));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lGenitales", SqlDbType.Bit, dto.bGenitales));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lPiel", SqlDbType.Bit, dto.bPiel));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lDesPsicomotor", SqlDbType.Bit, dto.bDesPsicomotor));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCabeza", SqlDbType.Bit, dto.bCabeza));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lCavOral", SqlDbType.Bit, dto.bCavOral));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lTorax", SqlDbType.Bit, dto.bTorax));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lExtremidades", SqlDbType.Bit, dto.bExtremidades));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAno", SqlDbType.Bit, dto.bAno));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lOsteomuscular", SqlDbType.Bit, dto.bOsteomuscular));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lVaginal", SqlDbType.Bit, dto.bVaginal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lAbdominal", SqlDbType.Bit, dto.bAbdominal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lHipoxiaNeonatal", SqlDbType.Bit, dto.bHipoxiaNeonatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lSenoMaterno", SqlDbType.Bit, dto.bSenoMaterno));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lFormula", SqlDbType.Bit, dto.bFormula));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lMixta", SqlDbType.Bit, dto.bMixta));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lOncologicos", SqlDbType.Bit, dto.bOncologicos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lEndocrinos", SqlDbType.Bit, dto.bEndocrinos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lHemofilicos", SqlDbType.Bit, dto.bHemofilicos));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lSordera", SqlDbType.Bit, dto.bSordera));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lOtros", SqlDbType.Bit, dto.bOtros));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_lControlPrenatal", SqlDbType.Bit, dto.bControlPrenatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_nPesoPerinatal", SqlDbType.Decimal, dto.nPesoPerinatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cDiagnostico", SqlDbType.VarChar, dto.sDiagnostico));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cNombreMedico", SqlDbType.VarChar, dto.sNombreMedico));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cOtrosAntecedentes", SqlDbType.VarChar, dto.sOtrosAntecedentes));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cG", SqlDbType.VarChar, dto.sG));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cP", SqlDbType.VarChar, dto.sP));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cC", SqlDbType.VarChar, dto.sC));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cA", SqlDbType.VarChar, dto.sA));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cFR", SqlDbType.VarChar, dto.sFR));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cTemperatura", SqlDbType.VarChar, dto.sTemperatura));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cDestete", SqlDbType.VarChar, dto.sDestete));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cAntecedentesPersonales", SqlDbType.VarChar, dto.sAntecedentesPersonales));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cPeso", SqlDbType.VarChar, dto.sPeso));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cTalla", SqlDbType.VarChar, dto.sTalla));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cPC", SqlDbType.VarChar, dto.sPC));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cFC", SqlDbType.VarChar, dto.sFC));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cControlPrenatalComplicaciones", SqlDbType.VarChar, dto.sControlPrenatalComplicaciones));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cMotivoCesarea", SqlDbType.VarChar, dto.sMotivoCesarea));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cApgar", SqlDbType.VarChar, dto.sApgar));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cTallaPerinatal", SqlDbType.VarChar, dto.sTallaPerinatal));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cIncubadora", SqlDbType.VarChar, dto.sIncubadora));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cAblactacion", SqlDbType.VarChar, dto.sAblactacion));
                // Nullable dates are passed as they are; the HasValue checks below affect only the
                // log text.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaProximaRevaloracion", SqlDbType.DateTime, dto.dFechaProximaRevaloracion));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cMotivoEdicion", SqlDbType.VarChar, dto.cMotivoEdicion));

                // Booleans and the decimal are concatenated without explicit ToString calls, which
                // gives the same True/False and numeric text as the update log. The null checks
                // sit on different fields here. sTemperatura, sMatricula and sDestete are guarded.
                // sPeso, sTalla, sPC, sFC and sControlPrenatalComplicaciones are appended directly
                // and log as empty text when null.
                l_cQuery = "usp_CreateExamenMedico @p_iEdadMadre = " + dto.iEdadMadre + ", @p_dFechaExamen = " + dto.dFechaExamen.ToShortDateString() + ", @p_lControlCrecimiento = " + dto.bControlCrecimiento + ", @p_lInmunizaciones = " + dto.bInmunizaciones + ", @p_lAlergias = " + dto.bAlergias + ", @p_lConvulsiones = " + dto.bConvulsiones + ", @p_lFimicos = " + dto.bFimicos + ", @p_lCardiopatia = " + dto.bCardiopatia + ", @p_lApto = " + dto.bApto + ", @p_lNuevoExamen = " + dto.bNuevoExamen + ", @p_lExpNeurologica = " + dto.bExpNeurologica + ", @p_lCuello = " + dto.bCuello + ", @p_lAbdomen = " + dto.bAbdomen + ", @p_lGenitales = " + dto.bGenitales + ", @p_lPiel = " + dto.bPiel + ", @p_lDesPsicomotor = " + dto.bDesPsicomotor + ", @p_lCabeza = " + dto.bCabeza + ", @p_lCavOral = " + dto.bCavOral + ", @p_lTorax = " + dto.bTorax + ", @p_lExtremidades = " + dto.bExtremidades + ", @p_lAno = " + dto.bAno + ", @p_lOsteomuscular = " + dto.bOsteomuscular + ", @p_lVaginal = " + dto.bVaginal + ", @p_lAbdominal = " + dto.bAbdominal + ", @p_lHipoxiaNeonatal = " + dto.bHipoxiaNeonatal + ", @p_lSenoMaterno = " + dto.bSenoMaterno + ", @p_lFormula = " + dto.bFormula + ", @p_lMixta = " + dto.bMixta + ", @p_lOncologicos = " + dto.bOncologicos + ", @p_lEndocrinos = " + dto.bEndocrinos + ", @p_lHemofilicos = " + dto.bHemofilicos + ", @p_lSordera = " + dto.bSordera + ", @p_lOtros = " + dto.bOtros + ", @p_lControlPrenatal = " + dto.bControlPrenatal + ", @p_nPesoPerinatal = " + dto.nPesoPerinatal + ", @p_cDiagnostico = " + (dto.sDiagnostico == null ? "null" : dto.sDiagnostico) + ", @p_cNombreMedico = " + (dto.sNombreMedico == null ? "null" : dto.sNombreMedico) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cOtrosAntecedentes = " + (dto.sOtrosAntecedentes == null ? "null" : dto.sOtrosAntecedentes) + ", @p_cG = " + (dto.sG == null ? "null" : dto.sG) + ", @p_cP = " + (dto.sP == null ? "null" : dto.sP) + ", @p_cC = " + (dto.sC == null ? "null" : dto.sC) + ", @p_cA = " + (dto.sA == null ? "null" : dto.sA) + ", @p_cFR = " + (dto.sFR == null ? "null" : dto.sFR) + ", @p_cTemperatura = " + (dto.sTemperatura == null ? "null" : dto.sTemperatura) + ", @p_cMatricula = " + (dto.sMatricula == null ? "null" : dto.sMatricula) + ", @p_cDestete = " + (dto.sDestete == null ? "null" : dto.sDestete) + ", @p_cAntecedentesPersonales = " + (dto.sAntecedentesPersonales == null ? "null" : dto.sAntecedentesPersonales) + ", @p_cPeso = " + dto.sPeso + ", @p_cTalla = " + dto.sTalla + ", @p_cPC = " + dto.sPC + ", @p_cFC = " + dto.sFC + ", @p_cControlPrenatalComplicaciones = " + dto.sControlPrenatalComplicaciones + ", @p_cMotivoCesarea = " + (dto.sMotivoCesarea == null ? "null" : dto.sMotivoCesarea) + ", @p_cApgar = " + (dto.sApgar == null ? "null" : dto.sApgar) + ", @p_cTallaPerinatal = " + (dto.sTallaPerinatal == null ? "null" : dto.sTallaPerinatal) + ", @p_cIncubadora = " + (dto.sIncubadora == null ? "null" : dto.sIncubadora) + ", @p_cAblactacion = " + (dto.sAblactacion == null ? "null" : dto.sAblactacion)
                    + ", @p_dFechaEmision = " + (!dto.dFechaEmision.HasValue ? "null" : dto.dFechaEmision.ToString())
                    + ", @p_dFechaProximaRevaloracion = " + (!dto.dFechaProximaRevaloracion.HasValue ? "null" : dto.dFechaProximaRevaloracion.ToString())
                    + ", @p_cMotivoEdicion = " + (dto.cMotivoEdicion == null ? "null" : dto.cMotivoEdicion);

                var lb_result = false;

                // Returns true once the procedure completes; as with the update, rows affected are
                // not examined.
                l_oSqlCommand.ExecuteNonQuery();

                lb_result = true;
                return lb_result;
            }
            catch (SqlException l_oSqlException)
            {
                // Logs the create call text and rethrows the same SqlException.
                CommonLogger.EscribeLog("ExamenMedicoDao - INSERT_EXAMEN_MEDICO : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }

        /// <summary>
        /// Returns one NinoExtendedDto per row, and an empty list when nothing matches the CURP.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_NINO_ASEGURADO_BY_CURP_NINO(ExamenMedicoDto dto)
        {
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_SEARCH_NINO_ASEGURADO_BY_CURP_NINO);
                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                l_cQuery = "usp_ReadAseguradoNino @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                var l_oDataReaderVigencia = l_oSqlCommand.ExecuteReader();

                var l_oDtoList = new List<NinoExtendedDto>();

                while (l_oDataReaderVigencia.Read())
                {
                    var indice = 0;
                    // Reads four columns, ordinals 0 to 3: sCURPNino, sNombreN, sNombre and sNSS.
                    // The fourth goes to sNSS, not to the sNSSN field that the header lookup
                    // fills.
                    var XTram = new NinoExtendedDto();
                    XTram.sCURPNino = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNombreN = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNombre = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    XTram.sNSS = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);

                    l_oDtoList.Add(XTram);

                }
                l_oDataReaderVigencia.Close();

                // On success the reader is already closed, so the connection is free for the
                // caller's next command.
                return l_oDtoList;
            }
            catch (SqlException l_oSqlException)
            {
                // Same catch pattern: log with the CURP text, then rethrow.
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_NINO_ASEGURADO_BY_CURP_NINO : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }

        /// <summary>
        /// Obtiene los ninos con revaloracion en el periodo
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<ExamenMedicoExtendedDto> SEARCH_NINOS_CON_REVALORACION(ExamenMedicoExtendedDto dto)
        {
            // Takes only FechaInicioRptRevaloracion and FechaFinRptRevaloracion from the DTO.
            // Whether the range includes its end points is decided by
            // usp_ReadNinosConRevaloracion.
            var l_cQuery = string.Empty;
            try
            {
                var l_oSqlCommand = GetNewCommand(SP_SEARCH_NINOS_CON_REVALORACION);

                l_oSqlCommand.CommandType = CommandType.StoredProcedure;

                // Both dates are sent as full DateTime values, so any time part on them reaches
                // the procedure.
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.FechaInicioRptRevaloracion));
                l_oSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dto.FechaFinRptRevaloracion));

                // The dates are logged as quoted short dates in the current culture, so the log
                // drops the time part that the parameters still carry.
                l_cQuery = "usp_ReadNinosConRevaloracion @p_dFechaInicio = '" + dto.FechaInicioRptRevaloracion.ToShortDateString().ToString() + "', @p_dFechaFin = '" + dto.FechaFinRptRevaloracion.ToShortDateString().ToString() + "'";

                var l_oDataReaderVigencia = l_oSqlCommand.ExecuteReader();

                var l_oDtoList = new List<ExamenMedicoExtendedDto>();

                while (l_oDataReaderVigencia.Read())
                {
                    // Eight columns, ordinals 0 to 7, fill six properties, because three columns
                    // are merged into one name.
                    var indice = 0;
                    var l_oDto = new ExamenMedicoExtendedDto();
                    l_oDto.sCURPNino = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    // Ordinals 1, 2 and 3 are read in that order, because C# evaluates the
                    // operands of + from left to right. Each part is trimmed, and the parts are
                    // joined with single spaces. For example, " X", "Y " and " Z" give "X Y Z",
                    // while an empty middle part leaves two adjacent spaces, as in "X  Z".
                    l_oDto.NombreDelMenor = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++).Trim() + " " + DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++).Trim() + " " + DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++).Trim();
                    // FechaTramiteSolicitud is ordinal 4, followed by dFechaEmision at 5 and
                    // dFechaProximaRevaloracion at 6.
                    l_oDto.FechaTramiteSolicitud = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaEmision = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    l_oDto.dFechaProximaRevaloracion = DBNullToNotNull.GetDateTime(l_oDataReaderVigencia, indice++);
                    // EstatusSolicitud, ordinal 7, is the last column read.
                    l_oDto.EstatusSolicitud = DBNullToNotNull.GetString(l_oDataReaderVigencia, indice++);
                    l_oDtoList.Add(l_oDto);
                }
                l_oDataReaderVigencia.Close();

                return l_oDtoList;
            }
            catch (SqlException l_oSqlException)
            {
                // Logs the date range as written in l_cQuery, then rethrows the same SqlException.
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_NINOS_CON_REVALORACION : " + l_cQuery + " | Error: " + l_oSqlException.Message);
                throw l_oSqlException;
            }
        }
        #endregion Operaciones
    }
}
