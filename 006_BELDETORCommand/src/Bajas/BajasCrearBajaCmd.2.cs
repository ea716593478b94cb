/*
 * Registers a definitive baja for a child identified by CURP, inside a transaction. IsValidInput
 * refuses the baja when its month is closed for sending, its half-month vigencia period is closed,
 * or it falls before the child's inscription. It also refuses a baja when a definitive baja
 * already exists, the date lies in a temporary-baja interval, attendance or justifications follow
 * the date, or the age-limit or room-change rules fail. PerformOperation inserts the baja with the
 * next consecutive number. For a baja dated before now it marks the child, credential, application
 * and possibly the NSS-linked insured record as baja, may schedule a follow-up survey and deletes
 * one room assignment. GetResultRegistroEncuestaBajas exposes the survey id set during that run.
 */
using System;
using System.Linq;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.WebServices;


namespace BELDETOR.Command.Bajas
{
    public class BajasCrearBajaCmd : AbstractCmd
    {
        private BajaDto bajasDto;
        /// <summary>
        /// Holds the id returned by CREATE_PROGRAMACION and keeps the int default of 0 when no
        /// survey is scheduled.
        /// </summary>
        private int idEncBajaProgramacionRegistro; 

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
            string sMesDelPeriodoInformacion;
            BitacoraEnviosDao bitacoraEnviosDao;
            BitacoraEnviosDto bitacoraEnviosDto;
            RRE_VigengiaDerechosCierresDao vigenciaDerechosCierreDao;
            PRE_VigenciaDerechoCierreDto preVigenciaDto;

            // Builds the yyyymm key used by the closed-month and room checks: the month is
            // left-padded, so month 3 becomes "03" after the four-digit year. dFechaBaja.Value
            // throws if the baja has no date, so a date is required before any check runs.
            sMesDelPeriodoInformacion = bajasDto.dFechaBaja.Value.Year.ToString() + bajasDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0'); /*yyyymm */
            
            //Verificando que no sea un mes cerrado
            bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            bitacoraEnviosDto = new BitacoraEnviosDto();

            bitacoraEnviosDto.sMesInfo = sMesDelPeriodoInformacion;

            // A true result from GET_ESTATUS_MES_ENVIO is treated as a closed month, and
            // validation stops with that single error.
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
            {
                AddValidationError("No puede aplicar una baja de un mes ya cerrado, modifique la fecha.");
                return false;   
            }
            //Validando que no sea periodo de vigencia cerrado
            vigenciaDerechosCierreDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            preVigenciaDto = new PRE_VigenciaDerechoCierreDto();

            // Vigencia periods are half months: days 1 to 15 give period 1 and day 16 onward gives
            // period 2, so day 15 gives 1 and day 16 gives 2.
            if (bajasDto.dFechaBaja.Value.Day <= 15) preVigenciaDto.iPeriodo = 1;
            else preVigenciaDto.iPeriodo = 2;

            preVigenciaDto.iMes = bajasDto.dFechaBaja.Value.Month;
            preVigenciaDto.iAnio = bajasDto.dFechaBaja.Value.Year;
            preVigenciaDto.bCerrado = true;

            // Any non-null result means a period matching these fields, including bCerrado,
            // exists, and the baja is refused.
            preVigenciaDto = vigenciaDerechosCierreDao.GET_EXISTE_PERIODO(preVigenciaDto);

            if (preVigenciaDto != null)
            {
                AddValidationError("No puede aplicar una baja de un período de vigencias ya cerrado.");
                return false;
            }

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDto = new NinoDto();

            ninoDto.sCURPNino = bajasDto.sCURPNino;
            ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if(ninoDto != null)
            {
                // Only a baja strictly earlier than the inscription date is refused, so equal
                // dates pass. A null inscription date makes the lifted comparison false, so that
                // case passes too.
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

            //validar que no exista con baja definitiva la misma fecha
            BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
            // Like the checks above, each count check from here returns on its first positive
            // result, so at most one validation error is added per call.
            if (bajasDao.COUNT_REVISA_BAJA_DEFINITIVA(bajasDto) > 0)
            {
                AddValidationError("El niño ya cuenta con una baja definitiva registrada.");
                return false;
            }

            //revisar intervalos de bajas temporales


            if(bajasDao.COUNT_REVISA_INTERVALO_BAJA(bajasDto) > 0)
            {
                AddValidationError("No puede dar una baja definitiva si esta se da en el intervalo de una baja temporal.");
                return false;
            }
            //BAJAS ASISTENCIAS
            if (bajasDao.COUNT_ASISTENCIAS(bajasDto) > 0)
            {
                AddValidationError("No se puede dar de baja al niño ya que tiene asistencias posteriores a la fecha de baja.");
                return false;
            }
            //BAJAS JUSTIFICACIONES
            if (bajasDao.COUNT_JUSTIFICACIONES(bajasDto) > 0)
            {
                AddValidationError("No se puede dar de baja al niño ya que existen justificaciones registradas posteriores a la fecha de baja.");
                return false;
            }
            //BAJAS POR LIMITE DE EDAD
            if (bajasDto.sCveMotivoBaja == "01")
            {
                // The motive is compared as a string, so only the exact text "01" triggers the
                // room-and-age check.
                if (!bajasDao.VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(bajasDto))
                {
                    AddValidationError("No se puede dar de baja al niño con el motivo (Limite de Edad) ya que no se encuentra inscrito en la ultima sala  o la edad que tiene aun esta dentro del limite permitido.");
                    return false; 
                }
            }
            //SE DEBE DE VALIDAR EL MES DE INSCRIPCION SEA IGUAL AL MES DE LA FECHA DE BAJA
            string sUltimoMesInscrito;
            sUltimoMesInscrito = "";

            int iUltimoMesInscripcion;
            int iMesFecha;

            iUltimoMesInscripcion = 0;
            iMesFecha = 0;

            SalaNinoDao salaNinoDao;
            SalaNinoDto salaNinoDto;

            salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoDto = new SalaNinoDto();

            salaNinoDto.sCURPNino = bajasDto.sCURPNino;
            sUltimoMesInscrito = salaNinoDao.GET_ULTIMO_MES_INSCRITO(salaNinoDto);
            
            // Turning both yyyymm strings into numbers keeps months in order across years:
            // December (year·100+12) is smaller than the next January ((year+1)·100+1). A null
            // string converts to 0, and an empty or non-numeric one throws FormatException.
            iUltimoMesInscripcion = Convert.ToInt32(sUltimoMesInscrito);
            iMesFecha = Convert.ToInt32(sMesDelPeriodoInformacion);

            salaNinoDto.sMesIngreso = sMesDelPeriodoInformacion;

            // The room assignment is looked up for the baja month itself, and the result matters
            // only when the child's last inscribed month is later than that month.
            salaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

            // If the child is already inscribed in a month after the baja, a room record for the
            // baja month must exist; otherwise the user is told to change the room first.
            if (iUltimoMesInscripcion > iMesFecha)
            {
                if (salaNinoDto == null)
                {
                    AddValidationError("Debe de realizar el cambio de sala del niño antes de darlo de baja."); 
                    return false; 
                }
            }
            
            return true;
        }

        protected override bool PerformOperation()
        {
            bool blResult = false;
            // A vigencia already run for a period after the baja blocks the whole operation, so
            // the error is added and false is returned before anything is written.
            if (VigenciaPosteriorFechaBaja())
            {
                AddValidationError("No se puede realizar la Baja debido a que ya se realizó Vigencia de Derechos en un periodo posterior al de la Baja, Comuníquese a Nivel Central, para reportar este caso.");
            }
            else
            {
                long lConsecutivo = 0;
                BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);

                // The consecutive number is read before the motive is replaced and before the
                // later-baja check, and it is narrowed from long to int when assigned.
                lConsecutivo = bajasDao.GET_CONSECUTIVO_BAJA(bajasDto);

                string sMotivoBaja = "";
                // The motive returned by VALIDA_MOTIVO_BAJA overwrites the caller's motive, so the
                // insert and the survey check below both use the returned value.
                sMotivoBaja = bajasDao.VALIDA_MOTIVO_BAJA(bajasDto);
                bajasDto.sCveMotivoBaja = sMotivoBaja;
                //Validar que no exista baja posterior

                if (bajasDao.COUNT_EXISTE_BAJA_POSTERIOR(bajasDto) < 1)
                {
                    // This line is reached only when no later baja exists. Otherwise blResult
                    // stays false and nothing is written.
                    bajasDto.iConsecutivo = (int)lConsecutivo;
                    blResult = bajasDao.INSERT_BAJA(bajasDto);

                    //Si la fecha de baja es anterior a hoy cambiar algunos status
                    if (bajasDto.dFechaBaja < DateTime.Now && blResult)
                    {
                        //Cambiar status del niño a baja
                        NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                        NinoDto ninoDto = new NinoDto();
                        
                        ninoDto.StartNullDto();
                        ninoDto.sCURPNino = bajasDto.sCURPNino;
                        ninoDto.siCveEstatus = 4; //4 - baja
                        // blResult is reassigned by each write below, so the value the method
                        // returns is that of the last write performed.
                        blResult = ninoDao.UPDATE_NINO(ninoDto);
                        
                        //Cambiar status de credencial
                        CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
                        CredencialDto credencialDto = new CredencialDto();

                        credencialDto.StartNullDto();
                        credencialDto.sCURPNino = bajasDto.sCURPNino;
                        credencialDto.iCveEstatus = 8; // status 8 == baja
                        blResult = credencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDto);

                        //Cambiar status de Solicitud por baja

                        SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

                        // The status-3 application is read before UPDATE_ESTATUS_SOLICITUD runs,
                        // so the survey step still sees it as it was. FirstOrDefault yields null
                        // when none has status 3, which skips the survey.
                        SolicitudDto solicitudDto =  solicitudDao.SEARCH_SOLICITUD_POR_CURP(bajasDto.sCURPNino).Where<SolicitudDto>(s => s.iCveEstatus == 3).FirstOrDefault();

                        SolicitudDto solicitudDtoUpd = new SolicitudDto();

                        solicitudDtoUpd.StartNullDto();
                        solicitudDtoUpd.sCURPNino = bajasDto.sCURPNino;
                        solicitudDtoUpd.iCveEstatus = 4; // status 4 == baja
                        blResult = solicitudDao.UPDATE_ESTATUS_SOLICITUD(solicitudDtoUpd);

                        NinoDto ninoDto2 = new NinoDto();

                        // The child is re-read with the DTO used for the status update, and the
                        // NSS found is copied back into that same DTO for the count.
                        ninoDto2 = ninoDao.GET_NINO_BY_CURP(ninoDto);

                        if (ninoDto2 != null)
                        {
                            ninoDto.sNSS = ninoDto2.sNSS;
                            long l = 0;

                            // Only a count of zero leads to the change of the asegurado status.
                            l = ninoDao.COUNT_NINOS_X_NSS(ninoDto);

                            //Si no existe ningun otro niño con el NSS se procede a modificar el estatus del asegurado
                            if (l == 0)
                            {
                                // DateTime.Now is read again here, which adds a second time check
                                // inside the outer one.
                                if (bajasDto.dFechaBaja <= DateTime.Now)
                                {
                                    //Cambiar estatus de asegurado                                    
                                    AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                                    AseguradoDto aseguradoDto = new AseguradoDto();

                                    aseguradoDto.StartNullDto();
                                    aseguradoDto.sNSS = ninoDto2.sNSS;
                                    aseguradoDto.siCveEstatus = 4; // Baja
                                    blResult = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                                }
                            }
                        }

                        BELDETOR.Dao.EncBajas.EncBajaProgramacionDao encBajaProgramacionDao = new BELDETOR.Dao.EncBajas.EncBajaProgramacionDao(this.sqlConnection, this.sqlTransaction);

                        // Reasons "04" and "07" schedule a follow-up survey; Convert.ToInt16
                        // compares them as numbers, so "4" also matches. It uses the status-3
                        // application found above, is skipped when that application is missing,
                        // and .Value throws if it has no year or folio.
                        if (solicitudDto != null && (Convert.ToInt16(bajasDto.sCveMotivoBaja) == Convert.ToInt16("04")/*Baja por no recoger credencial*/ || Convert.ToInt16(bajasDto.sCveMotivoBaja) == Convert.ToInt16("07")/*Baja por cambio de unidad*/))
                        {
                            BELDETOR.Dto.EncBajas.EncBajaProgramacionDto encProgramacionDto = new BELDETOR.Dto.EncBajas.EncBajaProgramacionDto();
                            
                            encProgramacionDto.Anio = solicitudDto.siAnio.Value;
                            encProgramacionDto.Folio = solicitudDto.dcFolio.Value;
                            encProgramacionDto.Baja = bajasDto.dFechaBaja.Value;
                            encProgramacionDto.CveMotivoBaja = bajasDto.sCveMotivoBaja;
                            idEncBajaProgramacionRegistro = encBajaProgramacionDao.CREATE_PROGRAMACION(encProgramacionDto);
                        }
                        BajaDto bDto = new BajaDto();
                        SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                        SalaNinoDto ninoSalaDto = new SalaNinoDto();
                        //Se debe de validar que si existen mas de una baja pasada se consulta la mayor fecha de baja para poder eliminar el registro (de una baja diferente a la que se esta cargando)
                        bDto = bajasDao.GET_MAX_FECHA_BAJA(bajasDto);
                        ninoSalaDto.sCURPNino = bajasDto.sCURPNino;
                        // The room record deleted is the one whose entry month matches the latest
                        // baja date from GET_MAX_FECHA_BAJA, formatted as yyyymm as above. A null
                        // DTO or null date from that call throws here.
                        ninoSalaDto.sMesIngreso = bDto.dFechaBaja.Value.Year.ToString() + bDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0'); /*yyyymm*/
                        blResult = salaNinoDao.DELETE_SALA_NINO(ninoSalaDto);
                    }
                }
            }
            // Returns false when the vigencia check blocked the baja or a later baja exists.
            // Otherwise it returns the result of the last write.
            return blResult;
        }

        private Boolean VigenciaPosteriorFechaBaja()
        {
            Boolean blResult = false;
            // Convert.ToDateTime turns a null nullable date into DateTime.MinValue instead of
            // throwing, so the lookup then uses that value.
            DateTime dtFecha = Convert.ToDateTime(bajasDto.dFechaBaja);

            VigenciaDto vigenciaDto = new VigenciaDto();
            vigenciaDto.sCurp = bajasDto.sCURPNino;
            vigenciaDto.iAnio = dtFecha.Year;
            vigenciaDto.iMes = dtFecha.Month;
            // Uses the same half-month rule as IsValidInput: day 15 or earlier gives period 1, and
            // later days give period 2.
            vigenciaDto.iPeriodo = dtFecha.Day <= 15 ? 1 : 2;

            RRE_VigengiaDerechosCierresDao vigenciaCierreDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            if (vigenciaCierreDao.VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA(vigenciaDto))
            {
                blResult = true;
            }

            return blResult;
        }

        /// <summary>
        /// Returns the survey id only if PerformOperation scheduled one; otherwise it returns 0.
        /// </summary>
        public int GetResultRegistroEncuestaBajas()
        {
            return idEncBajaProgramacionRegistro;
        }
    }
}
