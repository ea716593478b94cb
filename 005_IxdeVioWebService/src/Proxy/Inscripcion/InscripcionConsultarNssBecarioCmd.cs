/*
 * Command that calls ConsultaBecario on the central inscription web service. On success it writes
 * the returned matricula into the sNSS of the caller's AseguradoDto. The constructor keeps both
 * DTOs, takes InformacionGuarderia's exception list, and fills the proxy's authorization header
 * only when that list is empty. PerformOperation sets the proxy's URL and timeout, converts both
 * local DTOs into the service's DTO types with GetAsegurado and GetEmpresaAsegurado, and makes the
 * call. GetResult then returns the same AseguradoDto object. A WebException is turned into a
 * Spanish validation error by ObtieneError.
 */
using BELDETOR.Command;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using System;
using System.Net;

namespace IxdeVio.Web.Service.Proxy.Inscripcion {
    public class InscripcionConsultarNssBecarioCmd : AbstractCmd {

        #region Atributos

        /// <summary>
        /// The caller's object, not a copy. PerformOperation changes its sNSS in place, and
        /// GetResult hands back this same reference.
        /// </summary>
        private BELDETOR.Dto.AseguradoDto aseguradoDto;
        private BELDETOR.Dto.EmpresaAseguradoDto empresaAseguradoDto;
        /// <summary>
        /// Each command instance builds its own service proxy, so header, URL and timeout set here
        /// affect only this command.
        /// </summary>
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();

        #endregion Atributos

        /// <param name="asegDto">Asegurado a consultar</param>
        /// <param name="empDto">EmpresaAsegurado del Asegurado</param>
        public InscripcionConsultarNssBecarioCmd(BELDETOR.Dto.AseguradoDto asegDto, BELDETOR.Dto.EmpresaAseguradoDto empDto) {
            aseguradoDto = asegDto;
            empresaAseguradoDto = empDto;
            InformacionGuarderia infoGuarderia = new InformacionGuarderia();
            // The inherited exceptionList is replaced by InformacionGuarderia's list, so any
            // errors it holds become this command's errors.
            exceptionList = infoGuarderia.GetListException();
            // The authorization header is assigned only when InformacionGuarderia reported no
            // exceptions. Otherwise the constructor leaves the header unset and the errors stay in
            // exceptionList.
            if (exceptionList.Count == 0) {
                //Se pasan los datos de Seguridad al WebService proxy del NC
                wService.AutorizacionHeaderValue = new wsInscripcion.AutorizacionHeader();
                wService.AutorizacionHeaderValue.ClaveDelegacion = infoGuarderia.ClaveDelegacion;
                wService.AutorizacionHeaderValue.ClaveEsquema = infoGuarderia.ClaveEsquema;
                wService.AutorizacionHeaderValue.ClaveLocalidad = infoGuarderia.ClaveLocalidad;
                wService.AutorizacionHeaderValue.ClaveNumUnidad = infoGuarderia.ClaveNumUnidad;
                wService.AutorizacionHeaderValue.IdApp = infoGuarderia.IdApp;
            }
        }

        protected override string GetName() {
            return "InscripcionConsultarNssBecarioCmd";
        }

        protected override string GetArgumentString() {
            // Calls ToString on both DTOs, so a null argument throws NullReferenceException here.
            return "Asegurado: " + aseguradoDto.ToString() + "| EmpresaAsegurado: " + empresaAseguradoDto.ToString();
        }

        protected override bool IsTransactional() {
            // A read-only lookup, so it is marked non-transactional.
            return false;
        }

        protected override bool IsValidInput() {
            // Performs no checks. A null DTO fails later, in GetArgumentString or in the
            // conversion methods.
            return true;
        }

        /// <summary>
        /// Every run sets the URL from Constants.gsServerInscripcion and a timeout of 180000 ms,
        /// which is 180 s or three minutes, so a changed server setting takes effect without
        /// rebuilding the command. Returns the service's boolean, or false when a WebException
        /// occurs.
        /// </summary>
        protected override bool PerformOperation() {
            bool resultado = false;
            String matricula = "";
            bool bHuellaDactilarCoincide = false;

            // Se actualiza el URL del Web Service del NC en caliente.
            wService.Url = BELDETOR.Framework.Util.Constants.gsServerInscripcion;
            // Se actualiza el Time out del Web Service del NC en caliente.
            wService.Timeout = 180000;

            try {
                // Both DTOs are converted right before the call. matricula and
                // bHuellaDactilarCoincide are filled through out parameters.
                resultado = wService.ConsultaBecario(GetAsegurado(aseguradoDto), GetEmpresaAsegurado(empresaAseguradoDto), out matricula, out bHuellaDactilarCoincide);
                // The result and the error are independent. An empty matricula adds a validation
                // error and leaves sNSS untouched, but resultado keeps whatever value the service
                // returned.
                if (matricula != String.Empty) {
                    aseguradoDto.sNSS = matricula;
                } else {
                    AddValidationError("No se encuentra registrada la matricula del becario en Nivel Central");
                }
            }
            catch (WebException ex) {
                // Only WebException is handled. Exceptions of any other type, including failures
                // in the DTO conversion, leave the command.
                ObtieneError(ex);
            }
            return resultado;
        }

        /// <summary>
        /// Returns the constructor's AseguradoDto. Its sNSS has changed only if a lookup returned a
        /// non-empty matricula.
        /// </summary>
        public BELDETOR.Dto.AseguradoDto GetResult() {
            return aseguradoDto;
        }

        /// <summary>
        /// Realiza la transformación Asegurado.Dto => NC.AseguradoDto
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        private wsInscripcion.AseguradoDto GetAsegurado(BELDETOR.Dto.AseguradoDto dto) {
            // Copies each listed field one to one into the service's type. Fields not listed keep
            // that type's default values.
            wsInscripcion.AseguradoDto aseguradoDto = new wsInscripcion.AseguradoDto();
            aseguradoDto.bAdaptacion = dto.bAdaptacion;
            // If bBecario or bPuedeDarBaja are nullable, a null value throws
            // InvalidOperationException at these casts.
            aseguradoDto.bBecario = (bool)dto.bBecario;
            aseguradoDto.bPuedeDarBaja = (bool)dto.bPuedeDarBaja;
            aseguradoDto.bVerificarDerecho = dto.bVerificarDerecho;
            // A null date is sent as DateTime.MinValue rather than as null. The same rule applies
            // to dFechaUltimaVerificacion on the next line.
            aseguradoDto.dFechaBajaSINDO = dto.dFechaBajaSINDO == null ? DateTime.MinValue : dto.dFechaBajaSINDO;
            aseguradoDto.dFechaUltimaVerificacion = dto.dFechaUltimaVerificacion == null ? DateTime.MinValue : dto.dFechaUltimaVerificacion;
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
        /// Realiza la transformación EmpresaAsegurado.Dto => NC.EmpresaAseguradoDto
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        private wsInscripcion.EmpresaAseguradoDto GetEmpresaAsegurado(BELDETOR.Dto.EmpresaAseguradoDto dto) {
            // Same one-to-one copy for the employer record. A null dto throws
            // NullReferenceException on the first access.
            wsInscripcion.EmpresaAseguradoDto empresaaseguradoDto = new wsInscripcion.EmpresaAseguradoDto();
            empresaaseguradoDto.sCalle = dto.sCalle;
            empresaaseguradoDto.sCodigoPostal = dto.sCodigoPostal;
            empresaaseguradoDto.sColonia = dto.sColonia;
            empresaaseguradoDto.sCveModalidad = dto.sCveModalidad;
            empresaaseguradoDto.sExts = dto.sExts;
            empresaaseguradoDto.sHorarioObservaciones = dto.sHorarioObservaciones;
            empresaaseguradoDto.sHorarioTrabajoFin = dto.sHorarioTrabajoFin;
            empresaaseguradoDto.sHorarioTrabajoInicio = dto.sHorarioTrabajoInicio;
            empresaaseguradoDto.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            empresaaseguradoDto.siCveMunicipio = dto.siCveMunicipio;
            empresaaseguradoDto.sMatricula = dto.sMatricula;
            empresaaseguradoDto.sNSS = dto.sNSS;
            empresaaseguradoDto.sNumeroExterior = dto.sNumeroExterior;
            empresaaseguradoDto.sNumeroInterior = dto.sNumeroInterior;
            empresaaseguradoDto.sPuesto = dto.sPuesto;
            empresaaseguradoDto.sRazonSocial = dto.sRazonSocial;
            empresaaseguradoDto.sRegistroPatronal = dto.sRegistroPatronal;
            empresaaseguradoDto.sTelefono = dto.sTelefono;
            return empresaaseguradoDto;
        }

        /// <summary>
        /// Same status-to-message mapping as in EnviaDisponibilidadACentralCmd, so message edits
        /// belong in both places. A status outside the listed cases adds nothing, leaving a false
        /// result without text. Success is listed and still records a message.
        /// </summary>
        private void ObtieneError(WebException exWeb) {

            // Verificar si existe error de WebService
            switch (exWeb.Status) {
                case WebExceptionStatus.ConnectFailure:
                    AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;

                case WebExceptionStatus.ConnectionClosed:
                    AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;

                case WebExceptionStatus.KeepAliveFailure:
                    AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;

                case WebExceptionStatus.MessageLengthLimitExceeded:
                    AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;

                case WebExceptionStatus.NameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;

                case WebExceptionStatus.Pending:
                    AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;

                case WebExceptionStatus.PipelineFailure:
                    AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;

                case WebExceptionStatus.ProtocolError:
                    AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;

                case WebExceptionStatus.ProxyNameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;

                case WebExceptionStatus.ReceiveFailure:
                    AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;

                case WebExceptionStatus.RequestCanceled:
                    AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;

                case WebExceptionStatus.SecureChannelFailure:
                    AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;

                case WebExceptionStatus.SendFailure:
                    AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;

                case WebExceptionStatus.ServerProtocolViolation:
                    AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;

                case WebExceptionStatus.Success:
                    AddValidationError("No se ha encontrado ningún error.");
                    break;

                case WebExceptionStatus.Timeout:
                    AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;

                case WebExceptionStatus.TrustFailure:
                    AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;

                case WebExceptionStatus.UnknownError:
                    AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            };
        }
    }
}
