/*
 * Updates an existing baja for a child, inside a transaction. IsValidInput runs its checks only
 * when the baja date is before now: closed sending month, closed half-month vigencia period, a
 * date before inscription, later attendance or justifications, the age-limit motive and the
 * room-change rule. A future or missing date passes without any check. PerformOperation always
 * calls UPDATE_BAJA. For a past date it then repeats the baja status changes on child, credential,
 * application and NSS-linked insured record, may schedule a follow-up survey and deletes one room
 * assignment. Unlike BajasCrearBajaCmd, it does not check for existing definitive bajas,
 * temporary-baja intervals, later bajas or later vigencias, and it keeps the caller's motive
 * unchanged.
 */
using System;
using System.Linq;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Bajas
{
    public class BajasModificarBajaCmd : AbstractCmd
    {
        BajaDto bajasDto;
        /// <summary>
        /// Holds the survey id from CREATE_PROGRAMACION and stays 0 when no survey is scheduled.
        /// </summary>
        int idEncBajaProgramacionRegistro; 
        public BajasModificarBajaCmd(BajaDto dto)
        {
            bajasDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "BajasModificarBajaCmd";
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
            // A null dFechaBaja makes this lifted comparison false, so validation is skipped and
            // true is returned. A date at or after now is also accepted without checks.
            if (bajasDto.dFechaBaja < DateTime.Now)
            {
                // yyyymm key with the month padded to two digits: month 11 stays "11" and month 4
                // becomes "04".
                string sMesDelPeriodoInformacion = bajasDto.dFechaBaja.Value.Year.ToString() + bajasDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0'); /*yyyymm */

                //Verificando que no sea un mes cerrado
                BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
                BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();

                bitacoraEnviosDto.sMesInfo = sMesDelPeriodoInformacion;

                if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto))
                {
                    this.AddValidationError("No puede modificar la fecha de baja de un mes ya cerrado");
                    return false;
                }


                //Validando que no sea periodo de vigencia cerrado
                RRE_VigengiaDerechosCierresDao vigenciaDerechosCierreDao;
                PRE_VigenciaDerechoCierreDto preVigenciaDto;

                vigenciaDerechosCierreDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
                preVigenciaDto = new PRE_VigenciaDerechoCierreDto();

                // Half-month period: days 1 to 15 give period 1, and day 16 onward gives period 2.
                if (bajasDto.dFechaBaja.Value.Day <= 15) preVigenciaDto.iPeriodo = 1;
                else preVigenciaDto.iPeriodo = 2;

                preVigenciaDto.iMes = bajasDto.dFechaBaja.Value.Month;
                preVigenciaDto.iAnio = bajasDto.dFechaBaja.Value.Year;
                preVigenciaDto.bCerrado = true;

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

                if (ninoDto != null)
                {
                    // Only a strictly earlier baja date is refused; equal dates, or a null
                    // inscription date, pass.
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

                // The definitive-baja and temporary-interval counts run on creation are not run
                // here.
                BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);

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
                    if (!bajasDao.VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(bajasDto))
                    {
                        AddValidationError("No se puede dar de baja al niño con el motivo (Limite de Edad) ya que no se encuentra inscrito en la ultima sala  o la edad que tiene aun esta dentro del limite permitido.");
                        return false;
                    }
                }

                string sUltimoMesInscrito = "";
                int iUltimoMesInscripcion = 0;
                int iMesFecha = 0;

                SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                SalaNinoDto salaNinoDto = new SalaNinoDto();

                salaNinoDto.sCURPNino = bajasDto.sCURPNino;
                sUltimoMesInscrito = salaNinoDao.GET_ULTIMO_MES_INSCRITO(salaNinoDto);

                // Numeric yyyymm values compare correctly across years. A null string becomes 0,
                // and an empty or non-numeric one throws FormatException.
                iUltimoMesInscripcion = Convert.ToInt32(sUltimoMesInscrito);
                iMesFecha = Convert.ToInt32(sMesDelPeriodoInformacion);

                salaNinoDto.sMesIngreso = sMesDelPeriodoInformacion;
                salaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

                // A later inscribed month requires a room record for the baja month; otherwise the
                // room must be changed first.
                if (iUltimoMesInscripcion > iMesFecha)
                {
                    if (salaNinoDto == null)
                    {
                        AddValidationError("Debe de realizar el cambio de sala del niño antes de darlo de baja.");
                        return false;
                    }
                }
            }
            return true;
        }

        protected override bool PerformOperation()
        {
            bool blResult = false;
            BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            // The update always runs, and its result is what the method returns when the date is
            // not before now.
            blResult = bajasDao.UPDATE_BAJA(bajasDto);
            // A null date makes this comparison false, so only UPDATE_BAJA is performed.
            if (bajasDto.dFechaBaja < DateTime.Now)
            {
                //Cambiar status del niño a baja
                NinoDto ninoDto = new NinoDto();
                ninoDto.StartNullDto();
                ninoDto.sCURPNino = bajasDto.sCURPNino;
                ninoDto.siCveEstatus = 4; //4 - baja
                // Each later write overwrites blResult, so the returned value reflects the last
                // write only.
                blResult = ninoDao.UPDATE_NINO(ninoDto);

                //Cambiar status de credencial
                CredencialDto credencialDto = new CredencialDto();
                credencialDto.StartNullDto();
                credencialDto.sCURPNino = bajasDto.sCURPNino;
                credencialDto.iCveEstatus = 8; // status 8 == baja
                blResult = credencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDto);

                // Read before the application status is changed, so the survey step below can
                // still find the status-3 application. A null result skips the survey.
                SolicitudDto solicitudDto = solicitudDao.SEARCH_SOLICITUD_POR_CURP(bajasDto.sCURPNino).Where<SolicitudDto>(s => s.iCveEstatus == 3).FirstOrDefault();

                SolicitudDto solicitudDtoUpd = new SolicitudDto();

                solicitudDtoUpd.StartNullDto();
                solicitudDtoUpd.sCURPNino = bajasDto.sCURPNino;
                solicitudDtoUpd.iCveEstatus = 4; // status 4 == baja
                blResult = solicitudDao.UPDATE_ESTATUS_SOLICITUD(solicitudDtoUpd);

                NinoDto ninoDto2 = new NinoDto();
                // The re-read child supplies the NSS, which is copied into the same DTO that is
                // then passed to the count.
                ninoDto2 = ninoDao.GET_NINO_BY_CURP(ninoDto);

                if (ninoDto2 != null)
                {
                    ninoDto.sNSS = ninoDto2.sNSS;
                    long l = 0;
                    l = ninoDao.COUNT_NINOS_X_NSS(ninoDto);

                    //Si no existe ningun otro niño con el NSS se procede a modificar el estatus del asegurado
                    if (l == 0)
                    {
                        // DateTime.Now is read again, which adds a second time check inside the
                        // outer one.
                        if (bajasDto.dFechaBaja <= DateTime.Now)
                        {
                            //Cambiar estatus de asegurado                                    
                            AseguradoDto aseguradoDto = new AseguradoDto();

                            aseguradoDto.StartNullDto();
                            aseguradoDto.sNSS = ninoDto2.sNSS;
                            aseguradoDto.siCveEstatus = 4; // Baja
                            blResult = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                        }
                    }
                }

                BELDETOR.Dao.EncBajas.EncBajaProgramacionDao encBajaProgramacionDao = new BELDETOR.Dao.EncBajas.EncBajaProgramacionDao(this.sqlConnection, this.sqlTransaction);

                // Motives are compared as numbers through Convert.ToInt16, so "4" and "04" both
                // match 4. A null motive converts to 0, and a non-numeric one throws
                // FormatException. The survey needs a status-3 application, and .Value throws if
                // its year or folio is null.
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
                // The room record removed is the one for the month of the latest baja date from
                // GET_MAX_FECHA_BAJA. A null DTO or date from that call throws here.
                ninoSalaDto.sMesIngreso = bDto.dFechaBaja.Value.Year.ToString() + bDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0'); /*yyyymm*/
                blResult = salaNinoDao.DELETE_SALA_NINO(ninoSalaDto);
            }

            return blResult;
        }

        /// <summary>
        /// Returns the survey id set by PerformOperation, or 0 when no survey was scheduled.
        /// </summary>
        public int GetResultRegistroEncuestaBajas()
        {
            return idEncBajaProgramacionRegistro;
        }
    }
}
