/*
 * Registers a baja for a child inside one transaction. IsValidInput runs a chain of checks in
 * order, and the first one that fails adds a Spanish validation error and returns false. The
 * checks are: a closed month in BitacoraEnvios, a closed half-month rights period, a date before
 * inscription, an existing definitive or overlapping temporary baja, later attendances or
 * justifications, the age-limit reason, and a missing room row. PerformOperation refuses when
 * rights validity has already been processed for a later period. Otherwise it sets the child,
 * credential, solicitud and possibly the insured to Baja, inserts the baja row and removes later
 * SALA_NINO rows. Every DAO shares the command's sqlConnection and sqlTransaction.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using System;

namespace BELDETOR.Command.Bajas
{
    public class BajasCrearBajaCmd :AbstractCmd
    {
        #region Private
        /// <summary>
        /// The request object; PerformOperation overwrites its sCveMotivoBaja and iConsecutivo
        /// before inserting it.
        /// </summary>
        BajaDto bajasDto;
        #endregion
        #region Public
        public BajasCrearBajaCmd(BajaDto dto)
        {
            bajasDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "BajasCrearBajaCmd";
        }

        protected override string GetArgumentString()
        {
            return bajasDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            // Builds a year-month key: the month is left-padded to two digits, so month 3 becomes
            // "03" and the key is the four-digit year followed by "03". dFechaBaja must have a
            // value, since .Value throws InvalidOperationException otherwise.
            string sMesInfo = bajasDto.dFechaBaja.Value.Year.ToString() + bajasDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');
            BitacoraEnviosDao beDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            BitacoraEnviosDto beDto = new BitacoraEnviosDto();
            beDto.sMesInfo = sMesInfo;
            // A true result means the month is already marked as sent or closed, and the baja is
            // rejected.
            if (beDao.GET_ESTATUS_MES_ENVIO(beDto))
            {
                AddValidationError("No puede aplicar una baja de un mes ya cerrado, modifique la fecha.");
                return false;
            }
            else
            {
                RRE_VigengiaDerechosCierresDao rreVigengiaDerechosCierresDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
                PRE_VigenciaDerechoCierreDto vigenciaDerechoCierreDto = new PRE_VigenciaDerechoCierreDto();
                // Splits the month into halves: days 1 to 15 are period 1 and day 16 onward is
                // period 2, so day 15 gives 1 and day 16 gives 2.
                if (bajasDto.dFechaBaja.Value.Day <= 15)
                    vigenciaDerechoCierreDto.iPeriodo = 1;
                else
                    vigenciaDerechoCierreDto.iPeriodo = 2;
                vigenciaDerechoCierreDto.iMes = bajasDto.dFechaBaja.Value.Month;
                vigenciaDerechoCierreDto.iAnio = bajasDto.dFechaBaja.Value.Year;
                vigenciaDerechoCierreDto.bCerrado = true;
                // A non-null result means a closed period record exists for this year, month and
                // half.
                vigenciaDerechoCierreDto = rreVigengiaDerechosCierresDao.GET_EXISTE_PERIODO(vigenciaDerechoCierreDto);
                if (vigenciaDerechoCierreDto != null)
                {
                    AddValidationError("No puede aplicar una baja de un período de vigencias ya cerrado.");
                    return false;
                }
                else
                {
                    NinoDao nDao = new NinoDao(sqlConnection, sqlTransaction);
                    NinoDto ninoDto = new NinoDto();
                    ninoDto.sCURPNino = bajasDto.sCURPNino;
                    ninoDto = nDao.GET_NINO_BY_CURP(ninoDto);
                    if (ninoDto != null)
                    {
                        // Only a baja date strictly earlier than the inscription date is rejected,
                        // so equal dates pass; if either date is null, the lifted comparison is
                        // false and the check passes.
                        if (bajasDto.dFechaBaja < ninoDto.dFechaInscripcion)
                        {
                            AddValidationError("No se puede dar de baja al niño, ya que su fecha de inscripción es igual o posterior a la fecha de baja.");
                            return false;
                        }
                    }
                    else
                    {
                        AddValidationError("No puede se pudo obtener la fecha de inscripción del niño.");
                        return false;
                    }

                    //Revisa si ya tiene una baja definitiva registrada
                    BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
                    
                    // The temporary-interval check in the else branch runs only when no definitive
                    // baja was counted.
                    if (bajaDao.COUNT_REVISA_BAJA_DEFINITIVA(bajasDto) > 0)
                    {
                        AddValidationError("El niño ya cuenta con una baja definitiva registrada.");
                        return false;
                    }
                    else if (bajaDao.COUNT_REVISA_INTERVALO_BAJA(bajasDto) > 0)//Valida si existe un rango de una baja temporal 
                    {
                        AddValidationError("No puede dar una baja definitiva si esta se da en el intervalo de una baja temporal.");
                        return false;
                    }

                    //valida que no tenga asistencias
                    if (bajaDao.COUNT_ASISTENCIAS(bajasDto) > 0)
                    {
                        // Attendances and then justifications are checked separately, each with
                        // its own error, so only the first one found is reported.
                        AddValidationError("No se puede dar de baja al niño ya que tiene asistencias posteriores a la fecha de baja.");
                        return false;
                    }
                    //valida que no tenga justificaciones
                    if (bajaDao.COUNT_JUSTIFICACIONES(bajasDto) > 0)
                    {
                        AddValidationError("No se puede dar de baja al niño ya que existen justificaciones registradas posteriores a la fecha de baja.");
                        return false;
                    }

                    //sólo para tipo de baja (Límite de edad)
                    if (bajasDto.sCveMotivoBaja == "01")
                    {
                        //valida que el niño este en la ultima sala y que se tenga un limite de edad
                        if (!bajaDao.VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(bajasDto))
                        {
                            // Reached only for motivo "01" when VALIDA_BAJA_X_SALA_Y_TIPO_BAJA
                            // returns false.
                            AddValidationError("No se puede dar de baja al niño con el motivo (Limite de Edad) ya que no se encuentra inscrito en la ultima sala  o la edad que tiene aun esta dentro del limite permitido.");
                            return false;
                        }
                    }

                    // The room check below compares the child's latest room month with the baja
                    // month as yyyyMM integers.
                    string sUltMesIngreso = "";
                    int iUltimoIngreso = 0;
                    int iMesBaja = 0;
                    SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                    SalaNinoDto salaNinoDto = new SalaNinoDto();
                    salaNinoDto.sCURPNino = bajasDto.sCURPNino;
                    sUltMesIngreso = salaNinoDao.GET_ULTIMO_MES_INSCRITO(salaNinoDto);
                    // Converting the yyyyMM strings to integers keeps chronological order, since
                    // 202405 > 202403. A null string converts to 0, which skips the room check; a
                    // non-numeric string throws FormatException.
                    iUltimoIngreso = Convert.ToInt32(sUltMesIngreso);
                    iMesBaja = Convert.ToInt32(sMesInfo);
                    salaNinoDto.sMesIngreso = sMesInfo;
                    // Looks for the child's room row for the baja month itself, reusing the key
                    // built at the start.
                    salaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
                    // Only when the child already has a room entry for a month after the baja must
                    // a row exist for the baja month; otherwise a null lookup is ignored.
                    if (iUltimoIngreso > iMesBaja)
                    {
                        if (salaNinoDto == null)
                        {
                            AddValidationError("Debe de realizar el cambio de sala del niño antes de darlo de baja.");
                            return false;
                        }
                    }
                }
            }
            // Reached only when every check above passed.
            return true;
        }
        protected override bool PerformOperation()
        {
            // Each write step reassigns x, so the value returned reflects the last step that ran
            // rather than all of them.
            bool x = false;
            // When a later rights period exists, an error is added and x stays false; nothing is
            // written.
            if (VigenciaPosteriorFechaBaja()) {
                AddValidationError("No se puede realizar la Baja debido a que ya se realizó Vigencia de Derechos en un periodo posterior al de la Baja, Comuníquese a Nivel Central, para reportar este caso.");
            }
            else { 
                long lastIdBaja = 0;

                BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
                // The consecutive is read before any update and assigned to the baja just before
                // INSERT_BAJA.
                lastIdBaja = bajasDao.GET_CONSECUTIVO_BAJA(bajasDto);

                #region Modificar Estatus del Niño
                NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                NinoDto ninoDto = new NinoDto();
                ninoDto.StartNullDto();
                ninoDto.sCURPNino = bajasDto.sCURPNino;
                // Sets the child to Baja; the same enum value is reused below for the solicitud
                // and the insured.
                ninoDto.siCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
                x = ninoDao.UPDATE_NINO(ninoDto);
                #endregion

                #region Modificar Estatus de la Credencial
                CredencialDao credDao = new CredencialDao(sqlConnection, sqlTransaction);
                CredencialDto credDto = new CredencialDto();
                credDto.StartNullDto();
                credDto.sCURPNino = bajasDto.sCURPNino;
                // Only the CURP is set on the credential DTO; the status it receives is decided
                // inside UPDATE_ESTATUS_CREDENCIAL.
                x = credDao.UPDATE_ESTATUS_CREDENCIAL(credDto);
                #endregion

                #region Modificar Estatus de la Solicitud
                SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
                SolicitudDto solDto = new SolicitudDto();
                solDto.StartNullDto();
                solDto.sCURPNino = bajasDto.sCURPNino;
                solDto.iCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
                x = solDao.UPDATE_ESTATUS_SOLICITUD(solDto);
                #endregion

                #region Modifica Estatus del Asegurado del niño
                NinoDto ninoDebug = new NinoDto();
                // Re-reads the child by CURP only to get its NSS, which is needed to count the
                // insured's other children.
                ninoDebug = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (ninoDebug != null)
                {

                    ninoDto.sNSS = ninoDebug.sNSS;
                    //Valida que el asegurado no tenga otros niños registrados
                    long countNinosAseg = 0;
                    // The insured is set to Baja only when this count is zero and the baja date is
                    // not in the future.
                    countNinosAseg = ninoDao.COUNT_NINOS_X_NSS(ninoDto);

                    //Mientras no tenga mas niños asociados
                    if (countNinosAseg == 0)
                    {
                        // A null dFechaBaja makes this comparison false, so the insured is left
                        // unchanged.
                        if (bajasDto.dFechaBaja <= DateTime.Now)
                        {
                            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                            AseguradoDto aseguradoDto = new AseguradoDto();
                            aseguradoDto.StartNullDto();
                            aseguradoDto.sNSS = ninoDebug.sNSS;
                            aseguradoDto.siCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
                            x = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                        }
                    }
                }
                #endregion

                //Crea la Baja
                #region Inserta en la tabla de Bajas
                string motivo = "";
                // The reason sent by the caller is replaced by whatever VALIDA_MOTIVO_BAJA returns
                // before the insert.
                motivo = bajasDao.VALIDA_MOTIVO_BAJA(bajasDto);
                bajasDto.sCveMotivoBaja = motivo; 
                //Antes de generar la baja, revisar si no existe un registro ( o mas ) de baja con una fecha de baja posterior
                if (bajasDao.COUNT_EXISTE_BAJA_POSTERIOR(bajasDto) < 1)
                {
                    // The insert happens only when COUNT_EXISTE_BAJA_POSTERIOR is below 1;
                    // otherwise no row is added and x keeps the result of the insured or solicitud
                    // update.
                    bajasDto.iConsecutivo = (int)lastIdBaja;
                    x = bajasDao.INSERT_BAJA(bajasDto);
                }
                #endregion
                //Eliminar todos los registros de SALA_NINO que tenga un mes ingreso superior a la fecha de baja
                //y que la baja no sea ficticia
                if (bajasDto.dFechaBaja < DateTime.Now && x == true)
                {
                    // Runs only for a baja dated before now and a successful last step. It removes
                    // SALA_NINO rows from the yyyyMM of the latest baja date returned by
                    // GET_MAX_FECHA_BAJA, not necessarily the date just inserted.
                    BajaDto bajaDto = new BajaDto();
                    SalaNinoDao ninoSalaDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                    SalaNinoDto ninoSalaDto = new SalaNinoDto();
                    bajaDto = bajasDao.GET_MAX_FECHA_BAJA(bajasDto);
                    ninoSalaDto.sCURPNino = bajasDto.sCURPNino;
                    ninoSalaDto.sMesIngreso = bajaDto.dFechaBaja.Value.Year.ToString() + bajaDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');
                    x = ninoSalaDao.DELETE_SALA_NINO(ninoSalaDto);
                }
            }
            return x;
        }
        /// <summary>
        /// Builds a VigenciaDto from the CURP, year, month and half-month of the baja date, using
        /// the same day-15 split as IsValidInput, and returns true when the DAO reports a
        /// rights-validity period after it.
        /// </summary>
        private bool VigenciaPosteriorFechaBaja()
        {
            bool result = false;

            // Convert.ToDateTime turns a null date into DateTime.MinValue instead of throwing.
            DateTime dFechaBaja = Convert.ToDateTime(bajasDto.dFechaBaja);
            VigenciaDto vigenciapDto = new VigenciaDto();
            vigenciapDto.sCurp = bajasDto.sCURPNino;
            vigenciapDto.iAnio = dFechaBaja.Year;
            vigenciapDto.iMes = dFechaBaja.Month;
            if (dFechaBaja.Day <= 15)
                vigenciapDto.iPeriodo = 1;
            else
                vigenciapDto.iPeriodo = 2;

            RRE_VigengiaDerechosCierresDao vigenciaDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            if(vigenciaDao.VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA(vigenciapDto))
            {
                result = true;
            }
            return result;
        }
        #endregion
    }
}
