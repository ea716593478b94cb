/*
 * Runs a month close as one transactional command: PerformOperation calls a fixed chain of steps,
 * and every DAO they create shares this command's sqlConnection and sqlTransaction. The chain runs
 * three withdrawal searches, processes scheduled withdrawals, runs room changes, runs continuity
 * room changes if the unit allows them, schedules evaluations and marks the month's evaluations as
 * applied. The first checked step that returns false records a failed close in the close log
 * through BitacoraCierre and ends the run. Scheduled-withdrawal processing appends the IDs of
 * scheduling records it creates to a list that callers read through
 * GetResultListaIdEncBajaProgramacionRegistro once the command has run.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dao.EncBajas;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Sistema;
using BELDETOR.Dto.EncBajas;
using BELDETOR.Dao.Inscripcion;

namespace IxdeVio.Web.Service.Command
{
    public class SistEjecutarProcesoCierreMesCmd : AbstractCmd
    {
        /// <summary>
        /// Request data for every step: iMes and iAnio drive room changes and evaluations, sMesInfo
        /// labels the close log row, and the whole object goes to two of the searches.
        /// </summary>
        private BajaExtendedDto bajaExtendedDto;
        /// <summary>
        /// Filled by BajasPorLimiteEdad with the result of the age-limit search.
        /// </summary>
        private List<BajaExtendedDto> listBajaXEdadDto;
        /// <summary>
        /// Filled by BajasPorFaltas with the result of the consecutive-absences search.
        /// </summary>
        private List<BajaExtendedDto> listBajaXFaltasDto;
        /// <summary>
        /// Filled by BajasPorFaltasFinCicloEscolar with the result of the end-of-school-year
        /// search.
        /// </summary>
        private List<BajaExtendedDto> listBajaFinCicloEscolarDto;


        /// <summary>
        /// Created non-empty-safe at construction so the getter never returns null;
        /// ProcesoBajasProgramadas appends one ID per continuity or service-limit withdrawal that
        /// has a withdrawal date.
        /// </summary>
        private List<int> listaIdEncBajaProgramacionRegistro = new List<int>();



        /// <summary>
        /// Keeps the request DTO for all steps and sets the base class flag bIsEncrypted to true.
        /// </summary>
        public SistEjecutarProcesoCierreMesCmd(BajaExtendedDto dto)
        {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
        }


        #region implemented abstract members of AbstractCmd
        protected override string GetName()
        {
            return "SistEjecutarProcesoCierreMesCmd";
        }


        /// <summary>
        /// Uses the request DTO's ToString, so a command built with a null DTO throws a
        /// NullReferenceException here.
        /// </summary>
        protected override string GetArgumentString()
        {
            return this.bajaExtendedDto.ToString();
        }


        /// <summary>
        /// Returning true marks the command as transactional for AbstractCmd; every DAO in this
        /// class is built with the same sqlTransaction.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }


        /// <summary>
        /// Performs no checks, so a DTO with missing month or year data is accepted and only fails
        /// later inside the steps.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Steps run in the order written; the first one that reports false stops the chain, so
        /// later steps never run on a partial close.
        /// </summary>
        protected override bool PerformOperation()
        {

            bool Result = false;

            // On failure a message is added, a failed close is logged and true is still returned,
            // so the outcome is carried by the validation error and the log row, not by the return
            // value.
            if (!BajasPorLimiteEdad())
            {
                base.AddValidationError("Error al realizar el proceso de Bajas por límite de edad, el proceso de cierre de mes no pudo finalizar correctamente.");
                BitacoraCierre();
                return true;
            }

            if (!BajasPorFaltas())
            {
                base.AddValidationError("Error al realizar el proceso de Bajas por Faltas, el proceso de cierre de mes no pudo finalizar correctamente.");
                BitacoraCierre();
                return true;
            }
            if (!BajasPorFaltasFinCicloEscolar())
            {
                base.AddValidationError("Error al realizar el proceso de Bajas por fin de ciclo escolar, el proceso de cierre de mes no pudo finalizar correctamente.");
                BitacoraCierre();
                return true;
            }
            

            // The boolean result is not checked, and the method has no try block, so an exception
            // thrown inside it leaves PerformOperation without a log row.
            ProcesoBajasProgramadas();

            if (!CambiosSala())
            {
                base.AddValidationError("Error al realizar el proceso de Cambios de Sala, el proceso de cierre de mes no pudo finalizar correctamente.");
                BitacoraCierre();
                return true;
            }

            // Continuity room changes run only when the unit's continuity-of-service check returns
            // true; otherwise this step is skipped and the chain continues.
            if (TieneContinuidadServicio())
            {
                if (!CambiosSalaContinuidad())
                {
                    base.AddValidationError("Error al realizar el proceso de Cambios de Sala por Continuidad, el proceso de cierre de mes no pudo finalizar correctamente.");
                    BitacoraCierre();
                    return true;
                }
            }

            if (!ProgramaEvaluaciones())
            {
                base.AddValidationError("Error al realizar la Programacion de Evaluaciones, el proceso de cierre de mes no pudo finalizar correctamente.");
                BitacoraCierre();
                return true;
            }

            // Unlike the earlier steps, a failure here adds no validation error, only the failed
            // close log row.
            if (!AplicaEvaluacionesMes())
            {
                BitacoraCierre();
                return true;
            }

            // Reached only when every checked step returned true.
            Result = true;
            return Result;
        }

        #endregion

        /// <summary>
        /// Runs the age-limit search for the request month and stores it in listBajaXEdadDto; any
        /// exception adds its own validation error and returns false, so PerformOperation then adds
        /// a second, more specific message.
        /// </summary>
        private Boolean BajasPorLimiteEdad()
        {
            Boolean result = false;
            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            try
            {
                listBajaXEdadDto = bajasDao.SEARCH_BAJAS_X_LIMITE_EDAD_MES_CIERRE(this.bajaExtendedDto);
                result = true;
            }
            catch (Exception ex)
            {
                base.AddValidationError("Error al realizar el proceso de Bajas por límite de edad.");
            }

            return result;
        }

        /// <summary>
        /// Same pattern as the age-limit search but catches silently, so only PerformOperation's
        /// message is added on failure.
        /// </summary>
        private Boolean BajasPorFaltas()
        {
            Boolean result = false;
            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            try
            {
                listBajaXFaltasDto = bajasDao.SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS_MES_CIERRE(this.bajaExtendedDto);
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
            }

            return result;
        }
        /// <summary>
        /// The end-of-school-year search takes no arguments, so it does not depend on the request
        /// month or year.
        /// </summary>
        private Boolean BajasPorFaltasFinCicloEscolar()
        {
            Boolean result = false;
            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            try
            {
                listBajaFinCicloEscolarDto = bajasDao.SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR_MES_CIERRE();
                result = true;
                                                
            }
            catch (Exception ex)
            {

                result = false;
            }

            return result;
        }

        /// <summary>
        /// Withdraws every child in the scheduled list plus any child with consecutive absences not
        /// already in it, then re-enrolls absence cases into the renewal period. It returns true
        /// whenever no exception occurs; exceptions are not caught.
        /// </summary>
        private Boolean ProcesoBajasProgramadas()
        {
            Boolean Result = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            CredencialDao CredencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            SalaNinoDao salaninoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            EvDProgramacionNinoExamenDao programacionDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
            EncBajaProgramacionDao encBajaProgramacionDao = new EncBajaProgramacionDao(this.sqlConnection, this.sqlTransaction);


            List<NinoExtendedInscripcionDto> ninosBajaProgramadaDto;
            // Children whose withdrawal is scheduled, carrying the reason code, original request
            // year and folio used below.
            ninosBajaProgramadaDto = ninoDao.SEARCH_NINOS_BAJA_PROGRAMADA();

            List<NinoDto> ninosBajaFlatasDto;
            // Children flagged for consecutive absences; merged into the scheduled list by the
            // loop below.
            ninosBajaFlatasDto = ninoDao.SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS();

            #region BORRAR AL CERRAR MES
            // Adds absence withdrawals missing from the scheduled list, matched by trimmed CURP,
            // so no child is processed twice. Added entries carry CURP, status, NSS, the
            // consecutive-absences reason and a false disability flag.
            foreach (NinoDto itemValida in ninosBajaFlatasDto)
            {
                bool existeCurp = false;
                foreach (NinoDto item in ninosBajaProgramadaDto)
                {
                    // Matches on trimmed CURP on both sides, so trailing spaces do not produce
                    // duplicates; the inner scan is repeated for every absence entry.
                    if (item.sCURPNino.Trim() == itemValida.sCURPNino.Trim())
                    {
                        existeCurp = true;
                        break;
                    }
                }
                if (!existeCurp)
                {
                    NinoExtendedInscripcionDto nuevoNinoAgregaDto = new NinoExtendedInscripcionDto();
                    nuevoNinoAgregaDto.sCURPNino = itemValida.sCURPNino.Trim();
                    nuevoNinoAgregaDto.siCveEstatus = itemValida.siCveEstatus;
                    // The NSS is needed because the absences list carries NinoDto, and the renewal
                    // branch later updates the insured record by this NSS.
                    nuevoNinoAgregaDto.sNSS = ninoDao.GET_NINO_BY_CURP(itemValida).sNSS;
                    nuevoNinoAgregaDto.iBajaCveMotivo = (Int16)Constants.EMotivoBaja.BajaPorFaltasConsecutivas;
                    nuevoNinoAgregaDto.bDiscapacidad = false;
                    ninosBajaProgramadaDto.Add(nuevoNinoAgregaDto);
                }
            }
            #endregion



            // Each child goes through the same withdrawal sequence: child, credentials, request
            // and insured record set to BAJA, room records deleted, then reason-specific
            // follow-up.
            foreach (NinoExtendedInscripcionDto niñoExtendidoDto in ninosBajaProgramadaDto)
            {
                //ejecuta el "procedimiento" de baja del niño								
                NinoDto ninoActualizaDto = new NinoDto();
                ninoActualizaDto.StartNullDto();
                ninoActualizaDto.siCveEstatus = (Int16)Constants.EEstatus.BAJA;
                ninoActualizaDto.sCURPNino = niñoExtendidoDto.sCURPNino.Trim();
                ninoDao.UPDATE_NINO(ninoActualizaDto);
                

                CredencialDto credencialDto = new CredencialDto();
                credencialDto.StartNullDto();
                credencialDto.sCURPNino = niñoExtendidoDto.sCURPNino.Trim();
                credencialDto.iCveEstatus = (Int16)Constants.ECredencial.BAJA;

                List<CredencialDto> idCredenciales = new List<CredencialDto>();
                // Credentials are read before the bulk BAJA update so the absences branch can
                // later restore each one's previous status.
                idCredenciales = CredencialDao.GET_CREDENCIALES_NINO(credencialDto);
                CredencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDto);


                SolicitudDto solicitudDto = new SolicitudDto();
                solicitudDto.StartNullDto();
                solicitudDto.iCveEstatus = (Int16)Constants.EEstatus.BAJA;
                solicitudDto.sCURPNino = niñoExtendidoDto.sCURPNino;
                solicitudDao.UPDATE_ESTATUS_SOLICITUD(solicitudDto);

                //BUSCA EL NSS DEL NIÑOO PARA ACTUALZR ASEGURADO SOLO SI SE ENCONTRO AL MENOS EL NINOO QUE SE DIO DE BAJA
                NinoDto ninoDto = new NinoDto();
                ninoDto.sCURPNino = niñoExtendidoDto.sCURPNino.Trim();
                ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (ninoDto != null)
                {
                    // The insured record is set to BAJA only when COUNT_NINOS_X_NSS returns 0 for
                    // the child's NSS; this count is taken after the child's own status was
                    // changed above.
                    long obtieneNumNinosPorNSS = ninoDao.COUNT_NINOS_X_NSS(ninoDto);
                    if (obtieneNumNinosPorNSS == 0)
                    {
                        AseguradoDto aseguradoDto = new AseguradoDto();
                        aseguradoDto.StartNullDto();
                        aseguradoDto.siCveEstatus = (Int16)Constants.EEstatus.BAJA;
                        aseguradoDto.sNSS = ninoDto.sNSS;
                        aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                    }
                }


                //elinminar registros sala_nino por nino
                BajaDto seleccionaFecBajaDto = new BajaDto();
                seleccionaFecBajaDto.sCURPNino = niñoExtendidoDto.sCURPNino;
                // Latest withdrawal date for the child; a null result skips the room deletion and
                // both follow-up branches.
                seleccionaFecBajaDto = bajasDao.GET_MAX_FECHA_BAJA(seleccionaFecBajaDto);
                if (seleccionaFecBajaDto != null)
                {
                    string anioRegistro = seleccionaFecBajaDto.dFechaBaja.Value.Year.ToString();
                    string mesRegistro = seleccionaFecBajaDto.dFechaBaja.Value.Month.ToString();
                    // Pads the month to two digits, e.g. a withdrawal on March 2024 gives "2024" +
                    // "03" = "202403" as sMesIngreso.
                    if (mesRegistro.Length == 1)
                    {
                        mesRegistro = "0" + mesRegistro;
                    }

                    SalaNinoDto eliminaSalaDto = new SalaNinoDto();
                    eliminaSalaDto.sMesIngreso = anioRegistro + mesRegistro;
                    salaninoDao.DELETE_SALA_NINO(eliminaSalaDto);
                }

                // Continuity and service-limit withdrawals create a scheduling record with the
                // original request year and folio, the withdrawal date and the reason as two
                // digits, e.g. reason 7 becomes "07".
                if (seleccionaFecBajaDto != null && (niñoExtendidoDto.iBajaCveMotivo == (Int16)Constants.EMotivoBaja.BajaPorProgramacionBajaPorContinuidad || niñoExtendidoDto.iBajaCveMotivo == (Int16)Constants.EMotivoBaja.BajaPorProgramacionBajaPorLimiteServicio))
                {
                    EncBajaProgramacionDto encBajaProgramacionDto = new EncBajaProgramacionDto();
                    encBajaProgramacionDto.Anio = Convert.ToInt16(niñoExtendidoDto.iSolicitudBajaAnio);
                    encBajaProgramacionDto.Folio = niñoExtendidoDto.iSolicitudBajaFolio;
                    encBajaProgramacionDto.Baja = seleccionaFecBajaDto.dFechaBaja.Value;
                    encBajaProgramacionDto.CveMotivoBaja = niñoExtendidoDto.iBajaCveMotivo.ToString("00");
                    listaIdEncBajaProgramacionRegistro.Add(encBajaProgramacionDao.CREATE_PROGRAMACION(encBajaProgramacionDto));
                }

                #region BAJAS POR FALTAS CONSECUTIVAS
                // Consecutive-absence withdrawals are immediately re-registered: a new request,
                // child and insured record in the renewal period, with credentials restored.
                if (seleccionaFecBajaDto != null && niñoExtendidoDto.iBajaCveMotivo == Convert.ToInt16(Constants.EMotivoBaja.BajaPorFaltasConsecutivas))
                {
                    DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(this.sqlConnection, this.sqlTransaction);
                    // The next working day after the withdrawal date becomes both the probable and
                    // the actual inscription date.
                    DateTime fechaPeriodoInscripcion = diaNoLaborableDao.GET_SIGUIENTE_DIA_LABORABLE(seleccionaFecBajaDto.dFechaBaja.Value);

                    solicitudDto = new SolicitudDto();
                    solicitudDto.StartNullDto();
                    solicitudDto.siAnio = Convert.ToInt16(DateTime.Today.Year);
                    // A new folio is generated for the current calendar year, not the year of the
                    // withdrawal.
                    solicitudDto.dcFolio = Convert.ToInt32(solicitudDao.CREATE_OID(solicitudDto));
                    
                    solicitudDto.sCURPNino = niñoExtendidoDto.sCURPNino.Trim();
                    solicitudDto.dFechaEmision = seleccionaFecBajaDto.dFechaBaja;
                    solicitudDto.dFechaProbableInscripcion = Convert.ToDateTime(fechaPeriodoInscripcion);
                    solicitudDto.dFechaOrientacionInicial = seleccionaFecBajaDto.dFechaBaja;
                    solicitudDto.sObservaciones = Constants.CADENA_VACIA;
                    solicitudDto.iCveEstatus = Convert.ToInt16(Constants.EEstatus.PERIODORENOVACION);
                    solicitudDto.dFechaInscripcion = Convert.ToDateTime(fechaPeriodoInscripcion);
                    solicitudDto.dFechaTramite = seleccionaFecBajaDto.dFechaBaja;
                    solicitudDto.iPrioridad = Convert.ToInt16(Constants.EPrioridad.BerecariosConSentencia);
                    solicitudDto.sFolioInternet = null;
                    solicitudDto.iIdInternet = null;
                    solicitudDto.iRedictaminacion = 0;
                    solicitudDto.dFechaCancelacion = null;
                    // Links the new request to the child's previous request through the continuity
                    // reference year and folio.
                    solicitudDto.siAnioReferenciaContinuidad = Convert.ToInt16(niñoExtendidoDto.iSolicitudBajaAnio);
                    solicitudDto.dcFolioReferenciaContinuidad = niñoExtendidoDto.iSolicitudBajaFolio;
                    solicitudDto.bDiscapacidad = niñoExtendidoDto.bDiscapacidad;
                    solicitudDao.INSERT_SOLICITUD(solicitudDto);

                    ninoDto = new NinoDto();
                    ninoDto.StartNullDto();
                    ninoDto.siCveEstatus = (Int16)Constants.EEstatus.PERIODORENOVACION;
                    ninoDto.dFechaInscripcion = Convert.ToDateTime(fechaPeriodoInscripcion);
                    ninoDto.sCURPNino = niñoExtendidoDto.sCURPNino.Trim();
                    ninoDao.UPDATE_NINO(ninoDto);

                    // Restores each credential to the status captured before the bulk BAJA update,
                    // one folio at a time.
                    foreach (CredencialDto itemCredencialDto  in idCredenciales)
                    {
                        credencialDto = new CredencialDto();
                        credencialDto.StartNullDto();
                        credencialDto.sCURPNino = niñoExtendidoDto.sCURPNino.Trim();
                        credencialDto.siFolio = itemCredencialDto.siFolio;
                        credencialDto.iCveEstatus = itemCredencialDto.iCveEstatus;
                        CredencialDao.UPDATE_ESTATUS_CREDENCIAL_ESPECIFICA(credencialDto);
                    }

                    AseguradoDto aseguradoDto = new AseguradoDto();
                    aseguradoDto.StartNullDto();
                    aseguradoDto.siCveEstatus = (Int16)Constants.EEstatus.PERIODORENOVACION;
                    // For entries added from the absences list, this NSS came from the lookup in
                    // the merge loop.
                    aseguradoDto.sNSS = niñoExtendidoDto.sNSS.Trim();
                    aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);                        

                    // Uses the trimmed CURP set on ninoDto just above to cancel the child's
                    // programmed evaluations.
                    programacionDao.UPDATE_CANCELA_EVALUACION_POR_CONTINUIDAD(ninoDto.sCURPNino);
                }
                #endregion

            }

            Result = true;
            return Result;
        }

        /// <summary>
        /// Queries the validity web service for an NSS: the URL comes from Constants.gsServerSINDO,
        /// the authorization header from InformacionGuarderia, and tutor type and company ID are
        /// read from local records first. dFechaBaja is sent as DateTime.MinValue. Any failure is
        /// rethrown as a plain Exception carrying only the original message.
        /// </summary>
        private wsVigencia.ResultadoVigencia ObtenerResultadoVigencia(string nss)
        {

            try
            {
                wsVigencia.DatosAseguradoDto datosAsegurado = new wsVigencia.DatosAseguradoDto();
                wsVigencia.Vigencia vigencia = new wsVigencia.Vigencia();
                vigencia.Url = Constants.gsServerSINDO;

                var infoGuarderia = new InformacionGuarderia();

                vigencia.AutorizacionHeaderValue = new wsVigencia.AutorizacionHeader();
                vigencia.AutorizacionHeaderValue.ClaveDelegacion = infoGuarderia.ClaveDelegacion;
                vigencia.AutorizacionHeaderValue.ClaveEsquema = infoGuarderia.ClaveEsquema;
                vigencia.AutorizacionHeaderValue.ClaveLocalidad = infoGuarderia.ClaveLocalidad;
                vigencia.AutorizacionHeaderValue.ClaveNumUnidad = infoGuarderia.ClaveNumUnidad;
                vigencia.AutorizacionHeaderValue.IdApp = infoGuarderia.IdApp;

                AseguradoDto aseguradoDto = new AseguradoDto();
                EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
                AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
                EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(this.sqlConnection, this.sqlTransaction);

                aseguradoDto.sNSS = nss;
                aseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto); //Obtener iTipoTutor
                empresaAseguradoDto.sNSS = nss;
                empresaAseguradoDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto); //Obtener sMatricula

                datosAsegurado.NSS = aseguradoDto.sNSS;
                datosAsegurado.dFechaBaja = DateTime.MinValue;
                datosAsegurado.iIdCatTipoTutor = aseguradoDto.iIdCatTipoTutor;
                datosAsegurado.sMatricula = empresaAseguradoDto.sMatricula;

                return vigencia.ConsultarVigenciaNSS(datosAsegurado);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }
        private string ObtieneModalidad(wsVigencia.ResultadoVigencia resultadoVigencia)
        {
            string modalidad;
            try
            {
                // Takes the two characters just before the last one, e.g. "ABCDEF" (length 6)
                // gives Substring(3, 2) = "DE"; values of three characters or fewer give "10". A
                // null RegPatronal throws and is rethrown with its message only.
                if (resultadoVigencia.RegPatronal.Length > 3)
                {
                    modalidad = resultadoVigencia.RegPatronal.Substring(resultadoVigencia.RegPatronal.Length - 3, 2);
                }
                else
                {
                    modalidad = "10";
                }
                return modalidad;
            }
            catch (Exception err)
            {
                throw new Exception(err.Message);
            }
        }


        /// <summary>
        /// Runs the room-change operation for the request month and year; any exception is
        /// swallowed and reported as false.
        /// </summary>
        private Boolean CambiosSala()
        {
            Boolean result = false;
            EvDTipoEvaluacionDao evDTipoDao = new EvDTipoEvaluacionDao(this.sqlConnection, this.sqlTransaction);
            EvDTipoEvaluacionExtendedDto evDTipoDto = new EvDTipoEvaluacionExtendedDto();
            evDTipoDto.iMes = bajaExtendedDto.iMes;
            evDTipoDto.iAnio = bajaExtendedDto.iAnio;
            
            try
            {
                evDTipoDao.CREATE_EJECUTA_CAMBIOS_SALA(evDTipoDto);
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
            }


            return result;
        }

        /// <summary>
        /// Same as CambiosSala but for the continuity room changes, only called when
        /// TieneContinuidadServicio is true.
        /// </summary>
        private Boolean CambiosSalaContinuidad()
        {
            Boolean result = false;
            EvDTipoEvaluacionDao evDTipoDao = new EvDTipoEvaluacionDao(this.sqlConnection, this.sqlTransaction);
            EvDTipoEvaluacionExtendedDto evDTipoDto = new EvDTipoEvaluacionExtendedDto();
            evDTipoDto.iMes = bajaExtendedDto.iMes;
            evDTipoDto.iAnio = bajaExtendedDto.iAnio;
            try
            {
                evDTipoDao.CREATE_EJECUTA_CAMBIOS_SALA_CONTINUIDAD(evDTipoDto);
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Runs evaluation scheduling with no month or year argument; any exception becomes false.
        /// </summary>
        private Boolean ProgramaEvaluaciones()
        {
            Boolean result = false;
            EvDProgramacionNinoExamenDao evDProgramacionDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
            EvDProgramacionNinoExamenDto evDProgramacionDto = new EvDProgramacionNinoExamenDto();

            try
            {
                evDProgramacionDao.CREATE_EJECUTA_PROGRAMACION();
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Inserts a close log row for sMesInfo with bEstatus false, marking a failed close.
        /// Callers ignore the result, and an exception here is not caught.
        /// </summary>
        private Boolean BitacoraCierre()
        {
            Boolean result = false;

            BitacoraCierreDao bitacoraCierreDao = new BitacoraCierreDao(this.sqlConnection, this.sqlTransaction);
            BitacoraCierreDto bitacoraCierreDto = new BitacoraCierreDto();
            bitacoraCierreDto.sMesCierre = bajaExtendedDto.sMesInfo;
            bitacoraCierreDto.bEstatus = false;
            result = bitacoraCierreDao.INSERT_BITACORA_CIERRE_MES(bitacoraCierreDto);

            return result;
        }

        private Boolean AplicaEvaluacionesMes()
        {
            Boolean result = false;
            EvDProgramacionNinoExamenDao evDProgramacionDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
            EvDTipoEvaluacionExtendedDto evDTipoDto = new EvDTipoEvaluacionExtendedDto();
            evDTipoDto.iMes = bajaExtendedDto.iMes;
            evDTipoDto.iAnio = bajaExtendedDto.iAnio;
            // Builds sFecha as yyyyMM: year 2024 month 3 first gives "20243", then the padding
            // below gives "202403"; month 11 stays "202411".
            evDTipoDto.sFecha = evDTipoDto.iAnio.ToString() + evDTipoDto.iMes.ToString();

            if (evDTipoDto.iMes.ToString().Length == 1)
            {
                evDTipoDto.sFecha = evDTipoDto.iAnio.ToString() + "0" + evDTipoDto.iMes.ToString();
            }

            try
            {
                evDProgramacionDao.UPDATE_EVALUACION_APLICADO_CIERRE_MES(evDTipoDto);
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Asks the unit whether continuity of service applies; no try block, so an exception ends
        /// PerformOperation.
        /// </summary>
        private Boolean TieneContinuidadServicio() 
        {
            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
            Boolean Result = false;

            Result = unidadDao.GET_VALIDA_CONTINUIDAD_SERVICIO();
                        
            return Result;
        }

        /// <summary>
        /// Returns the field itself, not a copy, so callers see and can change the same list.
        /// </summary>
        public List<int> GetResultListaIdEncBajaProgramacionRegistro()
        {
            return this.listaIdEncBajaProgramacionRegistro;
        }

    }
}
