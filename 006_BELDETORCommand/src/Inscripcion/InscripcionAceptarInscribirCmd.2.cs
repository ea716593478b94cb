/*
 * Enrolls a child in a room as one transactional command. IsValidInput rejects the request when
 * SEARCH_CAMBIO_SALA finds a pending room change. It also runs the age check from NinoDao when no
 * room is stored yet for the child's CURP and enrollment month. PerformOperation first refuses an
 * enrollment month that BitacoraEnviosDao reports as closed. It then runs ValidaInscripcion, which
 * checks withdrawals, age limits, room assignment and room capacity through HayCupoSala and
 * EsUnidadValida, and confirms that the stored child belongs to the insured's NSS. Only then does
 * it write the request, insured, employer, credential, child, room, vaccination card and statuses,
 * and schedule exams.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using BELDETOR.Framework.Controller.Cmd;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework.Exceptions;
using System.Linq;
using BELDETOR.Framework.Util;
using Microsoft.VisualBasic;
using BELDETOR.Framework.Service.Log;
using Srvc = System.ServiceProcess;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Works directly on the DTOs handed to the constructor. PerformOperation writes back into them
    /// (birth date, statuses, the insured DTO reset), so after a run they no longer hold the
    /// caller's original values.
    /// </summary>
    public class InscripcionAceptarInscribirCmd : AbstractCmd
    {
        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        /// <summary>
        /// The caller does not supply this DTO. PerformOperation fills in the CURP, folio, person
        /// type, status and print flag before inserting it.
        /// </summary>
        private CredencialDto credencialDto = new CredencialDto();
        private CredencialResponsableDto credencialResponsableDto = new CredencialResponsableDto();
        private NinoExtendedInscripcionDto ninoDto = new NinoExtendedInscripcionDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private EvDProgramacionNinoExamenDto evDProgNinoExamen = new EvDProgramacionNinoExamenDto();

        public InscripcionAceptarInscribirCmd(SolicitudDto solDto,
                                    AseguradoDto asegDto,
                                    EmpresaAseguradoDto empAseguradoDto,
                                    SalaNinoDto salNinDto,
                                    NinoExtendedInscripcionDto ninDto,
                                    EvDProgramacionNinoExamenDto evDProgNinoExamen)
        {
            this.solicitudDto = solDto;
            this.aseguradoDto = asegDto;
            this.empAsegDto = empAseguradoDto;
            this.salaNinoDto = salNinDto;
            this.ninoDto = ninDto;
            this.evDProgNinoExamen = evDProgNinoExamen;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionAceptarModificarCmd";
        }

        protected override string GetArgumentString()
        {
            return solicitudDto.ToString() + " " + aseguradoDto.ToString() + " " + empAsegDto.ToString() + salaNinoDto.ToString() + " " + ninoDto.ToString() + " " + evDProgNinoExamen.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Both checks run even when the first one fails, so one call can report several validation
        /// errors.
        /// </summary>
        protected override bool IsValidInput()
        {
            bool bValidInput = true;
            List<SalaNinoExtendedDto> salaNinoAnterior = new List<SalaNinoExtendedDto>();
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            // Any row returned for the requested room record blocks enrollment until the month
            // close has been done.
            salaNinoAnterior = salaNinoDao.SEARCH_CAMBIO_SALA(salaNinoDto);
            if (salaNinoAnterior.Count > 0)
            {
                this.AddValidationError("Para poder inscribir al menor es necesario realizar el cierre de mes.");
                bValidInput = false;
            }

            SalaNinoDto salaAnterior = new SalaNinoDto();

            salaAnterior = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

            // The age rule is checked only when no room is stored yet for the child's CURP and
            // enrollment month; a child who already has one skips it.
            if (salaAnterior == null)
            {
                NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                if (ninoDao.VALIDAR_EDAD_INSCRIPCION(ninoDto) == false)
                {
                    this.AddValidationError("Debido a que el niño cumplirá durante los próximos siete días hábiles la edad para ingresar a la sala posterior a la que le corresponde, y existiendo la disponibilidad de lugar; éste podrá iniciar el trámite de inscripción y estar inscrito a partir de la fecha en la que cumpla la edad.");
                    bValidInput = false;
                }
            }
            return bValidInput;
        }

        protected override bool PerformOperation()
        {
            bool bPerformOperation = true;
            // Every DAO here is built on the same sqlConnection and sqlTransaction, so all the
            // reads and writes below run inside one transaction.
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empAsegDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);

            BitacoraEnviosDto bitacoraEnvios = new BitacoraEnviosDto();
            NinoDto nino = new NinoDto();
            CartillaVacunacionDto cartillaVacunacion = new CartillaVacunacionDto();
            EvDProgramacionNinoExamenDao evDProgNinoExamenDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            String sMesInscripcion = "";

            //Validar si el mes de ingreso ya se esta enviando de usuario central
            sMesInscripcion = ninoDto.dFechaInscripcion.Value.Year.ToString() + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            bitacoraEnvios.sMesInfo = sMesInscripcion;
            // A true result means the month is closed. The error is recorded and none of the steps
            // below run.
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnvios))
            {
                AddValidationError("La fecha de inscripción corresponde a un mes ya cerrado, cambie la fecha e intente nuevamente.");
                bPerformOperation = false;
            }



            if (bPerformOperation)
            {
                // ValidaInscripcion records its own errors. It reads ninoDto.dFechaNacimiento, so
                // it must run before that field can be cleared further down.
                if (ValidaInscripcion())
                {
                    nino = ninoDao.GET_NINO_BY_CURP(ninoDto);

                    if (nino != null)
                    {
                        // The child found by CURP must carry the same NSS as the insured in this
                        // request. A mismatch or a missing child stops every write below.
                        if (nino.sNSS != aseguradoDto.sNSS)
                        {
                            this.AddValidationError("Se detecto una inconsistencia, cierre todas las ventanas e intente de nuevo modificar");
                            bPerformOperation = false;
                        }
                    }
                    else
                    { AddValidationError("No se pudo obenter el nino."); bPerformOperation = false; }

                    if (bPerformOperation)
                    {

                        long folio = 0;
                        long existeCartilla = 0;


                        // Writes begin only after every check has passed. The request, insured and
                        // employer records are updated from the caller's DTOs exactly as given.
                        solicitudDao.UPDATE_SOLICITUD(solicitudDto);
                        aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                        empAsegDao.UPDATE_EMPRESA_ASEGURADO(empAsegDto);

                        ////insercion de datos credencial
                        credencialDto.sCURPNino = ninoDto.sCURPNino;
                        // CREATE_OIDCLAVE_CREDENCIAL returns the folio for the new credential. It
                        // is narrowed to Int16, so a value above 32767 throws OverflowException.
                        folio = credencialDao.CREATE_OIDCLAVE_CREDENCIAL(credencialDto);
                        credencialDto.siFolio = Convert.ToInt16(folio);
                        credencialDto.iCveTipoPersona = 1;
                        credencialDto.iCveEstatus = 7;
                        credencialDto.bPuedeImprimirse = true;
                        credencialDto.sCURPNino = ninoDto.sCURPNino;
                        credencialDao.INSERT_CREDENCIAL(credencialDto);

                        //Actualizacion de datos del niño y de la sala
                        // La fecha de nacimiento solo se actualiza cuando el estatus de la solicitud es completada (3)
                        if (solicitudDto.iCveEstatus != 3)
                            ninoDto.dFechaNacimiento = null;
                        ninoDto.iNumeroModificacion = 1;
                        // This UPDATE_NINO result becomes the command's result unless exam
                        // scheduling below runs and overwrites it. For rooms listed in
                        // salasPreescolaresYEspeciales, this is the value returned.
                        bPerformOperation = ninoDao.UPDATE_NINO(ninoDto);

                        SalaNinoDto existeSalaNino = new SalaNinoDto();
                        // Upserts the room record. An existing row for the CURP and enrollment
                        // month is updated; otherwise a new row is inserted.
                        existeSalaNino = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
                        if (existeSalaNino != null)
                        {
                            salaNinoDao.UPDATE_SALANINO(salaNinoDto);
                        }
                        else
                        { salaNinoDao.INSERT_SALANINO(salaNinoDto); }

                        cartillaVacunacion.sCURPNino = ninoDto.sCURPNino;
                        // A card is created only when none is counted for the CURP. An existing
                        // card is left untouched.
                        existeCartilla = cartillaVacunacionDao.COUNT_EXISTE_CARTILLA_NINO(cartillaVacunacion);

                        if (existeCartilla == 0)
                        {
                            try
                            {
                                cartillaVacunacionDao.CREATE_CARTILLA_VACUNACION(cartillaVacunacion);
                            }
                            catch (Exception e)
                            {
                                // When creating the card fails, a date is rebuilt from CURP
                                // characters 5–10 (YYMMDD) in dd/MM/yy order and parsed with
                                // Convert.ToDateTime. The result depends on the current culture's
                                // date format.
                                String fecProg = ninoDto.sCURPNino.Substring(8, 2) + "/" + ninoDto.sCURPNino.Substring(6, 2) + "/" + ninoDto.sCURPNino.Substring(4, 2);
                                cartillaVacunacion.dFechaProg = Convert.ToDateTime(fecProg);
                                cartillaVacunacionDao.UPDATE_FECHA_PROG_CARTILLA(cartillaVacunacion);
                            }
                        }

                        String NSS = aseguradoDto.sNSS;
                        // StartNullDto is called on the insured DTO and the saved NSS is put back,
                        // so this second update is built from a reset DTO carrying the NSS and
                        // status 3.
                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = NSS;
                        aseguradoDto.siCveEstatus = 3; //ACTIVO
                        aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                        String sCURP = ninoDto.sCURPNino;
                        ninoDto.sCURPNino = sCURP;
                        // The same ninoDto, with the birth-date rule above already applied, is
                        // updated a second time, now with status 3.
                        ninoDto.siCveEstatus = 3; //PRE-INSCRITO
                        ninoDao.UPDATE_NINO(ninoDto);

                        // Exam scheduling is skipped for rooms in
                        // Constants.salasPreescolaresYEspeciales. Otherwise an empty sCveExamen
                        // selects scheduling by CURP alone, and a filled one selects the SALA_ANT
                        // variant.
                        if (String.IsNullOrEmpty(evDProgNinoExamen.sCveExamen))
                        {
                            if (!Constants.salasPreescolaresYEspeciales.Contains(salaNinoDto.sCveNumeroSala))
                            {
                                bPerformOperation = evDProgNinoExamenDao.CREATE_EJECUTA_PROGRAMACION_X_CURP(evDProgNinoExamen);
                            }
                        }
                        else
                        {
                            if (!Constants.salasPreescolaresYEspeciales.Contains(salaNinoDto.sCveNumeroSala))
                            {
                                bPerformOperation = evDProgNinoExamenDao.CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT(evDProgNinoExamen);
                            }
                        }

                        return bPerformOperation;
                    }
                }
                else
                {
                    bPerformOperation = false;
                }
            }
            return bPerformOperation;
        }

        /// <summary>
        /// Checks withdrawals, age limits and room assignment, adding one validation error for each
        /// rule that fails. Room capacity is checked only if all of those passed. The local
        /// salaNinoDto is a separate object from the field of the same name, which is reached only
        /// through this.salaNinoDto.
        /// </summary>
        private bool ValidaInscripcion()
        {
            bool bValidaInscripcion = true;
            long cantidadBajas = 0;
            BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            BajaDto bajaDto = new BajaDto();
            UnidadDto unidadDto = new UnidadDto();
            SalaNinoExtendedDto salaNinoDto = new SalaNinoExtendedDto();

            Int64 iEdadDias = 0;
            Int64 iMeses = 0;
            Int64 iEdadMaxSala = 0;

            //Se obtiene fecha de la baja
            bajaDto.sCURPNino = ninoDto.sCURPNino;
            bajaDto.dFechaBaja = ninoDto.dFechaInscripcion.Value;
            // Any withdrawal counted for the CURP against the enrollment date ends validation at
            // once, skipping every other check.
            cantidadBajas = bajaDao.COUNT_REVISA_ULTIMA_BAJA(bajaDto);

            if (cantidadBajas > 0)
            {

                this.AddValidationError("El niño tiene una baja registrada con fecha posterior o igual a la fecha de ingreso al BELDETOR. Cambie la fecha de ingreso.");
                return false;
            }

            // Age in days counts both end days. A child born 42 days before enrollment gets 43 and
            // passes the minimum check below; one born 41 days before gets 42 and fails. Both
            // dates must have values.
            iEdadDias = Convert.ToInt64(DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaNacimiento.Value, ninoDto.dFechaInscripcion.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) + 1;
            // DateDiff by month counts the calendar month boundaries crossed, not whole months. A
            // birth on the last day of one month and enrollment on the first of the next gives 1,
            // which is then compared with COUNT_MAX_EDAD.
            iMeses = Convert.ToInt64(DateAndTime.DateDiff(DateInterval.Month, ninoDto.dFechaNacimiento.Value, ninoDto.dFechaInscripcion.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1));
            iEdadMaxSala = salaDao.COUNT_MAX_EDAD();

            if (iMeses > iEdadMaxSala)
            {
                this.AddValidationError("La edad máxima permitda para inscribir a un niño son " + Convert.ToString(iEdadMaxSala) + " meses.");
                bValidaInscripcion = false;
            }

            if (iEdadDias < 43)
            {
                this.AddValidationError("La edad mínima para inscribir a un niño son 43 días Actualmente el niño tiene " + Convert.ToString(iEdadDias) + " días.");
                bValidaInscripcion = false;
            }


            // When COUNT_MAX_SALA returns 111, the room comes from CommonUtils.GetEdadNino and the
            // unit record. Any other value uses the locality and scheme keys together with the
            // request's disability flag.
            if (salaDao.COUNT_MAX_SALA() == Convert.ToInt64("111"))
            {
                ArrayList arrayList = new ArrayList();
                ArrayList parameters = new ArrayList();
                unidadDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                unidadDto.sCveDelegacion = Constants.gsCveDelegacion;
                unidadDto = unidadDao.GET_UNIDAD_BY_KEY(unidadDto);
                parameters.Add(ninoDto.dFechaNacimiento);
                parameters.Add(ninoDto.dFechaInscripcion);
                arrayList = CommonUtils.GetEdadNino(3, parameters);

                // When the first element returned by GetEdadNino is 6, no room is calculated. Only
                // the enrollment date is compared with the unit's dFechaFinCiclo.
                if (Convert.ToInt32(arrayList[0]) == 6)
                {
                    if (ninoDto.dFechaInscripcion.Value > unidadDto.dFechaFinCiclo)
                    {
                        this.AddValidationError("El niño no puede ser inscrito debido a que la fecha de terminación de cursos no lo permité según su edad.");
                        bValidaInscripcion = false;
                    }
                }
                else
                {
                    salaNinoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    salaNinoDto.sCveDelegacion = Constants.gsCveDelegacion;
                    // Moves the birth date later by the number of days from enrollment to today,
                    // minus one. The gap between the shifted date and today then equals iEdadDias;
                    // for example, an enrollment 10 days ago moves the birth date 9 days later.
                    salaNinoDto.dFechaNacimiento = ninoDto.dFechaNacimiento.Value.AddDays(System.Convert.ToDouble((DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaInscripcion.Value, DateTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1)));
                    salaNinoDto.sCURPNino = ninoDto.sCURPNino;
                    // The local DTO is replaced by the DAO result. Either a null result or an
                    // empty room key fails validation.
                    salaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoDto);
                    if (salaNinoDto != null)
                    {

                        if (salaNinoDto.sCveNumeroSala == "")
                        {
                            this.AddValidationError("No es posible asignar la sala, verifique la fecha de nacimiento.");
                            bValidaInscripcion = false;
                        }
                    }
                    else
                    {
                        this.AddValidationError("Error al obetener la sala del niño.");
                        bValidaInscripcion = false;
                    }
                }
            }
            else
            {
                salaNinoDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                salaNinoDto.sCveDelegacion = Constants.gsCveDelegacion;
                salaNinoDto.sCveLocalidad = Constants.gsCveLocalidad;
                salaNinoDto.sCveEsquema = Constants.gsCveEsquema;
                // Only a child who is exactly 43 days old today gets the shifted birth date,
                // computed as above. Every other child is sent with the real birth date.
                if (DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaNacimiento.Value, DateTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) == 43)
                {
                    salaNinoDto.dFechaNacimiento = ninoDto.dFechaNacimiento.Value.AddDays(System.Convert.ToDouble((DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaInscripcion.Value, DateTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1)));
                }
                else
                    salaNinoDto.dFechaNacimiento = ninoDto.dFechaNacimiento.Value;
                salaNinoDto.sCURPNino = ninoDto.sCURPNino;

                SalaNinoDto existeSalaNino = new SalaNinoDto();
                // Looks up the room stored for the field salaNinoDto (the caller's room record),
                // not for the local DTO being built here.
                existeSalaNino = salaNinoDao.GET_SALA_BY_CURP_MESING(this.salaNinoDto);

                // Regular requests reuse a stored room or ask the DAO to calculate one. Requests
                // with bDiscapacidad keep a stored room only if it is 112, 113, 114 or 115, and
                // otherwise take sCveNumeroSalaDiscapacidad.
                if (solicitudDto.bDiscapacidad == false)    // es solicitud regular
                {
                    if (existeSalaNino != null)
                    {
                        salaNinoDto.sCveNumeroSala = existeSalaNino.sCveNumeroSala;
                    }
                    else
                    {
                        // A null lookup result clears the local DTO so the null branch below
                        // reports the error.
                        var salaCalculada = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoDto);
                        if (salaCalculada != null)
                            salaNinoDto.sCveNumeroSala = salaCalculada.sCveNumeroSala;
                        else
                            salaNinoDto = null;
                    }
                }
                else
                {
                    if (existeSalaNino != null)
                    {
                        if (existeSalaNino.sCveNumeroSala == "112" || existeSalaNino.sCveNumeroSala == "113" || existeSalaNino.sCveNumeroSala == "114" || existeSalaNino.sCveNumeroSala == "115")
                        {
                            salaNinoDto.sCveNumeroSala = existeSalaNino.sCveNumeroSala;
                        }
                        else
                        {
                            salaNinoDto.sCveNumeroSala = solicitudDto.sCveNumeroSalaDiscapacidad;
                        }
                    }
                    else
                    {
                        salaNinoDto.sCveNumeroSala = solicitudDto.sCveNumeroSalaDiscapacidad;
                    }
                }

                if (salaNinoDto != null)
                {
                    if (salaNinoDto.sCveNumeroSala == "")
                    {
                        this.AddValidationError("No es posible asignar la sala, verifique la fecha de nacimiento.");
                        bValidaInscripcion = false;
                    }
                }
                else
                {
                    this.AddValidationError("Error al obtener la sala del niño.");
                    bValidaInscripcion = false;
                }
            }

            if (bValidaInscripcion)
            {
                // This point is reached only when every earlier rule passed, so salaNinoDto is
                // never null here.
                if (!HayCupoSala(salaNinoDto.sCveNumeroSala, salaNinoDto.sCveLocalidad))
                {
                    AddValidationError("No hay cupo en la sala seleccionada para la fecha de inscripción.");
                    bValidaInscripcion = false;
                }
            }

            return bValidaInscripcion;
        }

        /// <summary>
        /// Metodos para la validacion de cupo
        /// </summary>

        private bool HayCupoSala(string sala, string Localidad)
        {
            bool bHayCupo = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaNinoDto salaNinoDto = new SalaNinoDto();
            SalaDto salaDto = new SalaDto();
            Int64 iCapOcupada = 0;
            Int64 iCapacidadMax = 0;

            // Uses the same yyyyMM month key as the closed-month check in PerformOperation, so
            // occupancy is counted for the enrollment month.
            salaNinoDto.sMesIngreso = ninoDto.dFechaInscripcion.Value.Year.ToString() + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            salaNinoDto.sCveNumeroSala = sala;
            iCapOcupada = salaNinoDao.COUNT_CAPACIDAD_OCUPADA(salaNinoDto);

            salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salaDto.sCveDelegacion = Constants.gsCveDelegacion;
            salaDto.sCveLocalidad = Constants.gsCveLocalidad;
            salaDto.sCveEsquema = Constants.gsCveEsquema;
            salaDto.sCveNumeroSala = sala;
            // The base capacity comes from GET_CAPACIDAD_POR_SALA, looked up by unit, delegation,
            // locality, scheme and room.
            salaDto.iCapacidad = salaDao.GET_CAPACIDAD_POR_SALA(salaDto).iCapacidad;
            

            // Units allowed by EsUnidadValida get capacity times 1.15, rounded up. A capacity of
            // 10 becomes 12 (11.5 rounded up), so 11 children already enrolled still leave room
            // and 12 do not. Other units stay at 10, where 9 leave room and 10 do not.
            if (EsUnidadValida(Constants.gsCveNumeroUnidad + Constants.gsCveDelegacion + Constants.gsCveLocalidad + Constants.gsCveEsquema))
                iCapacidadMax = Convert.ToInt64(Math.Ceiling(salaDto.iCapacidad * 1.15));
            else
                iCapacidadMax = salaDto.iCapacidad;


            if (!(iCapOcupada + 1 > iCapacidadMax))
            {
                bHayCupo = true;
            }
            return bHayCupo;
        }


        // METODO QUE VALIDA SI LA UNIDAD TIENE PERMISO PARA EXCEDER EN UN 15% LA CAPACIDAD DE LA SALA
        private bool EsUnidadValida(string sKey)
        {
            bool bEsValido = false;
            PermisoUnidadesDao permiso = new PermisoUnidadesDao(sqlConnection, sqlTransaction);
            EncriptaConfig encriptar = new EncriptaConfig();
            // The key joins the unit, delegation, locality and scheme keys. It goes through
            // EncriptaConfig.Encriptar first, so GetPermisoUnidad looks up the encrypted form.
            String encriptado = encriptar.Encriptar(sKey);

            return bEsValido = permiso.GetPermisoUnidad(encriptado);
        }
    }
}
