/*
 * Moves ExamenMedicoDto records between SQL Server stored procedures and DTO objects, keyed by the
 * child's CURP, and also asks a scalar SQL function for a date computed from a start date and a
 * day count. Each method takes a new command from the inherited GetNewCommand and adds parameters
 * through NewInputParameter. It then either maps result rows into DTOs or runs a non-query and
 * returns true. Rows are read partly by column ordinal, so each procedure's column order is part
 * of the contract, and partly by column name. Every method builds a _log text describing its call,
 * writes it through CommonLogger when a SqlException occurs, and then rethrows.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Expediente;
using NinoExtendedDto = BELDETOR.Dto.Inscripcion.NinoExtendedDto;
namespace BELDETOR.Dao.Inscripcion
{
    /// <summary>
    /// Holds no state of its own beyond constants. The connection and transaction given to the
    /// constructor go to the AbstractDao base, and every method here works only through the
    /// inherited GetNewCommand and NewInputParameter helpers.
    /// </summary>
    public class ExamenMedicoDao: AbstractDao
    {
        /// <summary>
        /// Procedure that returns the rows for the sync read. It takes no parameters, and its
        /// columns use the same ordinal layout as usp_ReadExamenMedico.
        /// </summary>
        private const string SP_SEARCH_EXAMEN_MEDICO_SYNC = "usp_ReadSyncExamenMedico";
        /// <summary>
        /// Procedure called with a single child CURP by UPDATE_EXAMEN_MEDICO_SYNC. What it changes
        /// is decided inside the procedure.
        /// </summary>
        private const string SP_UPDATE_EXAMEN_MEDICO_SYNC = "usp_UpdateSyncExamenMedico";

        /// <summary>
        /// Returns one ExamenMedicoDto per row of usp_ReadSyncExamenMedico, or an empty list when
        /// the procedure returns no rows. Unlike the other readers in this class, it closes its
        /// reader in a finally block, so the reader is closed whether mapping succeeds or throws.
        /// </summary>
        public List<BELDETOR.Dto.ExamenMedicoDto> SEARCH_EXAMEN_MEDICO_SYNC()
        {
            // Filled with the procedure name before execution, so the log line on failure says
            // which call failed.
            string _log = "";
            var cmd = this.GetNewCommand(SP_SEARCH_EXAMEN_MEDICO_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            _log = SP_SEARCH_EXAMEN_MEDICO_SYNC;
            // Declared outside the try so the finally block can see it. It stays null if
            // ExecuteReader itself throws, which is why the finally block checks for null before
            // closing.
            SqlDataReader _dataReaderExamenMedico = null;
            try
            {
                // Runs the parameterless procedure. A SqlException raised here or while reading
                // rows goes to the catch below.
                _dataReaderExamenMedico = cmd.ExecuteReader();
                var list = new List<ExamenMedicoDto>();
                while (_dataReaderExamenMedico.Read())
                {
                    var dto = new ExamenMedicoDto();
                    // Column ordinal cursor, reset for every row. Each i++ moves to the next
                    // column, so inserting, removing or reordering an assignment in this block
                    // shifts every later field onto the wrong column. Ordinals 0 through 60 must
                    // match the procedure's SELECT order exactly.
                    int i = 0;
                    // Ordinal 0 is the child's CURP. The sync update later sends this value back
                    // as its only parameter.
                    dto.sCURPNino = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.dFechaExamen = DBNullToNotNull.GetDateTime(_dataReaderExamenMedico, i++);
                    dto.bControlCrecimiento = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bInmunizaciones = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bAlergias = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bConvulsiones = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bFimicos = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bCardiopatia = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bOncologicos = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bEndocrinos = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bHemofilicos = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bSordera = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bOtros = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    // Ordinal 13 is the first text column after the run of flags at ordinals 2 to
                    // 12. Changing it to GetBool would misread every column after it.
                    dto.sOtrosAntecedentes = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    // Ordinal 14 is read as an int. The update and insert methods send it back as
                    // SqlDbType.Int.
                    dto.iEdadMadre = DBNullToNotNull.GetInt(_dataReaderExamenMedico, i++);
                    // Ordinals 15 to 18 are four short text columns read in the order sG, sP, sC,
                    // sA, matching their order in the procedure output.
                    dto.sG = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sP = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sC = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sA = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.bControlPrenatal = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.sControlPrenatalComplicaciones = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.bVaginal = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bAbdominal = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.sMotivoCesarea = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.bHipoxiaNeonatal = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.sApgar = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    // Ordinal 26 is the only decimal read in this block. Writes send it back as
                    // SqlDbType.Decimal.
                    dto.nPesoPerinatal = DBNullToNotNull.GetDecimal(_dataReaderExamenMedico, i++);
                    dto.sTallaPerinatal = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sIncubadora = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.bSenoMaterno = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bFormula = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bMixta = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.sAblactacion = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sDestete = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sAntecedentesPersonales = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sPeso = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sTalla = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sPC = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sFC = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sFR = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sTemperatura = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    // Ordinals 41 to 52 are the physical-exam flags. Their order here follows the
                    // result set, not the order in which the write methods add their parameters.
                    dto.bCabeza= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bCavOral= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bTorax= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bExtremidades = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bAno= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bOsteomuscular= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bExpNeurologica = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bCuello = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bAbdomen = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bGenitales= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bPiel= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bDesPsicomotor= DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.sDiagnostico = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    // Ordinal 54 is read as a flag, and so is ordinal 55 on the next line. Both
                    // are sent back as Bit parameters on write.
                    dto.bApto = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.bNuevoExamen = DBNullToNotNull.GetBool(_dataReaderExamenMedico, i++);
                    dto.sNombreMedico = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    dto.sMatricula = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    // Ordinals 58 and 59 are dates read through the helper. The write methods
                    // treat both as nullable DateTime values, checking HasValue when they log
                    // them.
                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(_dataReaderExamenMedico, i++);
                    dto.dFechaProximaRevaloracion = DBNullToNotNull.GetDateTime(_dataReaderExamenMedico, i++);
                    // Ordinal 60 is the last column bound by position. Everything after it is
                    // looked up by name, so new ordinal columns must be added before this point in
                    // both the procedure and this code.
                    dto.cMotivoEdicion = DBNullToNotNull.GetString(_dataReaderExamenMedico, i++);
                    // From here on, columns are found by name through the reader's indexer, so
                    // their position in the result set does not matter. Each name must exist,
                    // because the indexer throws IndexOutOfRangeException for an unknown column. A
                    // NULL here leaves the string null instead of going through the helper.
                    dto.sApgar5Minutos = DBNull.Value.Equals(_dataReaderExamenMedico["sApgar5Minutos"]) ? null : Convert.ToString(_dataReaderExamenMedico["sApgar5Minutos"]);
                    // Nullable flags keep NULL distinct from false. DBNull becomes an empty bool?,
                    // and a bit value of 1 becomes true through Convert.ToBoolean. Callers must
                    // therefore handle three states for each of these fields.
                    dto.bRegurgitacionesOxigeno = DBNull.Value.Equals(_dataReaderExamenMedico["bRegurgitacionesOxigeno"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bRegurgitacionesOxigeno"]);
                    dto.bAplicacionMedicamentos = DBNull.Value.Equals(_dataReaderExamenMedico["bAplicacionMedicamentos"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bAplicacionMedicamentos"]);
                    dto.bEnfermedadCirculatorioCardiopatia = DBNull.Value.Equals(_dataReaderExamenMedico["bEnfermedadCirculatorioCardiopatia"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bEnfermedadCirculatorioCardiopatia"]);
                    dto.bAlimentacionEnteral = DBNull.Value.Equals(_dataReaderExamenMedico["bAlimentacionEnteral"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bAlimentacionEnteral"]);
                    dto.bReposoInmovilizacion = DBNull.Value.Equals(_dataReaderExamenMedico["bReposoInmovilizacion"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bReposoInmovilizacion"]);
                    dto.bEnfermedadTransmisible = DBNull.Value.Equals(_dataReaderExamenMedico["bEnfermedadTransmisible"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bEnfermedadTransmisible"]);
                    dto.bPadecimientoNoControlado = DBNull.Value.Equals(_dataReaderExamenMedico["bPadecimientoNoControlado"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bPadecimientoNoControlado"]);
                    dto.bValoracionEspecialista = DBNull.Value.Equals(_dataReaderExamenMedico["bValoracionEspecialista"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bValoracionEspecialista"]);
                    dto.bEstudiosLaboratorio = DBNull.Value.Equals(_dataReaderExamenMedico["bEstudiosLaboratorio"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bEstudiosLaboratorio"]);
                    dto.bHeridaContinuidadTejido = DBNull.Value.Equals(_dataReaderExamenMedico["bHeridaContinuidadTejido"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bHeridaContinuidadTejido"]);
                    dto.bCondicionesPermanentes = DBNull.Value.Equals(_dataReaderExamenMedico["bCondicionesPermanentes"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bCondicionesPermanentes"]);
                    // A text column mixed into the nullable-flag block. It follows the same rule:
                    // NULL stays null, and any other value goes through Convert.ToString.
                    dto.sIndicacionesParaAtencion = DBNull.Value.Equals(_dataReaderExamenMedico["sIndicacionesParaAtencion"]) ? null : Convert.ToString(_dataReaderExamenMedico["sIndicacionesParaAtencion"]);
                    dto.bValoracionOtraEspecialidad = DBNull.Value.Equals(_dataReaderExamenMedico["bValoracionOtraEspecialidad"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bValoracionOtraEspecialidad"]);
                    dto.sEspecifiqueOtraEspecialidad = DBNull.Value.Equals(_dataReaderExamenMedico["sEspecifiqueOtraEspecialidad"]) ? null : Convert.ToString(_dataReaderExamenMedico["sEspecifiqueOtraEspecialidad"]);
                    dto.bPresentaDiscapacidad = DBNull.Value.Equals(_dataReaderExamenMedico["bPresentaDiscapacidad"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bPresentaDiscapacidad"]);
                    dto.sReuneCondicionesColumna = DBNull.Value.Equals(_dataReaderExamenMedico["sReuneCondicionesColumna"]) ? null : Convert.ToString(_dataReaderExamenMedico["sReuneCondicionesColumna"]);
                    dto.bFisicaMotriz = DBNull.Value.Equals(_dataReaderExamenMedico["bFisicaMotriz"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bFisicaMotriz"]);
                    dto.bIntelectual = DBNull.Value.Equals(_dataReaderExamenMedico["bIntelectual"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bIntelectual"]);
                    dto.bSensorial = DBNull.Value.Equals(_dataReaderExamenMedico["bSensorial"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bSensorial"]);
                    dto.bMentalPsicosocial = DBNull.Value.Equals(_dataReaderExamenMedico["bMentalPsicosocial"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bMentalPsicosocial"]);
                    dto.bRequiereRehabilitacion = DBNull.Value.Equals(_dataReaderExamenMedico["bRequiereRehabilitacion"]) ? new bool?() : Convert.ToBoolean(_dataReaderExamenMedico["bRequiereRehabilitacion"]);
                    dto.sEspecifiqueRehabilitacion = DBNull.Value.Equals(_dataReaderExamenMedico["sEspecifiqueRehabilitacion"]) ? null : Convert.ToString(_dataReaderExamenMedico["sEspecifiqueRehabilitacion"]);
                    // The last three columns describe the examining doctor. The write methods send
                    // sMedicoCveUnidadMedica under the parameter name @p_cMedicoUnidadMedica, so
                    // the read name and the write name differ for that field.
                    dto.sMedicoCveDelegacion = DBNull.Value.Equals(_dataReaderExamenMedico["sMedicoCveDelegacion"]) ? null : Convert.ToString(_dataReaderExamenMedico["sMedicoCveDelegacion"]);
                    dto.sMedicoCveUnidadMedica = DBNull.Value.Equals(_dataReaderExamenMedico["sMedicoCveUnidadMedica"]) ? null : Convert.ToString(_dataReaderExamenMedico["sMedicoCveUnidadMedica"]);
                    dto.sMedicoCedulaProfesional = DBNull.Value.Equals(_dataReaderExamenMedico["sMedicoCedulaProfesional"]) ? null : Convert.ToString(_dataReaderExamenMedico["sMedicoCedulaProfesional"]);
                    // A new dto is created for each row, so list entries never share an instance.
                    list.Add(dto);
                }
                // Returning inside the try still runs the finally block, so the reader is closed
                // before the caller receives the list.
                return list;
            }
            catch (SqlException sqlException)
            {
                // Records which procedure failed together with the SQL Server message. _log holds
                // only the procedure name because this call has no parameters.
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_EXAMEN_MEDICO_SYNC : " + _log + " | Error: " + sqlException.Message);
                // Rethrows the same SqlException object after logging, so callers can still catch
                // SqlException.
                throw sqlException;
            }
            finally
            {
                // Skips closing when ExecuteReader never returned a reader and avoids closing it a
                // second time.
                if (_dataReaderExamenMedico != null && !_dataReaderExamenMedico.IsClosed)
                {
                    _dataReaderExamenMedico.Close();
                }
            }
        }

        /// <summary>
        /// Sends a single child CURP to usp_UpdateSyncExamenMedico. It returns true once the call
        /// completes and throws on failure, so it never returns false.
        /// </summary>
        public bool UPDATE_EXAMEN_MEDICO_SYNC(ExamenMedicoDto dto)
        {
            string _log = "";
            try
            {
                // The command is created inside the try, so a SqlException raised while it is
                // being prepared is also logged and wrapped.
                var cmd = this.GetNewCommand(SP_UPDATE_EXAMEN_MEDICO_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;
                // The CURP is the only value sent. Every other field of dto is ignored by this
                // method.
                cmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // Calls ToString on dto.sCURPNino, so a null CURP throws NullReferenceException
                // here before the procedure runs. The catch below handles only SqlException, so
                // that exception reaches the caller unlogged.
                _log = "usp_UpdateSyncExamenMedico  @p_CURPNino = " + dto.sCURPNino.ToString();
                bool returnValue = false;
                // The number of rows affected, returned by ExecuteNonQuery, is discarded.
                cmd.ExecuteNonQuery();
                // True means only that ExecuteNonQuery did not throw. The affected-row count
                // is not checked, so a CURP that matches no exam still returns true.
                returnValue = true;
                return returnValue;
            }
            catch (SqlException sqlException)
            {
                // Writes the same text that the wrapping exception below carries, so the log and
                // the exception message match.
                CommonLogger.EscribeLog("ExamenMedicoDao - UPDATE_EXAMEN_MEDICO_SYNC : " + _log + " | Error: " + sqlException.Message);
                // Unlike the other methods in this class, the failure is rethrown as a plain
                // Exception holding the log text and message, not as the original SqlException.
                // Callers that catch SqlException will not catch it, and the SQL error number is
                // not carried in the exception.
                throw new Exception("ExamenMedicoDao - UPDATE_EXAMEN_MEDICO_SYNC : " + _log + " | Error: " + sqlException.Message);
            }
        }
    /// <summary>
    /// Passes the connection and transaction to AbstractDao. Every command in this class comes from
    /// the base through GetNewCommand.
    /// </summary>
    public ExamenMedicoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Procedure that returns the header data for one child and the insured person, looked up
        /// by CURP.
        /// </summary>
        private const string SP_GET_HEADER_BY_CURP_NINO = "usp_ReadNinoUni";
        /// <summary>
        /// Fills a single NinoExtendedDto from usp_ReadNinoUni. If several rows come back, each row
        /// overwrites the same object, so the last row wins. If no rows come back, the caller
        /// receives a new, unfilled NinoExtendedDto rather than null.
        /// </summary>
        public NinoExtendedDto GET_HEADER_BY_CURP_NINO(ExamenMedicoDto dto)
        {
            string _log = "";
            try
            {
                var cmd = this.GetNewCommand(SP_GET_HEADER_BY_CURP_NINO);
                cmd.CommandType = CommandType.StoredProcedure;
                // Parameter name differs from the mixed-case @p_cCurpNino used by
                // usp_ReadExamenMedico. Each name must match its own procedure's declaration.
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // A null CURP is logged as the text "null" instead of throwing, unlike the sync
                // update.
                _log = "usp_ReadNinoUni @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                // The reader is closed only on the normal path, at the Close call after the loop.
                var _dataReader = cmd.ExecuteReader();
                // Created before the loop, so an empty result still yields a DTO with default
                // property values.
                var dto2 = new NinoExtendedDto();
                // Assigns the same dto2 on each pass, so nothing from earlier rows survives except
                // the columns that are always overwritten.
                while (_dataReader.Read())
                {
                    // Columns are read by name with Convert.ToString. For a NULL column this gives
                    // an empty string, not null, which differs from the null strings that the exam
                    // readers produce.
                    dto2.sApellidoPaternoN = Convert.ToString(_dataReader["ApePaternoNino"]);
                    dto2.sApellidoMaternoN = Convert.ToString(_dataReader["ApeMaternoNino"]);
                    dto2.sNombreN = Convert.ToString(_dataReader["NombreNino"]);
                    dto2.sNSS = Convert.ToString(_dataReader["NSS"]);
                    dto2.sCURPNino = Convert.ToString(_dataReader["CURPNino"]);
                    // The fields without the N suffix hold the insured person's data from the
                    // Asegurado columns. The N-suffixed fields above hold the child's.
                    dto2.sApellidoPaterno = Convert.ToString(_dataReader["ApePaternoAsegurado"]);
                    dto2.sApellidoMaterno = Convert.ToString(_dataReader["ApeMaternoAsegurado"]);
                    dto2.sNombre = Convert.ToString(_dataReader["NombreAsegurado"]);
                    // Convert.ToDateTime throws InvalidCastException on DBNull, so a row with NULL
                    // FechaNacimiento makes this method throw. That exception is not a
                    // SqlException, so it is not logged by the catch below.
                    dto2.dFechaNacimientoN = Convert.ToDateTime(_dataReader["FechaNacimiento"]);
                    dto2.sCURP = Convert.ToString(_dataReader["CURPAsegurado"]);
                    dto2.sDirectoraN = Convert.ToString(_dataReader["Directora"]);
                    dto2.sCveUnidadMedica = Convert.ToString(_dataReader["CveUnidadMedica"]);
                    // The UMF column is stored in sNombreumN, and the field name is kept as it
                    // stands.
                    dto2.sNombreumN = Convert.ToString(_dataReader["UMF"]);
                    dto2.sGeneroN = Convert.ToString(_dataReader["Genero"]);
                }
                // Closed before returning so the connection can run its next command.
                _dataReader.Close();
                return dto2;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("ExamenMedicoDao - GET_HEADER_BY_CURP_NINO : " + _log + " | Error: " + sqlException.Message);
                // Rethrows the original SqlException after logging it with the CURP that was
                // queried.
                throw sqlException;
            }
        }
        /// <summary>
        /// Procedure that returns every exam for one child. Its columns follow the same ordinal
        /// layout as usp_ReadSyncExamenMedico, with FolioSol added.
        /// </summary>
        private const string SP_SEARCH_EXAMEN_MEDICO_BY_CURP_NINO = "usp_ReadExamenMedico";
        /// <summary>
        /// Returns one ExamenMedicoExtendedDto per exam row for the given CURP, or an empty list.
        /// The mapping duplicates SEARCH_EXAMEN_MEDICO_SYNC, so a column change in the exam result
        /// set has to be applied in both methods.
        /// </summary>
        public List<ExamenMedicoExtendedDto> SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(ExamenMedicoDto dto)
        {
            string _log = "";
            try
            {
                var cmd = this.GetNewCommand(SP_SEARCH_EXAMEN_MEDICO_BY_CURP_NINO);
                cmd.CommandType = CommandType.StoredProcedure;
                // Only the CURP from dto is used. All other fields of the incoming dto are
                // ignored.
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                _log = "usp_ReadExamenMedico @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                // Closed only on the success path, at the Close call after the loop.
                var _dataReader = cmd.ExecuteReader();
                var list = new List<ExamenMedicoExtendedDto>();
                while (_dataReader.Read())
                {
                    // The extended DTO carries the same exam fields plus sFolioSol, and one
                    // instance is created per row.
                    var dto2 = new ExamenMedicoExtendedDto();
                    // Ordinal cursor for this row. Ordinals 0 to 60 must match the sync read
                    // layout exactly.
                    int i = 0;
                    dto2.sCURPNino = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.dFechaExamen = DBNullToNotNull.GetDateTime(_dataReader, i++);
                    dto2.bControlCrecimiento = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bInmunizaciones = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bAlergias = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bConvulsiones = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bFimicos = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bCardiopatia = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bOncologicos = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bEndocrinos = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bHemofilicos = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bSordera = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bOtros = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sOtrosAntecedentes = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.iEdadMadre = DBNullToNotNull.GetInt(_dataReader, i++);
                    dto2.sG = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sP = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sC = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sA = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.bControlPrenatal = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sControlPrenatalComplicaciones = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.bVaginal = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bAbdominal = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sMotivoCesarea = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.bHipoxiaNeonatal = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sApgar = DBNullToNotNull.GetString(_dataReader, i++);
                    // Ordinal 26, the decimal column. Its position must agree with the procedure
                    // output, just as in the sync read.
                    dto2.nPesoPerinatal = DBNullToNotNull.GetDecimal(_dataReader, i++);
                    dto2.sTallaPerinatal = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sIncubadora = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.bSenoMaterno = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bFormula = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bMixta = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sAblactacion = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sDestete = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sAntecedentesPersonales = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sPeso = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sTalla = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sPC = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sFC = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sFR = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sTemperatura = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.bCabeza= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bCavOral= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bTorax= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bExtremidades = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bAno= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bOsteomuscular= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bExpNeurologica = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bCuello = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bAbdomen = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bGenitales= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bPiel= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bDesPsicomotor= DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sDiagnostico = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.bApto = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.bNuevoExamen = DBNullToNotNull.GetBool(_dataReader, i++);
                    dto2.sNombreMedico = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sMatricula = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.dFechaEmision = DBNullToNotNull.GetDateTime(_dataReader, i++);
                    dto2.dFechaProximaRevaloracion = DBNullToNotNull.GetDateTime(_dataReader, i++);
                    // Ordinal 60 is the last positional read. The columns after it are found by
                    // name.
                    dto2.cMotivoEdicion = DBNullToNotNull.GetString(_dataReader, i++);
                    // Name-based columns keep NULL as null or as an empty bool?, as in the sync
                    // read.
                    dto2.sApgar5Minutos = DBNull.Value.Equals(_dataReader["sApgar5Minutos"]) ? null : Convert.ToString(_dataReader["sApgar5Minutos"]);
                    dto2.bRegurgitacionesOxigeno = DBNull.Value.Equals(_dataReader["bRegurgitacionesOxigeno"]) ? new bool?() : Convert.ToBoolean(_dataReader["bRegurgitacionesOxigeno"]);
                    dto2.bAplicacionMedicamentos = DBNull.Value.Equals(_dataReader["bAplicacionMedicamentos"]) ? new bool?() : Convert.ToBoolean(_dataReader["bAplicacionMedicamentos"]);
                    dto2.bEnfermedadCirculatorioCardiopatia = DBNull.Value.Equals(_dataReader["bEnfermedadCirculatorioCardiopatia"]) ? new bool?() : Convert.ToBoolean(_dataReader["bEnfermedadCirculatorioCardiopatia"]);
                    dto2.bAlimentacionEnteral = DBNull.Value.Equals(_dataReader["bAlimentacionEnteral"]) ? new bool?() : Convert.ToBoolean(_dataReader["bAlimentacionEnteral"]);
                    dto2.bReposoInmovilizacion = DBNull.Value.Equals(_dataReader["bReposoInmovilizacion"]) ? new bool?() : Convert.ToBoolean(_dataReader["bReposoInmovilizacion"]);
                    dto2.bEnfermedadTransmisible = DBNull.Value.Equals(_dataReader["bEnfermedadTransmisible"]) ? new bool?() : Convert.ToBoolean(_dataReader["bEnfermedadTransmisible"]);
                    dto2.bPadecimientoNoControlado = DBNull.Value.Equals(_dataReader["bPadecimientoNoControlado"]) ? new bool?() : Convert.ToBoolean(_dataReader["bPadecimientoNoControlado"]);
                    dto2.bValoracionEspecialista = DBNull.Value.Equals(_dataReader["bValoracionEspecialista"]) ? new bool?() : Convert.ToBoolean(_dataReader["bValoracionEspecialista"]);
                    dto2.bEstudiosLaboratorio = DBNull.Value.Equals(_dataReader["bEstudiosLaboratorio"]) ? new bool?() : Convert.ToBoolean(_dataReader["bEstudiosLaboratorio"]);
                    dto2.bHeridaContinuidadTejido = DBNull.Value.Equals(_dataReader["bHeridaContinuidadTejido"]) ? new bool?() : Convert.ToBoolean(_dataReader["bHeridaContinuidadTejido"]);
                    dto2.bCondicionesPermanentes = DBNull.Value.Equals(_dataReader["bCondicionesPermanentes"]) ? new bool?() : Convert.ToBoolean(_dataReader["bCondicionesPermanentes"]);
                    dto2.sIndicacionesParaAtencion = DBNull.Value.Equals(_dataReader["sIndicacionesParaAtencion"]) ? null : Convert.ToString(_dataReader["sIndicacionesParaAtencion"]);
                    dto2.bValoracionOtraEspecialidad = DBNull.Value.Equals(_dataReader["bValoracionOtraEspecialidad"]) ? new bool?() : Convert.ToBoolean(_dataReader["bValoracionOtraEspecialidad"]);
                    dto2.sEspecifiqueOtraEspecialidad = DBNull.Value.Equals(_dataReader["sEspecifiqueOtraEspecialidad"]) ? null : Convert.ToString(_dataReader["sEspecifiqueOtraEspecialidad"]);
                    dto2.bPresentaDiscapacidad = DBNull.Value.Equals(_dataReader["bPresentaDiscapacidad"]) ? new bool?() : Convert.ToBoolean(_dataReader["bPresentaDiscapacidad"]);
                    dto2.sReuneCondicionesColumna = DBNull.Value.Equals(_dataReader["sReuneCondicionesColumna"]) ? null : Convert.ToString(_dataReader["sReuneCondicionesColumna"]);
                    dto2.bFisicaMotriz = DBNull.Value.Equals(_dataReader["bFisicaMotriz"]) ? new bool?() : Convert.ToBoolean(_dataReader["bFisicaMotriz"]);
                    dto2.bIntelectual = DBNull.Value.Equals(_dataReader["bIntelectual"]) ? new bool?() : Convert.ToBoolean(_dataReader["bIntelectual"]);
                    dto2.bSensorial = DBNull.Value.Equals(_dataReader["bSensorial"]) ? new bool?() : Convert.ToBoolean(_dataReader["bSensorial"]);
                    dto2.bMentalPsicosocial = DBNull.Value.Equals(_dataReader["bMentalPsicosocial"]) ? new bool?() : Convert.ToBoolean(_dataReader["bMentalPsicosocial"]);
                    dto2.bRequiereRehabilitacion = DBNull.Value.Equals(_dataReader["bRequiereRehabilitacion"]) ? new bool?() : Convert.ToBoolean(_dataReader["bRequiereRehabilitacion"]);
                    dto2.sEspecifiqueRehabilitacion = DBNull.Value.Equals(_dataReader["sEspecifiqueRehabilitacion"]) ? null : Convert.ToString(_dataReader["sEspecifiqueRehabilitacion"]);
                    dto2.sMedicoCveDelegacion = DBNull.Value.Equals(_dataReader["sMedicoCveDelegacion"]) ? null : Convert.ToString(_dataReader["sMedicoCveDelegacion"]);
                    dto2.sMedicoCveUnidadMedica = DBNull.Value.Equals(_dataReader["sMedicoCveUnidadMedica"]) ? null : Convert.ToString(_dataReader["sMedicoCveUnidadMedica"]);
                    dto2.sMedicoCedulaProfesional = DBNull.Value.Equals(_dataReader["sMedicoCedulaProfesional"]) ? null : Convert.ToString(_dataReader["sMedicoCedulaProfesional"]);
                    // FolioSol is read by name through the helper's name-based overload. It is the
                    // only column this method reads that the sync read does not.
                    dto2.sFolioSol = DBNullToNotNull.GetString(_dataReader, "FolioSol");
                    // Each exam becomes its own list entry, so a child with three exams yields
                    // three entries.
                    list.Add(dto2);
                }
                // Closed before returning so later commands on the same connection can run.
                _dataReader.Close();
                return list;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_EXAMEN_MEDICO_BY_CURP_NINO : " + _log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Procedure that writes an edited exam. It receives every exam field as a parameter.
        /// </summary>
        private const string SP_UPDATE_EXAMEN_MEDICO = "usp_UpdateExamenMedico";
        /// <summary>
        /// Sends every field of dto to usp_UpdateExamenMedico and returns true when the call
        /// completes. A SqlException is logged with the full parameter text and rethrown, so false
        /// is never returned.
        /// </summary>
        public bool UPDATE_EXAMEN_MEDICO(ExamenMedicoDto dto)
        {
            string _log = "";
            try
            {
                var cmd = this.GetNewCommand(SP_UPDATE_EXAMEN_MEDICO);
                cmd.CommandType = CommandType.StoredProcedure;
                // With CommandType.StoredProcedure, SqlClient binds parameters by name, so the
                // order of these Add calls does not have to follow the procedure signature. Each
                // name must match exactly, however.
                cmd.Parameters.Add(NewInputParameter("@p_iEdadMadre", SqlDbType.Int, dto.iEdadMadre));
                // dFechaExamen is a non-nullable DateTime, because the log below calls
                // ToShortDateString on it directly.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaExamen", SqlDbType.DateTime, dto.dFechaExamen));
                cmd.Parameters.Add(NewInputParameter("@p_lControlCrecimiento", SqlDbType.Bit, dto.bControlCrecimiento));
                cmd.Parameters.Add(NewInputParameter("@p_lInmunizaciones", SqlDbType.Bit, dto.bInmunizaciones));
                cmd.Parameters.Add(NewInputParameter("@p_lAlergias", SqlDbType.Bit, dto.bAlergias));
                cmd.Parameters.Add(NewInputParameter("@p_lConvulsiones", SqlDbType.Bit, dto.bConvulsiones));
                cmd.Parameters.Add(NewInputParameter("@p_lFimicos", SqlDbType.Bit, dto.bFimicos));
                cmd.Parameters.Add(NewInputParameter("@p_lCardiopatia", SqlDbType.Bit, dto.bCardiopatia));
                cmd.Parameters.Add(NewInputParameter("@p_lApto", SqlDbType.Bit, dto.bApto));
                cmd.Parameters.Add(NewInputParameter("@p_lNuevoExamen", SqlDbType.Bit, dto.bNuevoExamen));
                cmd.Parameters.Add(NewInputParameter("@p_lExpNeurologica", SqlDbType.Bit, dto.bExpNeurologica));
                cmd.Parameters.Add(NewInputParameter("@p_lCuello", SqlDbType.Bit, dto.bCuello));
                cmd.Parameters.Add(NewInputParameter("@p_lAbdomen", SqlDbType.Bit, dto.bAbdomen));
                cmd.Parameters.Add(NewInputParameter("@p_lGenitales", SqlDbType.Bit, dto.bGenitales));
                cmd.Parameters.Add(NewInputParameter("@p_lPiel", SqlDbType.Bit, dto.bPiel));
                cmd.Parameters.Add(NewInputParameter("@p_lDesPsicomotor", SqlDbType.Bit, dto.bDesPsicomotor));
                cmd.Parameters.Add(NewInputParameter("@p_lCabeza", SqlDbType.Bit, dto.bCabeza));
                cmd.Parameters.Add(NewInputParameter("@p_lCavOral", SqlDbType.Bit, dto.bCavOral));
                cmd.Parameters.Add(NewInputParameter("@p_lTorax", SqlDbType.Bit, dto.bTorax));
                cmd.Parameters.Add(NewInputParameter("@p_lExtremidades", SqlDbType.Bit, dto.bExtremidades));
                cmd.Parameters.Add(NewInputParameter("@p_lAno", SqlDbType.Bit, dto.bAno));
                cmd.Parameters.Add(NewInputParameter("@p_lOsteomuscular", SqlDbType.Bit, dto.bOsteomuscular));
                cmd.Parameters.Add(NewInputParameter("@p_lVaginal", SqlDbType.Bit, dto.bVaginal));
                cmd.Parameters.Add(NewInputParameter("@p_lAbdominal", SqlDbType.Bit, dto.bAbdominal));
                cmd.Parameters.Add(NewInputParameter("@p_lHipoxiaNeonatal", SqlDbType.Bit, dto.bHipoxiaNeonatal));
                cmd.Parameters.Add(NewInputParameter("@p_lSenoMaterno", SqlDbType.Bit, dto.bSenoMaterno));
                cmd.Parameters.Add(NewInputParameter("@p_lFormula", SqlDbType.Bit, dto.bFormula));
                cmd.Parameters.Add(NewInputParameter("@p_lMixta", SqlDbType.Bit, dto.bMixta));
                cmd.Parameters.Add(NewInputParameter("@p_lOncologicos", SqlDbType.Bit, dto.bOncologicos));
                cmd.Parameters.Add(NewInputParameter("@p_lEndocrinos", SqlDbType.Bit, dto.bEndocrinos));
                cmd.Parameters.Add(NewInputParameter("@p_lHemofilicos", SqlDbType.Bit, dto.bHemofilicos));
                cmd.Parameters.Add(NewInputParameter("@p_lSordera", SqlDbType.Bit, dto.bSordera));
                cmd.Parameters.Add(NewInputParameter("@p_lOtros", SqlDbType.Bit, dto.bOtros));
                cmd.Parameters.Add(NewInputParameter("@p_lControlPrenatal", SqlDbType.Bit, dto.bControlPrenatal));
                // The only decimal parameter. It carries the value read at ordinal 26.
                cmd.Parameters.Add(NewInputParameter("@p_nPesoPerinatal", SqlDbType.Decimal, dto.nPesoPerinatal));
                cmd.Parameters.Add(NewInputParameter("@p_cDiagnostico", SqlDbType.VarChar, dto.sDiagnostico));
                cmd.Parameters.Add(NewInputParameter("@p_cNombreMedico", SqlDbType.VarChar, dto.sNombreMedico));
                // The child's CURP is sent like any other field. Which row gets updated is decided
                // inside the procedure.
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cOtrosAntecedentes", SqlDbType.VarChar, dto.sOtrosAntecedentes));
                cmd.Parameters.Add(NewInputParameter("@p_cG", SqlDbType.VarChar, dto.sG));
                cmd.Parameters.Add(NewInputParameter("@p_cP", SqlDbType.VarChar, dto.sP));
                cmd.Parameters.Add(NewInputParameter("@p_cC", SqlDbType.VarChar, dto.sC));
                cmd.Parameters.Add(NewInputParameter("@p_cA", SqlDbType.VarChar, dto.sA));
                cmd.Parameters.Add(NewInputParameter("@p_cFR", SqlDbType.VarChar, dto.sFR));
                cmd.Parameters.Add(NewInputParameter("@p_cTemperatura", SqlDbType.VarChar, dto.sTemperatura));
                cmd.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));
                cmd.Parameters.Add(NewInputParameter("@p_cDestete", SqlDbType.VarChar, dto.sDestete));
                cmd.Parameters.Add(NewInputParameter("@p_cAntecedentesPersonales", SqlDbType.VarChar, dto.sAntecedentesPersonales));
                cmd.Parameters.Add(NewInputParameter("@p_cPeso", SqlDbType.VarChar, dto.sPeso));
                cmd.Parameters.Add(NewInputParameter("@p_cTalla", SqlDbType.VarChar, dto.sTalla));
                cmd.Parameters.Add(NewInputParameter("@p_cPC", SqlDbType.VarChar, dto.sPC));
                cmd.Parameters.Add(NewInputParameter("@p_cFC", SqlDbType.VarChar, dto.sFC));
                cmd.Parameters.Add(NewInputParameter("@p_cControlPrenatalComplicaciones", SqlDbType.VarChar, dto.sControlPrenatalComplicaciones));
                cmd.Parameters.Add(NewInputParameter("@p_cMotivoCesarea", SqlDbType.VarChar, dto.sMotivoCesarea));
                cmd.Parameters.Add(NewInputParameter("@p_cApgar", SqlDbType.VarChar, dto.sApgar));
                cmd.Parameters.Add(NewInputParameter("@p_cTallaPerinatal", SqlDbType.VarChar, dto.sTallaPerinatal));
                cmd.Parameters.Add(NewInputParameter("@p_cIncubadora", SqlDbType.VarChar, dto.sIncubadora));
                cmd.Parameters.Add(NewInputParameter("@p_cAblactacion", SqlDbType.VarChar, dto.sAblactacion));
                // These two dates are nullable. How NewInputParameter turns an empty value into a
                // SQL parameter is decided by that helper.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaProximaRevaloracion", SqlDbType.DateTime, dto.dFechaProximaRevaloracion));
                cmd.Parameters.Add(NewInputParameter("@p_cMotivoEdicion", SqlDbType.VarChar, dto.cMotivoEdicion));
                // From here on, the parameters are the nullable fields that the readers map by
                // column name.
                cmd.Parameters.Add(NewInputParameter("@p_cApgar5Minutos", SqlDbType.VarChar, dto.sApgar5Minutos));
                cmd.Parameters.Add(NewInputParameter("@p_lRegurgitacionesOxigeno", SqlDbType.Bit, dto.bRegurgitacionesOxigeno));
                cmd.Parameters.Add(NewInputParameter("@p_lAplicacionMedicamentos", SqlDbType.Bit, dto.bAplicacionMedicamentos));
                cmd.Parameters.Add(NewInputParameter("@p_lEnfermedadCirculatorioCardiopatia", SqlDbType.Bit, dto.bEnfermedadCirculatorioCardiopatia));
                cmd.Parameters.Add(NewInputParameter("@p_lAlimentacionEnteral", SqlDbType.Bit, dto.bAlimentacionEnteral));
                cmd.Parameters.Add(NewInputParameter("@p_lReposoInmovilizacion", SqlDbType.Bit, dto.bReposoInmovilizacion));
                cmd.Parameters.Add(NewInputParameter("@p_lEnfermedadTransmisible", SqlDbType.Bit, dto.bEnfermedadTransmisible));
                cmd.Parameters.Add(NewInputParameter("@p_lPadecimientoNoControlado", SqlDbType.Bit, dto.bPadecimientoNoControlado));
                cmd.Parameters.Add(NewInputParameter("@p_lValoracionEspecialista", SqlDbType.Bit, dto.bValoracionEspecialista));
                cmd.Parameters.Add(NewInputParameter("@p_lEstudiosLaboratorio", SqlDbType.Bit, dto.bEstudiosLaboratorio));
                cmd.Parameters.Add(NewInputParameter("@p_lHeridaContinuidadTejido", SqlDbType.Bit, dto.bHeridaContinuidadTejido));
                cmd.Parameters.Add(NewInputParameter("@p_lCondicionesPermanentes", SqlDbType.Bit, dto.bCondicionesPermanentes));
                cmd.Parameters.Add(NewInputParameter("@p_cIndicacionesParaAtencion", SqlDbType.VarChar, dto.sIndicacionesParaAtencion));
                cmd.Parameters.Add(NewInputParameter("@p_lValoracionOtraEspecialidad", SqlDbType.Bit, dto.bValoracionOtraEspecialidad));
                cmd.Parameters.Add(NewInputParameter("@p_cEspecifiqueOtraEspecialidad", SqlDbType.VarChar, dto.sEspecifiqueOtraEspecialidad));
                cmd.Parameters.Add(NewInputParameter("@p_lPresentaDiscapacidad", SqlDbType.Bit, dto.bPresentaDiscapacidad));
                cmd.Parameters.Add(NewInputParameter("@p_cReuneCondicionesColumna", SqlDbType.VarChar, dto.sReuneCondicionesColumna));
                cmd.Parameters.Add(NewInputParameter("@p_lFisicaMotriz", SqlDbType.Bit, dto.bFisicaMotriz));
                cmd.Parameters.Add(NewInputParameter("@p_lIntelectual", SqlDbType.Bit, dto.bIntelectual));
                cmd.Parameters.Add(NewInputParameter("@p_lSensorial", SqlDbType.Bit, dto.bSensorial));
                cmd.Parameters.Add(NewInputParameter("@p_lMentalPsicosocial", SqlDbType.Bit, dto.bMentalPsicosocial));
                cmd.Parameters.Add(NewInputParameter("@p_lRequiereRehabilitacion", SqlDbType.Bit, dto.bRequiereRehabilitacion));
                cmd.Parameters.Add(NewInputParameter("@p_cEspecifiqueRehabilitacion", SqlDbType.VarChar, dto.sEspecifiqueRehabilitacion));
                cmd.Parameters.Add(NewInputParameter("@p_cMedicoCveDelegacion", SqlDbType.VarChar, dto.sMedicoCveDelegacion));
                // Parameter name omits "Cve" even though the property includes it. The procedure's
                // declared name is what matters, so the property name alone is not enough to find
                // it.
                cmd.Parameters.Add(NewInputParameter("@p_cMedicoUnidadMedica", SqlDbType.VarChar, dto.sMedicoCveUnidadMedica));
                cmd.Parameters.Add(NewInputParameter("@p_cMedicoCedulaProfesional", SqlDbType.VarChar, dto.sMedicoCedulaProfesional));
                // Built after all parameters are added and used only in the failure log. Most
                // nullable values print as "null", but sTemperatura, sMatricula and sDestete are
                // concatenated directly, so a null prints as nothing, for example "@p_cTemperatura
                // = , ". Dates print with ToShortDateString or ToString in the current culture, so
                // the log format depends on the machine's regional settings.
                _log = "usp_UpdateExamenMedico @p_iEdadMadre = " + dto.iEdadMadre.ToString() + ", @p_dFechaExamen = " + dto.dFechaExamen.ToShortDateString() + ", @p_lControlCrecimiento = " + dto.bControlCrecimiento.ToString() + ", @p_lInmunizaciones = " + dto.bInmunizaciones.ToString() + ", @p_lAlergias = " + dto.bAlergias.ToString() + ", @p_lConvulsiones = " + dto.bConvulsiones.ToString() + ", @p_lFimicos = " + dto.bFimicos.ToString() + ", @p_lCardiopatia = " + dto.bCardiopatia.ToString() + ", @p_lApto = " + dto.bApto.ToString() + ", @p_lNuevoExamen = " + dto.bNuevoExamen.ToString() + ", @p_lExpNeurologica = " + dto.bExpNeurologica.ToString() + ", @p_lCuello = " + dto.bCuello.ToString() + ", @p_lAbdomen = " + dto.bAbdomen.ToString() + ", @p_lGenitales = " + dto.bGenitales.ToString() + ", @p_lPiel = " + dto.bPiel.ToString() + ", @p_lDesPsicomotor = " + dto.bDesPsicomotor.ToString() + ", @p_lCabeza = " + dto.bCabeza.ToString() + ", @p_lCavOral = " + dto.bCavOral.ToString() + ", @p_lTorax = " + dto.bTorax.ToString() + ", @p_lExtremidades = " + dto.bExtremidades.ToString() + ", @p_lAno = " + dto.bAno.ToString() + ", @p_lOsteomuscular = " + dto.bOsteomuscular.ToString() + ", @p_lVaginal = " + dto.bVaginal.ToString() + ", @p_lAbdominal = " + dto.bAbdominal.ToString() + ", @p_lHipoxiaNeonatal = " + dto.bHipoxiaNeonatal.ToString() + ", @p_lSenoMaterno = " + dto.bSenoMaterno.ToString() + ", @p_lFormula = " + dto.bFormula.ToString() + ", @p_lMixta = " + dto.bMixta.ToString() + ", @p_lOncologicos = " + dto.bOncologicos.ToString() + ", @p_lEndocrinos = " + dto.bEndocrinos.ToString() + ", @p_lHemofilicos = " + dto.bHemofilicos.ToString() + ", @p_lSordera = " + dto.bSordera.ToString() + ", @p_lOtros = " + dto.bOtros.ToString() + ", @p_lControlPrenatal = " + dto.bControlPrenatal.ToString() + ", @p_nPesoPerinatal = " + dto.nPesoPerinatal.ToString() + ", @p_cDiagnostico = " + (dto.sDiagnostico == null ? "null" : dto.sDiagnostico) + ", @p_cNombreMedico = " + (dto.sNombreMedico == null ? "null" : dto.sNombreMedico) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cOtrosAntecedentes = " + (dto.sOtrosAntecedentes == null ? "null" : dto.sOtrosAntecedentes) + ", @p_cG = " + (dto.sG == null ? "null" : dto.sG) + ", @p_cP = " + (dto.sP == null ? "null" : dto.sP) + ", @p_cC = " + (dto.sC == null ? "null" : dto.sC) + ", @p_cA = " + (dto.sA == null ? "null" : dto.sA) + ", @p_cFR = " + (dto.sFR == null ? "null" : dto.sFR) + ", @p_cTemperatura = " + dto.sTemperatura + ", @p_cMatricula = " + dto.sMatricula + ", @p_cDestete = " + dto.sDestete + ", @p_cAntecedentesPersonales = " + (dto.sAntecedentesPersonales == null ? "null" : dto.sAntecedentesPersonales) + ", @p_cPeso = " + (dto.sPeso == null ? "null" : dto.sPeso) + ", @p_cTalla = " + (dto.sTalla == null ? "null" : dto.sTalla) + ", @p_cPC = " + (dto.sPC == null ? "null" : dto.sPC) + ", @p_cFC = " + (dto.sFC == null ? "null" : dto.sFC) + ", @p_cControlPrenatalComplicaciones = " + (dto.sControlPrenatalComplicaciones == null ? "null" : dto.sControlPrenatalComplicaciones) + ", @p_cMotivoCesarea = " + (dto.sMotivoCesarea == null ? "null" : dto.sMotivoCesarea) + ", @p_cApgar = " + (dto.sApgar == null ? "null" : dto.sApgar) + ", @p_cTallaPerinatal = " + (dto.sTallaPerinatal == null ? "null" : dto.sTallaPerinatal) + ", @p_cIncubadora = " + (dto.sIncubadora == null ? "null" : dto.sIncubadora) + ", @p_cAblactacion = " + (dto.sAblactacion == null ? "null" : dto.sAblactacion) + ", @p_dFechaEmision = " + (!dto.dFechaEmision.HasValue ? "null" : dto.dFechaEmision.ToString()) + ", @p_dFechaProximaRevaloracion" + (!dto.dFechaProximaRevaloracion.HasValue ? "null" : dto.dFechaProximaRevaloracion.ToString()) + ", @p_cMotivoEdicion = " + (dto.cMotivoEdicion == null ? "null" : dto.cMotivoEdicion) + ", @p_cApgar5Minutos = " + (dto.sApgar5Minutos == null ? "null" : dto.sApgar5Minutos.ToString()) + ", @p_lRegurgitacionesOxigeno = " + (!dto.bRegurgitacionesOxigeno.HasValue ? "null" : dto.bRegurgitacionesOxigeno.ToString()) + ", @p_lAplicacionMedicamentos = " + (!dto.bAplicacionMedicamentos.HasValue ? "null" : dto.bAplicacionMedicamentos.ToString()) + ", @p_lEnfermedadCirculatorioCardiopatia = " + (!dto.bEnfermedadCirculatorioCardiopatia.HasValue ? "null" : dto.bEnfermedadCirculatorioCardiopatia.ToString()) + ", @p_lAlimentacionEnteral = " + (!dto.bAlimentacionEnteral.HasValue ? "null" : dto.bAlimentacionEnteral.ToString()) + ", @p_lReposoInmovilizacion = " + (!dto.bReposoInmovilizacion.HasValue ? "null" : dto.bReposoInmovilizacion.ToString()) + ", @p_lEnfermedadTransmisible = " + (!dto.bEnfermedadTransmisible.HasValue ? "null" : dto.bEnfermedadTransmisible.ToString()) + ", @p_lPadecimientoNoControlado = " + (!dto.bPadecimientoNoControlado.HasValue ? "null" : dto.bPadecimientoNoControlado.ToString()) + ", @p_lValoracionEspecialista = " + (!dto.bValoracionEspecialista.HasValue ? "null" : dto.bValoracionEspecialista.ToString()) + ", @p_lEstudiosLaboratorio = " + (!dto.bEstudiosLaboratorio.HasValue ? "null" : dto.bEstudiosLaboratorio.ToString()) + ", @p_lHeridaContinuidadTejido = " + (!dto.bHeridaContinuidadTejido.HasValue ? "null" : dto.bHeridaContinuidadTejido.ToString()) + ", @p_lCondicionesPermanentes = " + (!dto.bCondicionesPermanentes.HasValue ? "null" : dto.bCondicionesPermanentes.ToString()) + ", @p_cIndicacionesParaAtencion = " + (dto.sIndicacionesParaAtencion == null ? "null" : dto.sIndicacionesParaAtencion.ToString()) + ", @p_lValoracionOtraEspecialidad = " + (!dto.bValoracionOtraEspecialidad.HasValue ? "null" : dto.bValoracionOtraEspecialidad.ToString()) + ", @p_cEspecifiqueOtraEspecialidad = " + (dto.sEspecifiqueOtraEspecialidad == null ? "null" : dto.sEspecifiqueOtraEspecialidad.ToString()) + ", @p_lPresentaDiscapacidad = " + (!dto.bPresentaDiscapacidad.HasValue ? "null" : dto.bPresentaDiscapacidad.ToString()) + ", @p_cReuneCondicionesColumna = " + (dto.sReuneCondicionesColumna == null ? "null" : dto.sReuneCondicionesColumna.ToString()) + ", @p_lFisicaMotriz = " + (!dto.bFisicaMotriz.HasValue ? "null" : dto.bFisicaMotriz.ToString()) + ", @p_lIntelectual = " + (!dto.bIntelectual.HasValue ? "null" : dto.bIntelectual.ToString()) + ", @p_lSensorial = " + (!dto.bSensorial.HasValue ? "null" : dto.bSensorial.ToString()) + ", @p_lMentalPsicosocial = " + (!dto.bMentalPsicosocial.HasValue ? "null" : dto.bMentalPsicosocial.ToString()) + ", @p_lRequiereRehabilitacion = " + (!dto.bRequiereRehabilitacion.HasValue ? "null" : dto.bRequiereRehabilitacion.ToString()) + ", @p_cEspecifiqueRehabilitacion = " + (dto.sEspecifiqueRehabilitacion == null ? "null" : dto.sEspecifiqueRehabilitacion.ToString()) + ", @p_cMedicoCveDelegacion = " + (dto.sMedicoCveDelegacion == null ? "null" : dto.sMedicoCveDelegacion.ToString()) + ", @p_cMedicoUnidadMedica = " + (dto.sMedicoCveUnidadMedica == null ? "null" : dto.sMedicoCveUnidadMedica.ToString()) + ", @p_cMedicoCedulaProfesional = " + (dto.sMedicoCedulaProfesional == null ? "null" : dto.sMedicoCedulaProfesional.ToString());
                bool returnValue = false;
                // The affected-row count is discarded, so an update that matches no row still
                // returns true.
                cmd.ExecuteNonQuery();
                returnValue = true;
                return returnValue;
            }
            catch (SqlException sqlException)
            {
                // The log line carries every parameter value, which lets a failed write be
                // replayed by hand.
                CommonLogger.EscribeLog("ExamenMedicoDao - UPDATE_EXAMEN_MEDICO : " + _log + " | Error: " + sqlException.Message);
                // Rethrows the original SqlException after logging it.
                throw sqlException;
            }
        }
        /// <summary>
        /// Procedure that creates an exam record. It takes the same parameter set as
        /// usp_UpdateExamenMedico.
        /// </summary>
        private const string SP_INSERT_EXAMEN_MEDICO = "usp_CreateExamenMedico";
        /// <summary>
        /// Builds the same parameter list as UPDATE_EXAMEN_MEDICO but calls usp_CreateExamenMedico.
        /// It returns true when the call completes and rethrows any SqlException after logging it.
        /// A field added to the exam must be added in both methods, and in both readers, to
        /// round-trip.
        /// </summary>
        public bool INSERT_EXAMEN_MEDICO(ExamenMedicoDto dto)
        {
            string _log = "";
            try
            {
                var cmd = this.GetNewCommand(SP_INSERT_EXAMEN_MEDICO);
                cmd.CommandType = CommandType.StoredProcedure;
                // Parameters are bound by name, as in the update. This list mirrors
                // UPDATE_EXAMEN_MEDICO one to one.
                cmd.Parameters.Add(NewInputParameter("@p_iEdadMadre", SqlDbType.Int, dto.iEdadMadre));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaExamen", SqlDbType.DateTime, dto.dFechaExamen));
                cmd.Parameters.Add(NewInputParameter("@p_lControlCrecimiento", SqlDbType.Bit, dto.bControlCrecimiento));
                cmd.Parameters.Add(NewInputParameter("@p_lInmunizaciones", SqlDbType.Bit, dto.bInmunizaciones));
                cmd.Parameters.Add(NewInputParameter("@p_lAlergias", SqlDbType.Bit, dto.bAlergias));
                cmd.Parameters.Add(NewInputParameter("@p_lConvulsiones", SqlDbType.Bit, dto.bConvulsiones));
                cmd.Parameters.Add(NewInputParameter("@p_lFimicos", SqlDbType.Bit, dto.bFimicos));
                cmd.Parameters.Add(NewInputParameter("@p_lCardiopatia", SqlDbType.Bit, dto.bCardiopatia));
                cmd.Parameters.Add(NewInputParameter("@p_lApto", SqlDbType.Bit, dto.bApto));
                cmd.Parameters.Add(NewInputParameter("@p_lNuevoExamen", SqlDbType.Bit, dto.bNuevoExamen));
                cmd.Parameters.Add(NewInputParameter("@p_lExpNeurologica", SqlDbType.Bit, dto.bExpNeurologica));
                cmd.Parameters.Add(NewInputParameter("@p_lCuello", SqlDbType.Bit, dto.bCuello));
                cmd.Parameters.Add(NewInputParameter("@p_lAbdomen", SqlDbType.Bit, dto.bAbdomen));
                cmd.Parameters.Add(NewInputParameter("@p_lGenitales", SqlDbType.Bit, dto.bGenitales));
                cmd.Parameters.Add(NewInputParameter("@p_lPiel", SqlDbType.Bit, dto.bPiel));
                cmd.Parameters.Add(NewInputParameter("@p_lDesPsicomotor", SqlDbType.Bit, dto.bDesPsicomotor));
                cmd.Parameters.Add(NewInputParameter("@p_lCabeza", SqlDbType.Bit, dto.bCabeza));
                cmd.Parameters.Add(NewInputParameter("@p_lCavOral", SqlDbType.Bit, dto.bCavOral));
                cmd.Parameters.Add(NewInputParameter("@p_lTorax", SqlDbType.Bit, dto.bTorax));
                cmd.Parameters.Add(NewInputParameter("@p_lExtremidades", SqlDbType.Bit, dto.bExtremidades));
                cmd.Parameters.Add(NewInputParameter("@p_lAno", SqlDbType.Bit, dto.bAno));
                cmd.Parameters.Add(NewInputParameter("@p_lOsteomuscular", SqlDbType.Bit, dto.bOsteomuscular));
                cmd.Parameters.Add(NewInputParameter("@p_lVaginal", SqlDbType.Bit, dto.bVaginal));
                cmd.Parameters.Add(NewInputParameter("@p_lAbdominal", SqlDbType.Bit, dto.bAbdominal));
                cmd.Parameters.Add(NewInputParameter("@p_lHipoxiaNeonatal", SqlDbType.Bit, dto.bHipoxiaNeonatal));
                cmd.Parameters.Add(NewInputParameter("@p_lSenoMaterno", SqlDbType.Bit, dto.bSenoMaterno));
                cmd.Parameters.Add(NewInputParameter("@p_lFormula", SqlDbType.Bit, dto.bFormula));
                cmd.Parameters.Add(NewInputParameter("@p_lMixta", SqlDbType.Bit, dto.bMixta));
                cmd.Parameters.Add(NewInputParameter("@p_lOncologicos", SqlDbType.Bit, dto.bOncologicos));
                cmd.Parameters.Add(NewInputParameter("@p_lEndocrinos", SqlDbType.Bit, dto.bEndocrinos));
                cmd.Parameters.Add(NewInputParameter("@p_lHemofilicos", SqlDbType.Bit, dto.bHemofilicos));
                cmd.Parameters.Add(NewInputParameter("@p_lSordera", SqlDbType.Bit, dto.bSordera));
                cmd.Parameters.Add(NewInputParameter("@p_lOtros", SqlDbType.Bit, dto.bOtros));
                cmd.Parameters.Add(NewInputParameter("@p_lControlPrenatal", SqlDbType.Bit, dto.bControlPrenatal));
                // Decimal parameter for the value at ordinal 26 of the readers.
                cmd.Parameters.Add(NewInputParameter("@p_nPesoPerinatal", SqlDbType.Decimal, dto.nPesoPerinatal));
                cmd.Parameters.Add(NewInputParameter("@p_cDiagnostico", SqlDbType.VarChar, dto.sDiagnostico));
                cmd.Parameters.Add(NewInputParameter("@p_cNombreMedico", SqlDbType.VarChar, dto.sNombreMedico));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cOtrosAntecedentes", SqlDbType.VarChar, dto.sOtrosAntecedentes));
                cmd.Parameters.Add(NewInputParameter("@p_cG", SqlDbType.VarChar, dto.sG));
                cmd.Parameters.Add(NewInputParameter("@p_cP", SqlDbType.VarChar, dto.sP));
                cmd.Parameters.Add(NewInputParameter("@p_cC", SqlDbType.VarChar, dto.sC));
                cmd.Parameters.Add(NewInputParameter("@p_cA", SqlDbType.VarChar, dto.sA));
                cmd.Parameters.Add(NewInputParameter("@p_cFR", SqlDbType.VarChar, dto.sFR));
                cmd.Parameters.Add(NewInputParameter("@p_cTemperatura", SqlDbType.VarChar, dto.sTemperatura));
                cmd.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));
                cmd.Parameters.Add(NewInputParameter("@p_cDestete", SqlDbType.VarChar, dto.sDestete));
                cmd.Parameters.Add(NewInputParameter("@p_cAntecedentesPersonales", SqlDbType.VarChar, dto.sAntecedentesPersonales));
                cmd.Parameters.Add(NewInputParameter("@p_cPeso", SqlDbType.VarChar, dto.sPeso));
                cmd.Parameters.Add(NewInputParameter("@p_cTalla", SqlDbType.VarChar, dto.sTalla));
                cmd.Parameters.Add(NewInputParameter("@p_cPC", SqlDbType.VarChar, dto.sPC));
                cmd.Parameters.Add(NewInputParameter("@p_cFC", SqlDbType.VarChar, dto.sFC));
                cmd.Parameters.Add(NewInputParameter("@p_cControlPrenatalComplicaciones", SqlDbType.VarChar, dto.sControlPrenatalComplicaciones));
                cmd.Parameters.Add(NewInputParameter("@p_cMotivoCesarea", SqlDbType.VarChar, dto.sMotivoCesarea));
                cmd.Parameters.Add(NewInputParameter("@p_cApgar", SqlDbType.VarChar, dto.sApgar));
                cmd.Parameters.Add(NewInputParameter("@p_cTallaPerinatal", SqlDbType.VarChar, dto.sTallaPerinatal));
                cmd.Parameters.Add(NewInputParameter("@p_cIncubadora", SqlDbType.VarChar, dto.sIncubadora));
                cmd.Parameters.Add(NewInputParameter("@p_cAblactacion", SqlDbType.VarChar, dto.sAblactacion));
                // Nullable dates, handled by NewInputParameter as in the update.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaProximaRevaloracion", SqlDbType.DateTime, dto.dFechaProximaRevaloracion));
                cmd.Parameters.Add(NewInputParameter("@p_cMotivoEdicion", SqlDbType.VarChar, dto.cMotivoEdicion));
                cmd.Parameters.Add(NewInputParameter("@p_cApgar5Minutos", SqlDbType.VarChar, dto.sApgar5Minutos));
                cmd.Parameters.Add(NewInputParameter("@p_lRegurgitacionesOxigeno", SqlDbType.Bit, dto.bRegurgitacionesOxigeno));
                cmd.Parameters.Add(NewInputParameter("@p_lAplicacionMedicamentos", SqlDbType.Bit, dto.bAplicacionMedicamentos));
                cmd.Parameters.Add(NewInputParameter("@p_lEnfermedadCirculatorioCardiopatia", SqlDbType.Bit, dto.bEnfermedadCirculatorioCardiopatia));
                cmd.Parameters.Add(NewInputParameter("@p_lAlimentacionEnteral", SqlDbType.Bit, dto.bAlimentacionEnteral));
                cmd.Parameters.Add(NewInputParameter("@p_lReposoInmovilizacion", SqlDbType.Bit, dto.bReposoInmovilizacion));
                cmd.Parameters.Add(NewInputParameter("@p_lEnfermedadTransmisible", SqlDbType.Bit, dto.bEnfermedadTransmisible));
                cmd.Parameters.Add(NewInputParameter("@p_lPadecimientoNoControlado", SqlDbType.Bit, dto.bPadecimientoNoControlado));
                cmd.Parameters.Add(NewInputParameter("@p_lValoracionEspecialista", SqlDbType.Bit, dto.bValoracionEspecialista));
                cmd.Parameters.Add(NewInputParameter("@p_lEstudiosLaboratorio", SqlDbType.Bit, dto.bEstudiosLaboratorio));
                cmd.Parameters.Add(NewInputParameter("@p_lHeridaContinuidadTejido", SqlDbType.Bit, dto.bHeridaContinuidadTejido));
                cmd.Parameters.Add(NewInputParameter("@p_lCondicionesPermanentes", SqlDbType.Bit, dto.bCondicionesPermanentes));
                cmd.Parameters.Add(NewInputParameter("@p_cIndicacionesParaAtencion", SqlDbType.VarChar, dto.sIndicacionesParaAtencion));
                cmd.Parameters.Add(NewInputParameter("@p_lValoracionOtraEspecialidad", SqlDbType.Bit, dto.bValoracionOtraEspecialidad));
                cmd.Parameters.Add(NewInputParameter("@p_cEspecifiqueOtraEspecialidad", SqlDbType.VarChar, dto.sEspecifiqueOtraEspecialidad));
                cmd.Parameters.Add(NewInputParameter("@p_lPresentaDiscapacidad", SqlDbType.Bit, dto.bPresentaDiscapacidad));
                cmd.Parameters.Add(NewInputParameter("@p_cReuneCondicionesColumna", SqlDbType.VarChar, dto.sReuneCondicionesColumna));
                cmd.Parameters.Add(NewInputParameter("@p_lFisicaMotriz", SqlDbType.Bit, dto.bFisicaMotriz));
                cmd.Parameters.Add(NewInputParameter("@p_lIntelectual", SqlDbType.Bit, dto.bIntelectual));
                cmd.Parameters.Add(NewInputParameter("@p_lSensorial", SqlDbType.Bit, dto.bSensorial));
                cmd.Parameters.Add(NewInputParameter("@p_lMentalPsicosocial", SqlDbType.Bit, dto.bMentalPsicosocial));
                cmd.Parameters.Add(NewInputParameter("@p_lRequiereRehabilitacion", SqlDbType.Bit, dto.bRequiereRehabilitacion));
                cmd.Parameters.Add(NewInputParameter("@p_cEspecifiqueRehabilitacion", SqlDbType.VarChar, dto.sEspecifiqueRehabilitacion));
                cmd.Parameters.Add(NewInputParameter("@p_cMedicoCveDelegacion", SqlDbType.VarChar, dto.sMedicoCveDelegacion));
                // Same name difference as in the update: the procedure parameter omits "Cve".
                cmd.Parameters.Add(NewInputParameter("@p_cMedicoUnidadMedica", SqlDbType.VarChar, dto.sMedicoCveUnidadMedica));
                cmd.Parameters.Add(NewInputParameter("@p_cMedicoCedulaProfesional", SqlDbType.VarChar, dto.sMedicoCedulaProfesional));
                // Failure-only log text. Its null handling differs from the update's: here
                // sTemperatura, sMatricula and sDestete print "null", while sPeso, sTalla, sPC,
                // sFC and sControlPrenatalComplicaciones are concatenated directly and print as
                // nothing when null.
                _log = "usp_CreateExamenMedico @p_iEdadMadre = " + dto.iEdadMadre.ToString() + ", @p_dFechaExamen = " + dto.dFechaExamen.ToShortDateString() + ", @p_lControlCrecimiento = " + dto.bControlCrecimiento.ToString() + ", @p_lInmunizaciones = " + dto.bInmunizaciones.ToString() + ", @p_lAlergias = " + dto.bAlergias.ToString() + ", @p_lConvulsiones = " + dto.bConvulsiones.ToString() + ", @p_lFimicos = " + dto.bFimicos.ToString() + ", @p_lCardiopatia = " + dto.bCardiopatia.ToString() + ", @p_lApto = " + dto.bApto.ToString() + ", @p_lNuevoExamen = " + dto.bNuevoExamen.ToString() + ", @p_lExpNeurologica = " + dto.bExpNeurologica.ToString() + ", @p_lCuello = " + dto.bCuello.ToString() + ", @p_lAbdomen = " + dto.bAbdomen.ToString() + ", @p_lGenitales = " + dto.bGenitales.ToString() + ", @p_lPiel = " + dto.bPiel.ToString() + ", @p_lDesPsicomotor = " + dto.bDesPsicomotor.ToString() + ", @p_lCabeza = " + dto.bCabeza.ToString() + ", @p_lCavOral = " + dto.bCavOral.ToString() + ", @p_lTorax = " + dto.bTorax.ToString() + ", @p_lExtremidades = " + dto.bExtremidades.ToString() + ", @p_lAno = " + dto.bAno.ToString() + ", @p_lOsteomuscular = " + dto.bOsteomuscular.ToString() + ", @p_lVaginal = " + dto.bVaginal.ToString() + ", @p_lAbdominal = " + dto.bAbdominal.ToString() + ", @p_lHipoxiaNeonatal = " + dto.bHipoxiaNeonatal.ToString() + ", @p_lSenoMaterno = " + dto.bSenoMaterno.ToString() + ", @p_lFormula = " + dto.bFormula.ToString() + ", @p_lMixta = " + dto.bMixta.ToString() + ", @p_lOncologicos = " + dto.bOncologicos.ToString() + ", @p_lEndocrinos = " + dto.bEndocrinos.ToString() + ", @p_lHemofilicos = " + dto.bHemofilicos.ToString() + ", @p_lSordera = " + dto.bSordera.ToString() + ", @p_lOtros = " + dto.bOtros.ToString() + ", @p_lControlPrenatal = " + dto.bControlPrenatal.ToString() + ", @p_nPesoPerinatal = " + dto.nPesoPerinatal.ToString() + ", @p_cDiagnostico = " + (dto.sDiagnostico == null ? "null" : dto.sDiagnostico) + ", @p_cNombreMedico = " + (dto.sNombreMedico == null ? "null" : dto.sNombreMedico) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cOtrosAntecedentes = " + (dto.sOtrosAntecedentes == null ? "null" : dto.sOtrosAntecedentes) + ", @p_cG = " + (dto.sG == null ? "null" : dto.sG) + ", @p_cP = " + (dto.sP == null ? "null" : dto.sP) + ", @p_cC = " + (dto.sC == null ? "null" : dto.sC) + ", @p_cA = " + (dto.sA == null ? "null" : dto.sA) + ", @p_cFR = " + (dto.sFR == null ? "null" : dto.sFR) + ", @p_cTemperatura = " + (dto.sTemperatura == null ? "null" : dto.sTemperatura) + ", @p_cMatricula = " + (dto.sMatricula == null ? "null" : dto.sMatricula) + ", @p_cDestete = " + (dto.sDestete == null ? "null" : dto.sDestete) + ", @p_cAntecedentesPersonales = " + (dto.sAntecedentesPersonales == null ? "null" : dto.sAntecedentesPersonales) + ", @p_cPeso = " + dto.sPeso + ", @p_cTalla = " + dto.sTalla + ", @p_cPC = " + dto.sPC + ", @p_cFC = " + dto.sFC + ", @p_cControlPrenatalComplicaciones = " + dto.sControlPrenatalComplicaciones + ", @p_cMotivoCesarea = " + (dto.sMotivoCesarea == null ? "null" : dto.sMotivoCesarea) + ", @p_cApgar = " + (dto.sApgar == null ? "null" : dto.sApgar) + ", @p_cTallaPerinatal = " + (dto.sTallaPerinatal == null ? "null" : dto.sTallaPerinatal) + ", @p_cIncubadora = " + (dto.sIncubadora == null ? "null" : dto.sIncubadora) + ", @p_cAblactacion = " + (dto.sAblactacion == null ? "null" : dto.sAblactacion) + ", @p_dFechaEmision = " + (!dto.dFechaEmision.HasValue ? "null" : dto.dFechaEmision.ToString()) + ", @p_dFechaProximaRevaloracion" + (!dto.dFechaProximaRevaloracion.HasValue ? "null" : dto.dFechaProximaRevaloracion.ToString()) + ", @p_cMotivoEdicion = " + (dto.cMotivoEdicion == null ? "null" : dto.cMotivoEdicion) + ", @p_cApgar5Minutos = " + (dto.sApgar5Minutos == null ? "null" : dto.sApgar5Minutos.ToString()) + ", @p_lRegurgitacionesOxigeno = " + (!dto.bRegurgitacionesOxigeno.HasValue ? "null" : dto.bRegurgitacionesOxigeno.ToString()) + ", @p_lAplicacionMedicamentos = " + (!dto.bAplicacionMedicamentos.HasValue ? "null" : dto.bAplicacionMedicamentos.ToString()) + ", @p_lEnfermedadCirculatorioCardiopatia = " + (!dto.bEnfermedadCirculatorioCardiopatia.HasValue ? "null" : dto.bEnfermedadCirculatorioCardiopatia.ToString()) + ", @p_lAlimentacionEnteral = " + (!dto.bAlimentacionEnteral.HasValue ? "null" : dto.bAlimentacionEnteral.ToString()) + ", @p_lReposoInmovilizacion = " + (!dto.bReposoInmovilizacion.HasValue ? "null" : dto.bReposoInmovilizacion.ToString()) + ", @p_lEnfermedadTransmisible = " + (!dto.bEnfermedadTransmisible.HasValue ? "null" : dto.bEnfermedadTransmisible.ToString()) + ", @p_lPadecimientoNoControlado = " + (!dto.bPadecimientoNoControlado.HasValue ? "null" : dto.bPadecimientoNoControlado.ToString()) + ", @p_lValoracionEspecialista = " + (!dto.bValoracionEspecialista.HasValue ? "null" : dto.bValoracionEspecialista.ToString()) + ", @p_lEstudiosLaboratorio = " + (!dto.bEstudiosLaboratorio.HasValue ? "null" : dto.bEstudiosLaboratorio.ToString()) + ", @p_lHeridaContinuidadTejido = " + (!dto.bHeridaContinuidadTejido.HasValue ? "null" : dto.bHeridaContinuidadTejido.ToString()) + ", @p_lCondicionesPermanentes = " + (!dto.bCondicionesPermanentes.HasValue ? "null" : dto.bCondicionesPermanentes.ToString()) + ", @p_cIndicacionesParaAtencion = " + (dto.sIndicacionesParaAtencion == null ? "null" : dto.sIndicacionesParaAtencion.ToString()) + ", @p_lValoracionOtraEspecialidad = " + (!dto.bValoracionOtraEspecialidad.HasValue ? "null" : dto.bValoracionOtraEspecialidad.ToString()) + ", @p_cEspecifiqueOtraEspecialidad = " + (dto.sEspecifiqueOtraEspecialidad == null ? "null" : dto.sEspecifiqueOtraEspecialidad.ToString()) + ", @p_lPresentaDiscapacidad = " + (!dto.bPresentaDiscapacidad.HasValue ? "null" : dto.bPresentaDiscapacidad.ToString()) + ", @p_cReuneCondicionesColumna = " + (dto.sReuneCondicionesColumna == null ? "null" : dto.sReuneCondicionesColumna.ToString()) + ", @p_lFisicaMotriz = " + (!dto.bFisicaMotriz.HasValue ? "null" : dto.bFisicaMotriz.ToString()) + ", @p_lIntelectual = " + (!dto.bIntelectual.HasValue ? "null" : dto.bIntelectual.ToString()) + ", @p_lSensorial = " + (!dto.bSensorial.HasValue ? "null" : dto.bSensorial.ToString()) + ", @p_lMentalPsicosocial = " + (!dto.bMentalPsicosocial.HasValue ? "null" : dto.bMentalPsicosocial.ToString()) + ", @p_lRequiereRehabilitacion = " + (!dto.bRequiereRehabilitacion.HasValue ? "null" : dto.bRequiereRehabilitacion.ToString()) + ", @p_cEspecifiqueRehabilitacion = " + (dto.sEspecifiqueRehabilitacion == null ? "null" : dto.sEspecifiqueRehabilitacion.ToString()) + ", @p_cMedicoCveDelegacion = " + (dto.sMedicoCveDelegacion == null ? "null" : dto.sMedicoCveDelegacion.ToString()) + ", @p_cMedicoUnidadMedica = " + (dto.sMedicoCveUnidadMedica == null ? "null" : dto.sMedicoCveUnidadMedica.ToString()) + ", @p_cMedicoCedulaProfesional = " + (dto.sMedicoCedulaProfesional == null ? "null" : dto.sMedicoCedulaProfesional.ToString());
                bool returnValue = false;
                // The affected-row count is discarded, so the result does not show whether a row
                // was actually created.
                cmd.ExecuteNonQuery();
                returnValue = true;
                return returnValue;
            }
            catch (SqlException sqlException)
            {
                // Logs the insert call with all its values before rethrowing the same
                // SqlException.
                CommonLogger.EscribeLog("ExamenMedicoDao - INSERT_EXAMEN_MEDICO : " + _log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Procedure that lists child and insured pairs for a CURP.
        /// </summary>
        private const string SP_SEARCH_NINO_ASEGURADO_BY_CURP_NINO = "usp_ReadAseguradoNino";
        /// <summary>
        /// Returns one NinoExtendedDto per row, holding only CURP, two names and NSS, or an empty
        /// list when nothing matches. All other properties stay at their defaults.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_NINO_ASEGURADO_BY_CURP_NINO(ExamenMedicoDto dto)
        {
            string _log = "";
            try
            {
                var cmd = this.GetNewCommand(SP_SEARCH_NINO_ASEGURADO_BY_CURP_NINO);
                cmd.CommandType = CommandType.StoredProcedure;
                // Only dto.sCURPNino is read from the incoming exam DTO.
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                _log = "usp_ReadAseguradoNino @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                var _dataReader = cmd.ExecuteReader();
                var list = new List<NinoExtendedDto>();
                // Each row becomes a new DTO, so several matches for one CURP appear as separate
                // list entries.
                while (_dataReader.Read())
                {
                    var dto2 = new NinoExtendedDto();
                    int i = 0;
                    // Ordinals 0 to 3 are CURP, the child's name, the insured person's name and
                    // NSS, in that order. Reordering the procedure's columns would silently swap
                    // these fields.
                    dto2.sCURPNino = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sNombreN = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sNombre = DBNullToNotNull.GetString(_dataReader, i++);
                    dto2.sNSS = DBNullToNotNull.GetString(_dataReader, i++);
                    list.Add(dto2);
                }

                // Closed only after the loop finishes without an exception.
                _dataReader.Close();
                return list;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_NINO_ASEGURADO_BY_CURP_NINO : " + _log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Procedure that lists children with a reassessment for the report, filtered by a date
        /// range.
        /// </summary>
        private const string SP_SEARCH_NINOS_CON_REVALORACION = "usp_ReadNinosConRevaloracion";
        /// <summary>
        /// Reads only the two report dates from dto and returns one summary row per child and
        /// request. Each entry fills just CURP, a combined name, three dates and a status; the exam
        /// fields stay unset.
        /// </summary>
        public List<ExamenMedicoExtendedDto> SEARCH_NINOS_CON_REVALORACION(ExamenMedicoExtendedDto dto)
        {
            string _log = "";
            try
            {
                var cmd = this.GetNewCommand(SP_SEARCH_NINOS_CON_REVALORACION);
                cmd.CommandType = CommandType.StoredProcedure;
                // The range bounds are non-nullable DateTime values, since they are formatted with
                // ToShortDateString below. Whether the end bound is inclusive is decided by the
                // procedure.
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dto.FechaInicioRptRevaloracion));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dto.FechaFinRptRevaloracion));
                // The dates are quoted in the log text only. The real values travel as DateTime
                // parameters, so the culture of the log text does not affect the query.
                _log = "usp_ReadNinosConRevaloracion @p_dFechaInicio = '" + dto.FechaInicioRptRevaloracion.ToShortDateString() + "', @p_dFechaFin = '" + dto.FechaFinRptRevaloracion.ToShortDateString() + "'";
                var _dataReader = cmd.ExecuteReader();
                var list = new List<ExamenMedicoExtendedDto>();
                // Declared once outside the loop, but a new instance is assigned on every pass, so
                // list entries are distinct objects.
                ExamenMedicoExtendedDto dto2;
                while (_dataReader.Read())
                {
                    // Ordinal cursor, reset per row. The name concatenation on the next lines
                    // advances it three times.
                    int i = 0;
                    dto2 = new ExamenMedicoExtendedDto();
                    dto2.sCURPNino = DBNullToNotNull.GetString(_dataReader, i++);
                    // C# evaluates arguments left to right, so the three reads take ordinals 1, 2
                    // and 3 in order. Each part is trimmed and joined with single spaces; for
                    // example "X ", " Y" and "Z" give "X Y Z". An empty part still gets its
                    // separator, leaving a double space.
                    dto2.NombreDelMenor = String.Concat(DBNullToNotNull.GetString(_dataReader, i++).Trim(), " ", DBNullToNotNull.GetString(_dataReader, i++).Trim(), " ", DBNullToNotNull.GetString(_dataReader, i++).Trim());
                    // Ordinal 4. The concatenation above advanced the cursor past the three name
                    // columns.
                    dto2.FechaTramiteSolicitud = DBNullToNotNull.GetDateTime(_dataReader, i++);
                    // Ordinals 5 and 6 are the emission date and the next reassessment date, read
                    // into the same fields the exam readers use.
                    dto2.dFechaEmision = DBNullToNotNull.GetDateTime(_dataReader, i++);
                    dto2.dFechaProximaRevaloracion = DBNullToNotNull.GetDateTime(_dataReader, i++);
                    // Ordinal 7, the last column, is the request status as text.
                    dto2.EstatusSolicitud = DBNullToNotNull.GetString(_dataReader, i++);
                    list.Add(dto2);
                }
                // Closed before returning. No column is read by name here, so column order is the
                // whole contract.
                _dataReader.Close();
                return list;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("ExamenMedicoDao - SEARCH_NINOS_CON_REVALORACION : " + _log + " | Error: " + sqlException.Message);
                throw sqlException;
            }            
        }

        /// <summary>
        /// Passes fechaInicial and diasHabilesAgregar to dbo.fObtenerFechaDespuesDeNDiasHabiles and
        /// returns the date it yields. How the days are counted is decided entirely by that SQL
        /// function. The time of day in fechaInicial is dropped, because only day, month and year
        /// are sent.
        /// </summary>
        public DateTime ObtenerFechaDespuesDeNDiasHabiles(DateTime fechaInicial, int diasHabilesAgregar)
        {
            string _log = "";
            // Returned as is when the query yields no row, so callers should treat
            // DateTime.MinValue as "no result".
            DateTime resultDate = DateTime.MinValue;
            try
            {
                // The two SET statements fix the session's first weekday to Sunday (DATEFIRST 7)
                // and its date parse order to day/month/year before the function runs. Without
                // them, both would follow the connection language's defaults, and the start date
                // string could be read with day and month swapped.
                string _query = "SET DATEFIRST 7; SET DATEFORMAT dmy; SELECT dbo.fObtenerFechaDespuesDeNDiasHabiles(@p_cFechaInicial, @p_iDiasHabiles);";
                // Built by hand instead of with ToString formatting, so the current culture cannot
                // change it. Day and month are padded with "00"; for example, day 5 of month 3
                // gives "05/03/" followed by the year. The year is not padded. The dmy setting
                // above is what makes SQL Server read the string in this order.
                string _fechaInicial = fechaInicial.Day.ToString("00") + '/' + fechaInicial.Month.ToString("00") + '/' + fechaInicial.Year.ToString();

                var cmd = this.GetNewCommand(_query);
                // This is the only method that runs inline text. The SET statements and the SELECT
                // go in one batch, so they apply to this call.
                cmd.CommandType = CommandType.Text;                
                // The date is sent as VarChar, not DateTime, so conversion to a date happens in
                // SQL Server under the DATEFORMAT set in the same batch.
                cmd.Parameters.Add(NewInputParameter("@p_cFechaInicial", SqlDbType.VarChar, _fechaInicial));
                // Sent unchanged. Zero or negative counts are passed through to the function,
                // which decides what they mean.
                cmd.Parameters.Add(NewInputParameter("@p_iDiasHabiles", SqlDbType.Int, diasHabilesAgregar));
                // Logs the full query text with both values, so a failing call can be rerun by
                // hand.
                _log = _query + " @p_cFechaInicial = " + _fechaInicial + ", @p_iDiasHabiles = " + diasHabilesAgregar.ToString();
                var _dataReader = cmd.ExecuteReader();
                // The SELECT returns a single value. If more rows came back, the last one would
                // win.
                while (_dataReader.Read())
                {
                    // GetDateTime throws when the function returns NULL, and that exception is not
                    // a SqlException, so the catch below does not log it.
                    resultDate = _dataReader.GetDateTime(0);
                }
                _dataReader.Close();
                // The reader is closed before returning, as in the other readers.
                return resultDate;
            }
            catch (SqlException sqlException)
            {
                // Rethrows the original SqlException after writing the query and its parameter
                // values to the log.
                CommonLogger.EscribeLog("ExamenMedicoDao - GET_HEADER_BY_CURP_NINO : " + _log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
    }
}
