/*
 * Accepts a child's enrollment and writes the records that go with it. IsValidInput blocks the
 * command when a pending room change is found. It also blocks it when the child has no room record
 * for the month and fails the age check. PerformOperation rejects a closed inscription month, then
 * ValidaInscripcion checks withdrawals, the orientation date, age limits and the room, using
 * HayCupoSala and EsUnidadValida for capacity. Only when the stored child's NSS matches the
 * insured's are the request, insured, employer, credential, child, room, vaccination card,
 * statuses and exam programming written, all through DAOs sharing sqlConnection and
 * sqlTransaction, with failures reported via AddValidationError.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using Constants = BELDETOR.Framework.Util.Constants;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarInscribirCmd : AbstractCmd
    {
        #region Dto's
        /// <summary>
        /// The constructor replaces these initial instances, except credencialDto, which is not an
        /// argument; that fresh instance is filled and inserted in PerformOperation.
        /// </summary>
        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private CredencialDto credencialDto = new CredencialDto();
        private CredencialResponsableDto credencialResponsableDto = new CredencialResponsableDto();
        private NinoExtendedInscripcionDto ninoDto = new NinoExtendedInscripcionDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private EvDProgramacionNinoExamenDto evDProgNinoExamen = new EvDProgramacionNinoExamenDto();
        #endregion
        #region Constructor
        public InscripcionAceptarInscribirCmd(SolicitudDto solDto, AseguradoDto asegDto, EmpresaAseguradoDto empAseguradoDto, 
            SalaNinoDto salNinDto, NinoExtendedInscripcionDto ninDto, EvDProgramacionNinoExamenDto evDProgNinoExamen)
        {
            this.solicitudDto = solDto;
            this.aseguradoDto = asegDto;
            this.empAsegDto = empAseguradoDto;
            this.salaNinoDto = salNinDto;
            this.ninoDto = ninDto;
            this.evDProgNinoExamen = evDProgNinoExamen;
            this.bIsEncrypted = true;
        }
        #endregion
        #region metodos
        protected override string GetName()
        {
            return "InscripcionAceptarModificarCmd";
        }

        protected override string GetArgumentString()
        {
            return solicitudDto.ToString() + " " + aseguradoDto.ToString() + " " + empAsegDto.ToString() + this.salaNinoDto.ToString() + " " + ninoDto.ToString() + " " + evDProgNinoExamen.ToString();
        }

        /// <summary>
        /// Returns true; every DAO in this command receives the same sqlTransaction, so all the
        /// writes in PerformOperation share it.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Both checks run even when the first one fails, so the caller can receive both errors
        /// together.
        /// </summary>
        protected override bool IsValidInput()
        {
            Boolean esValido = true;
            //Revisa si existe un cambio de sala.
            List<SalaNinoExtendedDto> list = new List<SalaNinoExtendedDto>();
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            list = salaNinoDao.SEARCH_CAMBIO_SALA(salaNinoDto);
            // Any row that SEARCH_CAMBIO_SALA returns for salaNinoDto stops the command with the
            // month-closure message.
            if (list.Count > 0)
            {
                AddValidationError("Para poder inscribir al menor es necesario realizar el cierre de mes.");
                esValido = false;
            }
            SalaNinoDto dto = new SalaNinoDto();
            //Consulta si existe informacion de registro del niño, su sala y el mes de envio
            dto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
            // A stored room for this CURP and month skips the age check entirely; only a child
            // without one goes through VALIDAR_EDAD_INSCRIPCION.
            if (dto == null)
            {
                //No existe registro del nino, proceso normal
                //Valida edad para el niño
                NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                if (!ninoDao.VALIDAR_EDAD_INSCRIPCION(ninoDto))// si es false se detiene por la edad del menor
                {
                    AddValidationError("Debido a que el menor cumplirá durante los próximos siete días hábiles la edad para ingresar a la sala posterior a la que le corresponde, y existiendo la disponibilidad de lugar; éste podrá iniciar el trámite de inscripción y estar inscrito a partir de la fecha en la que cumpla la edad.");
                    esValido = false;
                }
            }
            return esValido;
        }

        protected override bool PerformOperation()
        {
            Boolean esValido = true;
            //Valida fecha de solicitud
            BitacoraEnviosDao bitacoraEnvioNegocio = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            //Se crea el objeto tipo Dao
            NinoDao ninoNegocioDao = new NinoDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudNegocioDao = new SolicitudDao(sqlConnection, sqlTransaction);
            AseguradoDao aseguradoNegocioDao = new AseguradoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empAseguradoNegocioDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            CredencialDao credencialNegocioDao = new CredencialDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoNegocioDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction); 
            //Se crea el dto's
            BitacoraEnviosDto dtoBitacora = new BitacoraEnviosDto();
            NinoDto buscaNinoCURP = new NinoDto();
            CartillaVacunacionDto dtoCartillaVacunacion = new CartillaVacunacionDto();            
            EvDProgramacionNinoExamenDao evDProgramacionNinoExamenDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);

            string vFechaInscripcion = "";
            // The month key is the year followed by the two-digit month, so month 7 gives the year
            // digits plus "07"; HayCupoSala builds sMesIngreso the same way, and dFechaInscripcion
            // must have a value or .Value throws.
            vFechaInscripcion = ninoDto.dFechaInscripcion.Value.Year + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            dtoBitacora.sMesInfo = vFechaInscripcion;
            // A true result from GET_ESTATUS_MES_ENVIO adds the closed-month error, and the false
            // esValido then skips every later step.
            if (bitacoraEnvioNegocio.GET_ESTATUS_MES_ENVIO(dtoBitacora))
            {
                AddValidationError("La fecha de inscripción corresponde a un mes ya cerrado, cambie la fecha e intente nuevamente.");
                esValido = false;
            }
            
            if (esValido)
            {
                // ValidaInscripcion adds its own validation errors, so a false result here only
                // sets the return value.
                if (ValidaInscripcion()) //Validacion para saber si puede o no realizar la inscripción
                {
                    //Se obtiene nss del niño para saber si no coincide con el que ya tiene relacionado
                    buscaNinoCURP = ninoNegocioDao.GET_NINO_BY_CURP(ninoDto);
                    // If no child is found by CURP, or its NSS differs from the insured's, no
                    // write below runs.
                    if (buscaNinoCURP != null)
                    {
                        if (buscaNinoCURP.sNSS != aseguradoDto.sNSS)
                        {
                            AddValidationError("Se detecto una inconsistencia, cierre todas las ventanas e intente de nuevo modificar");
                            esValido = false;
                        }

                    }
                    else
                    {
                        AddValidationError("No se pudo obenter el nino.");
                        esValido = false;
                    }
                    //Si no encuentra validaciones incorrectas, procede a hacer las actualizaciones.
                    if (esValido)
                    {
                        // lNuevoOIDClave receives the key that CREATE_OIDCLAVE_CREDENCIAL
                        // generates for the new credential.
                        long lNuevoOIDClave = 0;
                        long existeRegistroCartillaVacunacion = 0;
                        //Actualiza los datos de la solicitud.
                        solicitudNegocioDao.UPDATE_SOLICITUD(solicitudDto);
                        //Actualiza los datos del Asegurado.
                        aseguradoNegocioDao.UPDATE_ASEGURADO(aseguradoDto);
                        //Actualiza los datos de la empresa del Asegurado.
                        empAseguradoNegocioDao.UPDATE_EMPRESA_ASEGURADO(empAsegDto);


                        credencialDto.sCURPNino = ninoDto.sCURPNino;
                        lNuevoOIDClave = credencialNegocioDao.CREATE_OIDCLAVE_CREDENCIAL(credencialDto);
                        // Convert.ToInt16 throws OverflowException when the generated key is above
                        // 32767.
                        credencialDto.siFolio = Convert.ToInt16(lNuevoOIDClave);
                        // The credential is inserted with person type 1, status 7, printing
                        // allowed and the child's CURP.
                        credencialDto.iCveTipoPersona = 1;
                        credencialDto.iCveEstatus = 7;
                        credencialDto.bPuedeImprimirse = true;
                        credencialDto.sCURPNino = ninoDto.sCURPNino;
                        credencialNegocioDao.INSERT_CREDENCIAL(credencialDto);
                        // The birth date reaches UPDATE_NINO only when the request status is 3;
                        // for any other status it is set to null on ninoDto, which also carries
                        // into the second UPDATE_NINO below.
                        if (Convert.ToInt32(solicitudDto.iCveEstatus) != 3)
                            ninoDto.dFechaNacimiento = null;
                        ninoDto.iNumeroModificacion = 1;
                        // esValido takes UPDATE_NINO's result, but the steps below run regardless;
                        // it becomes the return value only when neither exam-programming call
                        // runs.
                        esValido = ninoNegocioDao.UPDATE_NINO(ninoDto);
                        
                        SalaNinoDto salaNinoBuscaDto = new SalaNinoDto();
                        // The lookup by CURP and month decides the write: an existing record is
                        // updated from salaNinoDto, otherwise a new one is inserted.
                        salaNinoBuscaDto = salaNinoNegocioDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

                        if (salaNinoBuscaDto != null)
                        {
                            //Actualiza la sala del niño                        
                            salaNinoNegocioDao.UPDATE_SALANINO(salaNinoDto);
                        }
                        else
                        {
                            //Crea la sala del niño
                            salaNinoNegocioDao.INSERT_SALANINO(salaNinoDto);
                        }

                        //creacion de la cartilla de vacunación
                        dtoCartillaVacunacion.sCURPNino = ninoDto.sCURPNino;
                        // The card is created only when COUNT_EXISTE_CARTILLA_NINO returns 0, so
                        // an existing card is never recreated.
                        existeRegistroCartillaVacunacion = cartillaVacunacionDao.COUNT_EXISTE_CARTILLA_NINO(dtoCartillaVacunacion);
                        if (existeRegistroCartillaVacunacion == 0)
                        {
                            try
                            {
                                cartillaVacunacionDao.CREATE_CARTILLA_VACUNACION(dtoCartillaVacunacion);
                            }
                            catch (Exception)
                            {
                                // If creating the card throws, the scheduled date is rebuilt from
                                // CURP characters 9-10, 7-8 and 5-6 joined with slashes and parsed
                                // with the current culture. A CURP shorter than 10 characters, or
                                // text that does not parse, throws from inside the catch.
                                string vFechaProgCartilla = ninoDto.sCURPNino.Substring(8, 2) + "/" + ninoDto.sCURPNino.Substring(6, 2) + "/" + ninoDto.sCURPNino.Substring(4, 2);
                                dtoCartillaVacunacion.dFechaProg = Convert.ToDateTime(vFechaProgCartilla);
                                cartillaVacunacionDao.UPDATE_FECHA_PROG_CARTILLA(dtoCartillaVacunacion);
                            }                          
                        }
                        //Actualiza el estatus del asegurado
                        string nssModifica = aseguradoDto.sNSS;
                        //Redaosoltas en null el dto para actualizar solo el campo seneado
                        aseguradoDto.StartNullDto();
                        // The NSS saved before StartNullDto is restored and status 3 set, and only
                        // then is the dto passed to the second UPDATE_ASEGURADO.
                        aseguradoDto.sNSS = nssModifica;
                        aseguradoDto.siCveEstatus = 3;
                        aseguradoNegocioDao.UPDATE_ASEGURADO(aseguradoDto);
                        //Actualiza el estatus del niño
                        string curpModifica = ninoDto.sCURPNino;
                        ninoDto.sCURPNino = curpModifica;
                        // ninoDto is not reset, so this second UPDATE_NINO sends the whole child
                        // dto again, now with status 3 and iNumeroModificacion 1.
                        ninoDto.siCveEstatus = 3;
                        ninoNegocioDao.UPDATE_NINO(ninoDto);                        

                        //Ejecuta y actualiza programacion de examen del niño, que pertenece a EVD
                        if (String.IsNullOrEmpty(evDProgNinoExamen.sCveExamen))
                        {
                            if (!Constants.salasPreescolaresYEspeciales.Contains(evDProgNinoExamen.sCveExamen))
                            {
                                esValido = evDProgramacionNinoExamenDao.CREATE_EJECUTA_PROGRAMACION_X_CURP(evDProgNinoExamen);
                            }
                        }
                        else
                        {
                            //validamos que no sea preechool
                            if (!Constants.salasPreescolaresYEspeciales.Contains(evDProgNinoExamen.sCveExamen))
                            {
                                esValido = evDProgramacionNinoExamenDao.CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT(evDProgNinoExamen);
                            }
                        }

                        return esValido;
                    }
                }
                else
                {
                    esValido = false;
                }
            }
            // Reached only after a failed check, so the value here is always false.
            return esValido;
        }

        /// <summary>
        /// Valida la inscripcion del niño
        /// </summary>
        private Boolean ValidaInscripcion()
        {
            // The withdrawal and orientation checks return false at once; the age and room checks
            // collect their errors together, and room capacity is checked only when all of them
            // passed.
            Boolean esValido = true;
            Int64 cuentaBajas = 0;
            //Creaion del dao
            BajasDao bajaDao = new BajasDao(sqlConnection,sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            //Creacion del dto
            BajaDto dtoBaja = new BajaDto();
            UnidadDto unidadDto = new UnidadDto();
            SalaNinoExtendedDto dtoSalaNinoExtended = new SalaNinoExtendedDto();
            Int64 lEdad = 0, mesesEdad = 0, maxEdad = 0;
            //Se prepara el dto
            dtoBaja.sCURPNino = ninoDto.sCURPNino;
            // The withdrawal lookup uses the inscription date as dFechaBaja; any withdrawal
            // counted by COUNT_REVISA_ULTIMA_BAJA ends validation with no further checks.
            dtoBaja.dFechaBaja = ninoDto.dFechaInscripcion.Value;
            //Valida si tiene alguna baja la cual provocaron que el niño no pueda insertar una solicitud debido a la fecha mayor o igual 
            cuentaBajas = bajaDao.COUNT_REVISA_ULTIMA_BAJA(dtoBaja);
            if (cuentaBajas > 0)
            {                
                AddValidationError("El niño tiene una baja registrada con fecha posterior o igual a la fecha de ingreso al BELDETOR. Cambie la fecha de ingreso.");
                return false;
            }
            //Valida la fecha de aceptación.
            DateTime inscripcion = new DateTime(ninoDto.dFechaInscripcion.Value.Year, ninoDto.dFechaInscripcion.Value.Month, ninoDto.dFechaInscripcion.Value.Day);
            // Rebuilding both dates from year, month and day drops the time of day, so an
            // orientation on the inscription day counts as equal and is rejected;
            // dFechaOrientacionInicial must have a value.
            DateTime orientacion = new DateTime(solicitudDto.dFechaOrientacionInicial.Value.Year, solicitudDto.dFechaOrientacionInicial.Value.Month, solicitudDto.dFechaOrientacionInicial.Value.Day);
            if (inscripcion <= orientacion)
            {                
                AddValidationError("La plática de orientación inicial debe ser anterior a la fecha de inscripción del niño.");
                return false;
            }
            //Calcula la edad del niño.
            lEdad = DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaNacimiento.Value, ninoDto.dFechaInscripcion.Value, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) + 1;
            //Obtiene la edad en meses del niño.
            mesesEdad = DateAndTime.DateDiff(DateInterval.Month, ninoDto.dFechaNacimiento.Value, ninoDto.dFechaInscripcion.Value, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);
            //Obtiene la edad maxima de la sala en meses.
            maxEdad = Convert.ToInt64(salaDao.COUNT_MAX_EDAD());
            //Valida si el niño tiene una edad valida
            if (mesesEdad > maxEdad)
            {                
                // mesesEdad is a VB DateDiff month count, which counts calendar months crossed
                // rather than full months: birth on the 31st and inscription on the 1st of the
                // next month gives 1. Exceeding COUNT_MAX_EDAD only adds an error; the checks
                // below still run.
                AddValidationError("La edad máxima permitda para inscribir a un niño son " + Convert.ToString(maxEdad) + " meses.");
                esValido = false;
            }
            // lEdad adds 1 to the day difference, counting both ends: a difference of 42 days
            // gives 43 and passes, while 41 days gives 42 and fails.
            if (lEdad < 43)
            {
                AddValidationError("La edad mínima para inscribir a un niño son 43 días "
                + "Actualmente el niño tiene " + Convert.ToString(lEdad) + " días.");
                esValido = false;
            }
            // A COUNT_MAX_SALA result of 111 selects the branch using GetEdadNino and the unit's
            // cycle end; any other result goes to the stored-or-computed room lookup below.
            if (salaDao.COUNT_MAX_SALA() == Convert.ToInt64("111"))
            {
                ArrayList auxmeses;
                ArrayList fechaIngresoNinoAgregaDatos = new ArrayList();
                unidadDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                unidadDto.sCveDelegacion = Constants.gsCveDelegacion;
                //Se obtiene el periodo para saber si es el periodo actual
                unidadDto = unidadDao.GET_UNIDAD_BY_KEY(unidadDto);
                fechaIngresoNinoAgregaDatos.Add(ninoDto.dFechaNacimiento);
                fechaIngresoNinoAgregaDatos.Add(ninoDto.dFechaInscripcion);
                auxmeses = CommonUtils.GetEdadNino(3, fechaIngresoNinoAgregaDatos);//0  1 dias  2 meses 3 añios 
                
                // When the first value from GetEdadNino is 6, the only check is that inscription
                // is not after dFechaFinCiclo, and no room is looked up.
                if (Convert.ToInt32(auxmeses[0]) == 6)
                {
                    if (ninoDto.dFechaInscripcion.Value > unidadDto.dFechaFinCiclo)
                    {                        
                        AddValidationError("El niño no puede ser inscrito debido a que la fecha de terminación de cursos no lo permité según su edad.");
                        esValido = false;
                    }
                }
                else
                {
                    //Completa los datos para poder hacer la validacion del sala_nino
                    dtoSalaNinoExtended.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    dtoSalaNinoExtended.sCveDelegacion = Constants.gsCveDelegacion;
                    // The birth date moves later by one day less than the days from inscription to
                    // now: inscription 10 days ago gives DateDiff 10, so it moves 9 days.
                    dtoSalaNinoExtended.dFechaNacimiento = ninoDto.dFechaNacimiento.Value.AddDays(DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaInscripcion.Value, System.DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) - 1);
                    dtoSalaNinoExtended.sCURPNino = ninoDto.sCURPNino;
                    dtoSalaNinoExtended = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(dtoSalaNinoExtended);
                    if (dtoSalaNinoExtended != null)
                    {
                        // A returned record with an empty room key means no room fits, while a
                        // null record is a lookup failure; both add an error.
                        if (dtoSalaNinoExtended.sCveNumeroSala == "")
                        {                            
                            AddValidationError("No es posible asignar la sala, verifique la fecha de nacimiento.");
                            esValido = false;
                        }
                    }
                    else
                    {                        
                        AddValidationError("Error al obetener la sala del niño.");
                        esValido = false;
                    }
                }
                
            }
            else
            {
                //ponemos los datos minimos necesarios para la consulta de buscar sala
                dtoSalaNinoExtended.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                dtoSalaNinoExtended.sCveDelegacion = Constants.gsCveDelegacion;
                dtoSalaNinoExtended.sCveLocalidad = Constants.gsCveLocalidad;
                dtoSalaNinoExtended.sCveEsquema = Constants.gsCveEsquema;
                //la fecha de nacimineto del niño es lo mismo que la del dto del niño ninoDto
                if (DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaNacimiento.Value, System.DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) == 43)
                {
                    dtoSalaNinoExtended.dFechaNacimiento = ninoDto.dFechaNacimiento.Value.AddDays(DateAndTime.DateDiff(DateInterval.Day, ninoDto.dFechaInscripcion.Value, System.DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) - 1);
                }
                else
                {
                    dtoSalaNinoExtended.dFechaNacimiento = ninoDto.dFechaNacimiento.Value;
                }
                
                dtoSalaNinoExtended.sCURPNino = ninoDto.sCURPNino;
                //Modificacion de la logica
                //Se obtiene el dto de sala
                SalaNinoDto dtoSalaNinoObtiene = new SalaNinoDto();
                //Busqueda de la sala del niño con informacion almacenada
                dtoSalaNinoObtiene = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);
                //Ahora se comprueba su exites o no
                if (dtoSalaNinoObtiene != null)
                    dtoSalaNinoExtended.sCveNumeroSala = dtoSalaNinoObtiene.sCveNumeroSala;
                else
                    dtoSalaNinoExtended = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(dtoSalaNinoExtended);
                
                if (dtoSalaNinoExtended != null)
                {
                    if (dtoSalaNinoExtended.sCveNumeroSala == "")
                    {                        
                        AddValidationError("No es posible asignar la sala, verifique la fecha de nacimiento.");
                        esValido = false;
                    }
                }
                else
                {                    
                    AddValidationError("Error al obtener la sala del niño.");
                    esValido = false;
                }
            }
            if (esValido)
            {
                //Da Igual que sala venga de aqui o sino importa mucho para procesar HayCupoSala            
                if (!HayCupoSala(dtoSalaNinoExtended.sCveNumeroSala, dtoSalaNinoExtended.sCveLocalidad))
                {                    
                    AddValidationError("No hay cupo en la sala seleccionada para la fecha de inscripción.");
                    esValido = false;
                }
            }

            return esValido;
        }

        /// <summary>
        /// Valida si hay cupo en la sala.
        /// </summary>
        private Boolean HayCupoSala(string sala, string Localidad)
        {
            Boolean hayCupo = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaNinoDto dto = new SalaNinoDto();
            SalaDto salaDto = new SalaDto();
            Int64 lCantidadActual = 0;
            Int64 lCapacidad = 0;
            //Preparación del dto
            dto.sMesIngreso = ninoDto.dFechaInscripcion.Value.Year + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2,'0');
            dto.sCveNumeroSala = sala;
            lCantidadActual = salaNinoDao.COUNT_CAPACIDAD_OCUPADA(dto);
            //Consulta de la capacidad maxima de la sala.
            //Complemento del sala Dto
            salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salaDto.sCveDelegacion = Constants.gsCveDelegacion;
            salaDto.sCveLocalidad = Constants.gsCveLocalidad;
            salaDto.sCveEsquema = Constants.gsCveEsquema;
            salaDto.sCveNumeroSala = sala;
            //Consulta del sala
            salaDto.iCapacidad = salaDao.GET_CAPACIDAD_POR_SALA(salaDto).iCapacidad;

            //Calculo de la capacidad maxima de la sala en base a unidad validad (15%)
            if (EsUnidadValida(Constants.gsCveNumeroUnidad + Constants.gsCveDelegacion + Constants.gsCveLocalidad + Constants.gsCveEsquema))
                lCapacidad = Convert.ToInt64(Math.Ceiling(Convert.ToInt32(salaDto.iCapacidad) * 1.15));
            else
                lCapacidad = Convert.ToInt64(salaDto.iCapacidad);

            // The room has a place only if one more child still fits: with 14 places, 13 occupied
            // passes and 14 fails.
            if ((lCantidadActual + 1) <= lCapacidad)
            {
                hayCupo = true;
            }
            return hayCupo;
        }

        /// <summary>
        /// Valida si la Unidad tiene permissos para insertar un 15% mas de la capacidad.
        /// </summary>        
        private Boolean EsUnidadValida(string sKey)
        {
            Boolean esValida = false;
            PermisoUnidadesDao permisoUnidadesDao = new PermisoUnidadesDao(sqlConnection, sqlTransaction);
            EncriptaConfig encriptaUtil = new EncriptaConfig();
            // The permission key is the unit, delegación, localidad and esquema keys concatenated
            // and passed through EncriptaConfig.Encriptar; GetPermisoUnidad's boolean for it is
            // returned directly.
            String strLlaveEncriptada = encriptaUtil.Encriptar(sKey);
            return esValida = permisoUnidadesDao.GetPermisoUnidad(strLlaveEncriptada);
        }

        #endregion
    }
}
