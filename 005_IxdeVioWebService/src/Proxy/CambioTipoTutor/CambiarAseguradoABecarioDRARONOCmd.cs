/*
 * Changes a tutor from asegurado to DRARONO becario. The constructor sets up the wsInscripcion and
 * wsVigencia clients with authorization headers built from InformacionGuarderia. PerformOperation
 * loads the tutor's asegurado and empresa rows by the current NSS and asks ConsultaBecario for the
 * becario's new NSS. It checks that NSS's vigencia and reads the modalidad from the returned
 * registro patronal. If the modalidad is accepted, it rewrites the NSS, tutor type and employer
 * data and writes a change log row, all on the inherited SQL transaction. The outcome comes back
 * as a Spanish message through GetResult, and WebException failures become validation errors
 * through ObtieneError.
 */
using System;
using System.Net;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using System.Data.SqlClient;
using WSTipoModalidad = IxdeVio.Web.Service.wsInscripcion;
using BELDETOR.Dto;
using BELDETOR.Dao;
using IxdeVio.Web.Service.wsVigencia;


namespace IxdeVio.Web.Service.Proxy.CambioTipoTutor
{
    public class CambiarAseguradoABecarioDRARONOCmd : AbstractCmd
    {
        /// <summary>
        /// These three values are set once in the constructor and read by PerformOperation and
        /// GetArgumentString; _mensajeResultado stays null until PerformOperation reaches one of
        /// its outcome branches, so GetResult can return null.
        /// </summary>
        private String _actualNssTutor;
        private String _nuevaMatricula;
        private String _nuevaRazonSocial;
        private String _mensajeResultado;
        /// <summary>
        /// Both clients are created with the command and configured once in the constructor;
        /// PerformOperation reuses wsInscripcion for ConsultaBecario and wsVigencia through
        /// ConsultarVigencia.
        /// </summary>
        private IxdeVio.Web.Service.wsInscripcion.Inscripcion wsInscripcion = new IxdeVio.Web.Service.wsInscripcion.Inscripcion();
        private IxdeVio.Web.Service.wsVigencia.Vigencia wsVigencia = new IxdeVio.Web.Service.wsVigencia.Vigencia();
        #region constructor
        public CambiarAseguradoABecarioDRARONOCmd(String actualNssTutor, String nuevaMatricula, String nuevaRazonSocial)
        {
            _actualNssTutor = actualNssTutor;
            _nuevaMatricula = nuevaMatricula;
            _nuevaRazonSocial = nuevaRazonSocial;

            //Inicia: Servicio Inscripción 
            InformacionGuarderia infoGuerderia = new InformacionGuarderia();
            // The header and URL setup below runs only when InformacionGuarderia reports no
            // exceptions; otherwise exceptionList keeps those entries and both clients are left
            // without authorization headers or the URLs from Constants.
            exceptionList = infoGuerderia.GetListException();
            if (exceptionList.Count == 0)
            {
                wsInscripcion.AutorizacionHeaderValue = new WSTipoModalidad.AutorizacionHeader();
                wsInscripcion.AutorizacionHeaderValue.ClaveDelegacion = infoGuerderia.ClaveDelegacion;
                wsInscripcion.AutorizacionHeaderValue.ClaveEsquema = infoGuerderia.ClaveEsquema;
                wsInscripcion.AutorizacionHeaderValue.ClaveLocalidad = infoGuerderia.ClaveLocalidad;
                wsInscripcion.AutorizacionHeaderValue.ClaveNumUnidad = infoGuerderia.ClaveNumUnidad;
                wsInscripcion.AutorizacionHeaderValue.IdApp = infoGuerderia.IdApp;
                this.wsInscripcion.Url = Constants.gsServerInscripcion;
                // Only wsInscripcion gets an explicit Timeout of 180000; wsVigencia below gets a
                // URL and header but keeps its default timeout.
                this.wsInscripcion.Timeout = 180000;
                //Servicio de vigencia
                wsVigencia.Url = Constants.gsServerSINDO;
                this.wsVigencia.AutorizacionHeaderValue = new IxdeVio.Web.Service.wsVigencia.AutorizacionHeader();
                this.wsVigencia.AutorizacionHeaderValue.ClaveDelegacion = infoGuerderia.ClaveDelegacion;
                this.wsVigencia.AutorizacionHeaderValue.ClaveEsquema = infoGuerderia.ClaveEsquema;
                this.wsVigencia.AutorizacionHeaderValue.ClaveLocalidad = infoGuerderia.ClaveLocalidad;
                this.wsVigencia.AutorizacionHeaderValue.ClaveNumUnidad = infoGuerderia.ClaveNumUnidad;
                this.wsVigencia.AutorizacionHeaderValue.IdApp = infoGuerderia.IdApp;
            }

            // Set whether or not the service clients were configured above.
            bIsEncrypted = true;
        }
        #endregion

        protected override string GetName()
        {
            return "CambiarAseguradoABecarioDRARONOCmd";
        }
        protected override string GetArgumentString()
        {
            // Joins the three constructor arguments with '|', e.g. NSS "123", matrícula "M1" and
            // razón social "R" give "123|M1|R"; a null argument becomes an empty segment, because
            // string concatenation treats null as empty.
            return _actualNssTutor + "|" + _nuevaMatricula + "|" + _nuevaRazonSocial;
        }
        protected override bool IsTransactional()
        {
            // Every DAO in PerformOperation is built on the inherited sqlConnection and
            // sqlTransaction, so the lookups, CAMBIAR_NSS, the updates and the log insert all
            // share one transaction.
            return true;
        }
        protected override bool IsValidInput()
        {
            // No checks are made on the three constructor strings; empty or null values reach the
            // DAO lookups and service calls unchanged.
            return true;
        }
        /// <summary>
        /// Returns true on every path that does not throw, including refusals and handled
        /// WebExceptions, so callers learn the outcome from GetResult and the validation errors;
        /// only WebException is caught here, and other exceptions propagate.
        /// </summary>
        protected override bool PerformOperation()
        {
            try
            {
                AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

                AseguradoDto aseguradoDto = new AseguradoDto();
                EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();

                aseguradoDto.sNSS = _actualNssTutor;
                empresaAseguradoDto.sNSS = _actualNssTutor;

                // Both lookups use the current NSS; the returned DTOs replace the ones built above
                // and feed both the log row and the service request.
                aseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
                empresaAseguradoDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoDto);

                //Datos Bitacora NSS
                BitacoraCambioTipoTutorDto bitacoraCambioTipoTutorDto = new BitacoraCambioTipoTutorDto();
                bitacoraCambioTipoTutorDto.dFechaMovimiento = System.DateTime.Now;

                bitacoraCambioTipoTutorDto.cMatriculaAnt = null; //Cuando es Asegurado se borran los datos
                // The previous razón social, NSS and tutor type are copied into the log before the
                // assignments below overwrite them on the same DTOs, so these lines must stay
                // ahead of those assignments.
                bitacoraCambioTipoTutorDto.cRazonSocialAnt = empresaAseguradoDto.sRazonSocial;
                bitacoraCambioTipoTutorDto.cNSSAnt = aseguradoDto.sNSS;
                bitacoraCambioTipoTutorDto.iIdCatTipoTutorAnt = (short)aseguradoDto.iIdCatTipoTutor;

                bitacoraCambioTipoTutorDto.cMatriculaNva = _nuevaMatricula;
                bitacoraCambioTipoTutorDto.cRazonSocialNva = _nuevaRazonSocial;

                //Tipo Tutor
                bitacoraCambioTipoTutorDto.iIdCatTipoTutorNvo = (short)Tutor.TipoTutorDRARONO;
                // From here on the DTOs carry the new tutor type, matrícula and razón social, and
                // GetAsegurado and GetEmpresaAsegurado send these changed values to
                // ConsultaBecario.
                aseguradoDto.iIdCatTipoTutor = (short)Tutor.TipoTutorDRARONO;
                //Datos empresa Asegurado
                empresaAseguradoDto.sMatricula = _nuevaMatricula;
                empresaAseguradoDto.sRazonSocial = _nuevaRazonSocial;
                //Termino Datos Bitacora

                //Se comprueba que sea becario en INSCRIPCION
                String nuevoNSS = "";
                bool tieneGuarderiaAsociada = false;
                // ConsultaBecario returns the becario's NSS through the out parameter nuevoNSS,
                // and the flow below branches on nuevoNSS alone.
                bool esValido = this.wsInscripcion.ConsultaBecario(GetAsegurado(aseguradoDto), GetEmpresaAsegurado(empresaAseguradoDto), out nuevoNSS,out tieneGuarderiaAsociada);
                
                //Se le pregunta por el nuevo NSS
                if (nuevoNSS != string.Empty)
                {

                    //Se consulta vigencia
                    String nssNuevoAsegurado = nuevoNSS;
                    ResultadoVigencia resultadoVigencia = this.ConsultarVigencia(nssNuevoAsegurado, _nuevaMatricula);
                    // TipoMovimiento picks the outcome: 2 or 3 give the not-vigente message, 3333
                    // or 4030 the NSS-not-found message, 9999 the could-not-verify message, and
                    // any other value goes on to the modalidad check.
                    if (resultadoVigencia.TipoMovimiento == 2 || resultadoVigencia.TipoMovimiento == 3)//2 baja, 3 no vigente
                    {
                        _mensajeResultado = "No tiene derecho al servicio de guardería, por no estar vigente en sus derechos, conforme a los artículos 201 y 207 de la Ley del Seguro Social.";
                    }
                    else if (resultadoVigencia.TipoMovimiento == 3333 || resultadoVigencia.TipoMovimiento == 4030)
                    {
                        _mensajeResultado = "No se encontro el NSS del asegurado";
                    }
                    else if (resultadoVigencia.TipoMovimiento == 9999)
                    {
                        _mensajeResultado = "No se pudo verificar la vigencia de derechos.";
                    }
                    else 
                    {

                        //Se valida la modalidad
                        switch (Convert.ToInt32(this.ObtieneModalidad(resultadoVigencia.RegPatronal)))
                        {
                            // ObtieneModalidad returns two characters of the registro patronal.
                            // The values 10, 13, 14, 17 and 45 continue to the update, and any
                            // other number gets the refusal in the default branch. A registro
                            // patronal of three characters or fewer yields "10" and so always
                            // lands here.
                            case 10:
                            case 13:
                            case 14:
                            case 17:
                            case 45:
                                // CAMBIAR_NSS runs first: a positive return lets the remaining
                                // updates and the log insert run, while zero or a negative value
                                // ends with the error message and nothing else is written in this
                                // branch.
                                int iValid = aseguradoDao.CAMBIAR_NSS(_actualNssTutor, nuevoNSS);
                                if (iValid > 0)
                                {
                                    //Actualiza tipo Tutor en Asegurados
                                    AseguradoDto aDto = new AseguradoDto();
                                    aDto.StartNullDto(); //Nos asegura que cada VALOR de la estructura inicie con NULL y evitas POSIBLE errores de VALUES INCORRECTO EN BD
                                    // The update keys on nuevoNSS, the NSS just set by
                                    // CAMBIAR_NSS, rather than on _actualNssTutor, and sets only
                                    // the tutor type.
                                    aDto.sNSS = nuevoNSS;
                                    aDto.iIdCatTipoTutor = (short)Tutor.TipoTutorDRARONO;
                                    aseguradoDao.UPDATE_ASEGURADO(aDto);

                                    //Actualizar datos en Empresa_Asegurados
                                    EmpresaAseguradoDto eaDto = new EmpresaAseguradoDto();
                                    // eaDto refers to the same object as empresaAseguradoDto, so
                                    // the NSS and registro patronal set here also change that DTO;
                                    // matrícula and razón social were already replaced earlier.
                                    eaDto = empresaAseguradoDto;
                                    eaDto.sNSS = nuevoNSS;
                                    eaDto.sRegistroPatronal = Constants.sRegistroPatronalDRARONO;
                                    empresaAseguradoDao.UPDATE_EMPRESA_ASEGURADO(eaDto);
                                    //Datos TVSAS
                                    AseguradoSINDODto blankSindoDto = new AseguradoSINDODto();
                                    blankSindoDto.sNSS = nuevoNSS;
                                    blankSindoDto.sDelegacionSINDO = resultadoVigencia.Delegacion;
                                    blankSindoDto.sRegistroPatronalSINDO = resultadoVigencia.RegPatronal;
                                    blankSindoDto.sNombreAseguradoSINDO = resultadoVigencia.Nombre;
                                    //Almacena bitacora
                                    BitacoraCambioTipoTutorDao bitacoraCambioTipoTutorDao = new BitacoraCambioTipoTutorDao(sqlConnection, sqlTransaction);
                                    // The new NSS is set on the log row only on this path, so the
                                    // log is written only after CAMBIAR_NSS succeeded; its
                                    // previous-value fields were filled before the service call.
                                    bitacoraCambioTipoTutorDto.cNSSNvo = nuevoNSS;
                                    bitacoraCambioTipoTutorDao.INSERT_BITACORA_CAMBIO_TIPO_TUTOR(bitacoraCambioTipoTutorDto);

                                    _mensajeResultado = "Se realiza el cambio de Asegurado a Becario DRARONO de manera correcta.";
                                }
                                else
                                {
                                    _mensajeResultado = "No fue posible actualizar el NSS en la guardería debido a un error generado.";
                                }
                                break;

                            default:
                                _mensajeResultado = "No tiene derecho al servicio, porque la modalidad bajo la cual se encuentra registrado ante el DRARONO no le corresponde el servicio de guardería.";
                                break;
                        }
                    }
                    
                }
                else
                {
                    // Only the two lookups and the service call have run on this path; nothing is
                    // written to the database.
                    _mensajeResultado = "El tutor no se encuentra registrado como becario, favor de verificar el número de matrícula.";
                }
            }
            catch (WebException ex1)
            {
                // The WebException becomes a validation error and the method still returns true; a
                // message assigned before the exception stays in _mensajeResultado.
                this.ObtieneError(ex1);
            }
            return true;
        }

        public String GetResult()
        {
            // Holds the message left by the last PerformOperation, so read it after the command
            // has run.
            return _mensajeResultado;
        }

        /// <summary>
        /// Copia información del dto tradicional al dto del servicio inscripción
        /// </summary>
        /// <param name="dto"> AseguradoDto</param>
        /// <returns></returns>
        private WSTipoModalidad.AseguradoDto GetAsegurado(AseguradoDto dto)
        {
            WSTipoModalidad.AseguradoDto aseguradoDto = new WSTipoModalidad.AseguradoDto();
            aseguradoDto.bAdaptacion = dto.bAdaptacion;
            aseguradoDto.iIdCatTipoTutor = dto.iIdCatTipoTutor;
            aseguradoDto.bPuedeDarBaja = (Boolean)dto.bPuedeDarBaja;
            aseguradoDto.bVerificarDerecho = dto.bVerificarDerecho;
            // Null dFechaBajaSINDO and dFechaUltimaVerificacion are sent as DateTime.MinValue
            // rather than left empty; the other fields are copied as they are into the inscription
            // service's own type.
            aseguradoDto.dFechaBajaSINDO = !dto.dFechaBajaSINDO.HasValue ? DateTime.MinValue : dto.dFechaBajaSINDO;
            aseguradoDto.dFechaUltimaVerificacion = !dto.dFechaUltimaVerificacion.HasValue ? DateTime.MinValue : dto.dFechaUltimaVerificacion;
            aseguradoDto.iEstatusSINDO = dto.iEstatusSINDO;
            aseguradoDto.sAdscripcion = dto.sAdscripcion;
            aseguradoDto.sApellidoMaterno = dto.sApellidoMaterno;
            aseguradoDto.sApellidoPaterno = dto.sApellidoPaterno;
            aseguradoDto.sCalle = dto.sCalle;
            aseguradoDto.sCodigoPostal = dto.sCodigoPostal;
            aseguradoDto.sColonia = dto.sColonia;
            aseguradoDto.sCorreoElectronico = dto.sCorreoElectronico;
            aseguradoDto.sCURP = dto.sCURP;
            aseguradoDto.sCveDelegacion = dto.sCveDelegacion;
            aseguradoDto.sCveEstadoCivil = dto.sCveEstadoCivil;
            aseguradoDto.sCveParentesco = dto.sCveParentesco;
            aseguradoDto.sCveUnidadMedica = dto.sCveUnidadMedica;
            aseguradoDto.sGenero = dto.sGenero;
            aseguradoDto.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            aseguradoDto.siCveEstatus = dto.siCveEstatus;
            aseguradoDto.siCveMovimiento = dto.siCveMovimiento;
            aseguradoDto.siCveMunicipio = dto.siCveMunicipio;
            aseguradoDto.sNombre = dto.sNombre;
            aseguradoDto.sNSS = dto.sNSS;
            aseguradoDto.sNumeroExterior = dto.sNumeroExterior;
            aseguradoDto.sNumeroInterior = dto.sNumeroInterior;
            aseguradoDto.sTelefono = dto.sTelefono;

            return aseguradoDto;
        }

        /// <summary>
        /// Copia información del dto tradicional al dto del servicio inscripción
        /// </summary>
        /// <param name="dto">EmpresaAseguradoDto</param>
        /// <returns></returns>
        private WSTipoModalidad.EmpresaAseguradoDto GetEmpresaAsegurado(EmpresaAseguradoDto dto)
        {
            // The copy includes the matrícula and razón social already replaced in
            // PerformOperation; a field that is not copied here is not sent to ConsultaBecario.
            WSTipoModalidad.EmpresaAseguradoDto empresaDto = new WSTipoModalidad.EmpresaAseguradoDto();
            empresaDto.sCalle = dto.sCalle;
            empresaDto.sCodigoPostal = dto.sCodigoPostal;
            empresaDto.sColonia = dto.sColonia;
            empresaDto.sCveModalidad = dto.sCveModalidad;
            empresaDto.sExts = dto.sExts;
            empresaDto.sHorarioObservaciones = dto.sHorarioObservaciones;
            empresaDto.sHorarioTrabajoFin = dto.sHorarioTrabajoFin;
            empresaDto.sHorarioTrabajoInicio = dto.sHorarioTrabajoInicio;
            empresaDto.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            empresaDto.siCveMunicipio = dto.siCveMunicipio;
            empresaDto.sMatricula = dto.sMatricula;
            empresaDto.sNSS = dto.sNSS;
            empresaDto.sNumeroExterior = dto.sNumeroExterior;
            empresaDto.sNumeroInterior = dto.sNumeroInterior;
            empresaDto.sPuesto = dto.sPuesto;
            empresaDto.sRazonSocial = dto.sRazonSocial;
            empresaDto.sRegistroPatronal = dto.sRegistroPatronal;
            empresaDto.sTelefono = dto.sTelefono;
            return empresaDto;
        }

        /// <summary>
        /// Agrega error a la colección, con respecto al status recibido por las excepciones
        /// </summary>
        /// <param name="exWeb"></param>
        private void ObtieneError(WebException exWeb)
        {
            // Each listed WebExceptionStatus adds one validation error with a Spanish description,
            // and Success adds one too; a status not listed falls to the default branch and adds
            // nothing.
            switch (exWeb.Status)
            {
                case WebExceptionStatus.ConnectFailure:
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed:
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure:
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded:
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case WebExceptionStatus.NameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case WebExceptionStatus.Pending:
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case WebExceptionStatus.PipelineFailure:
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case WebExceptionStatus.ProtocolError:
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case WebExceptionStatus.ProxyNameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case WebExceptionStatus.ReceiveFailure:
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case WebExceptionStatus.RequestCanceled:
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case WebExceptionStatus.SecureChannelFailure:
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case WebExceptionStatus.SendFailure:
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case WebExceptionStatus.ServerProtocolViolation:
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                case WebExceptionStatus.Success:
                    this.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case WebExceptionStatus.Timeout:
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case WebExceptionStatus.TrustFailure:
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case WebExceptionStatus.UnknownError:
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Recibe NSS y matricula, prepara una consulta de vigencia
        /// </summary>
        /// <param name="nuevoNSS"></param>
        /// <param name="matricula"></param>
        /// <returns></returns>
        private ResultadoVigencia ConsultarVigencia(string nuevoNSS, string matricula)
        {
            // Builds the request for the new NSS with tutor type DRARONO, the new matrícula and
            // dFechaBaja as DateTime.MinValue. The ResultadoVigencia comes back unchanged to
            // PerformOperation, which reads its TipoMovimiento, RegPatronal, Delegacion and
            // Nombre.
            DatosAseguradoDto vigenciaDto = new DatosAseguradoDto();
            vigenciaDto.NSS = nuevoNSS;
            vigenciaDto.dFechaBaja = DateTime.MinValue;
            vigenciaDto.iIdCatTipoTutor = (short)Tutor.TipoTutorDRARONO; //Becario
            vigenciaDto.sMatricula = matricula;
            return this.wsVigencia.ConsultarVigenciaNSS(vigenciaDto);
        }

        /// <summary>
        /// Obtiene los dos caracteres de modalidad del registro patronal
        /// </summary>
        /// <param name="registroPatronal"></param>
        /// <returns></returns>
        private string ObtieneModalidad(string registroPatronal)
        {
            string modalidad;
            // For longer values, the two characters before the last one are taken: an 11-character
            // value such as "ABCDEFGH104" gives Substring(8, 2) = "10".
            if (registroPatronal.Length > 3)
            {
                modalidad = registroPatronal.Substring(registroPatronal.Length - 3, 2);
            }
            else
            {
                modalidad = "10"; //Se regresa un 10 por ser el asegurado Obrero
            }
            return modalidad;
        }
    }
}
