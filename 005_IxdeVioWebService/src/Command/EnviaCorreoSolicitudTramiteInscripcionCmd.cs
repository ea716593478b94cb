/*
 * Looks up each requested application again through SolicitudDao, copies the stored insured
 * person, child, unit and cancellation data into the inscription web service DTO, and asks the
 * proxy to send a mail of the kind given by tipoCorreo for each one. The constructor fixes the
 * mail kind and the list. PerformOperation walks the list in order and stores its outcome in
 * result, which GetResult reads afterwards. Only WebException is caught, and ObtieneError turns
 * its status into a Spanish validation error. Any other exception leaves PerformOperation without
 * setting result.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Net;

using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.WebServices;


namespace IxdeVio.Web.Service.Command
{
    /// <summary>
    /// Each instance serves one batch: the list and the mail kind are set only in the constructor
    /// and no shown member changes them afterwards.
    /// </summary>
    public class EnviaCorreoSolicitudTramiteInscripcionCmd : AbstractCmd
    {
        /// <summary>
        /// Passed unchanged as the second argument of EnviaCorreoInscripcion for every item; this
        /// class never inspects its value.
        /// </summary>
        private Int32 tipoCorreo = 0;
        /// <summary>
        /// Outcome of the last PerformOperation. It stays false until that method has run and is
        /// false after a WebException.
        /// </summary>
        private Boolean result = false;
        /// <summary>
        /// The requests to mail, processed in list order. The constructor replaces this initial
        /// empty list with the caller's, so a null argument makes the foreach throw
        /// NullReferenceException.
        /// </summary>
        private List<SolicitudDto> listaSolicitudDto = new List<SolicitudDto>();
        /// <summary>
        /// Holds the DAO result for the item being processed. It is overwritten on every iteration
        /// and still holds the last lookup when the loop ends.
        /// </summary>
        private EnvioExamenMedicoSolicitudMailDto solicitudResultDto = new EnvioExamenMedicoSolicitudMailDto();

        public EnviaCorreoSolicitudTramiteInscripcionCmd(Int32 tipoCorreo,
             List<SolicitudDto> listaSolicitudDto)
        {
            this.tipoCorreo = tipoCorreo;
            this.listaSolicitudDto = listaSolicitudDto;
            // Sets the inherited bIsEncrypted flag to true for this command; what the flag does is
            // decided in AbstractCmd.
            bIsEncrypted = true;
        }
        #region implementacion de metodos a heredar

        protected override string GetName()
        {
            return "EnviaCorreoSolicitudTramiteInscripcionCmd";
        }

        protected override string GetArgumentString()
        {
            // No argument text is reported for this command, whatever the list holds.
            return "";
        }

        protected override Boolean IsTransactional()
        {
            return false; ;
        }

        protected override Boolean IsValidInput()
        {
            // Any input is accepted, including an empty list; in that case PerformOperation sends
            // nothing and still returns true.
            return true;
        }

        protected override Boolean PerformOperation()
        {
            //  Variables Locales
            Boolean PROCESO_OK = false;
            // Only WebException is handled below. Exceptions from the DAO, from a null .Value, or
            // non-web errors from the proxy propagate out of this method and leave result
            // unchanged.
            try
            {
                //Limpiamos las clases que se utilizaron en la consulta anterior
                wsInscripcion.SolicitudDto solicitudDtoWS = new wsInscripcion.SolicitudDto();
                // The proxy is obtained from getInstance once and reused for every item in the
                // batch.
                Proxy.Inscripcion.EnviaCorreoSolicitudTramiteInscripcion enviaCorreoTramite = Proxy.Inscripcion.EnviaCorreoSolicitudTramiteInscripcion.getInstance();
                // The DAO is built on the sqlConnection and sqlTransaction fields inherited from
                // AbstractCmd.
                SolicitudDao dao = new SolicitudDao(sqlConnection, sqlTransaction);

                foreach (SolicitudDto item in listaSolicitudDto)
                {
                    // The input item is only passed to the DAO; none of its own fields are copied
                    // into the message. Every value sent comes from this lookup or from Constants.
                    solicitudResultDto = dao.GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(item);
                   
                    // A null lookup skips the item silently: no mail is sent, no validation error
                    // is added, and the batch can still end with true.
                    if (solicitudResultDto != null)
                    {
                        // A fresh web DTO for each item keeps fields of one request from carrying
                        // over into the next request's message.
                        solicitudDtoWS = new wsInscripcion.SolicitudDto();

                        // Datos del Asegurado
                        solicitudDtoWS.Asegurado = new wsInscripcion.AseguradoDto();
                        // Asegurado must be non-null in the DAO result, otherwise this first read
                        // throws NullReferenceException.
                        solicitudDtoWS.Asegurado.sApellidoPaterno = solicitudResultDto.Asegurado.sApellidoPaterno;
                        solicitudDtoWS.Asegurado.sNSS = solicitudResultDto.Asegurado.sNSS;
                        solicitudDtoWS.Asegurado.sApellidoMaterno = solicitudResultDto.Asegurado.sApellidoMaterno;
                        solicitudDtoWS.Asegurado.sNombre = solicitudResultDto.Asegurado.sNombre;
                        solicitudDtoWS.Asegurado.sCalle = solicitudResultDto.Asegurado.sCalle;
                        solicitudDtoWS.Asegurado.sNumeroExterior = solicitudResultDto.Asegurado.sNumeroExterior;
                        solicitudDtoWS.Asegurado.sNumeroInterior = solicitudResultDto.Asegurado.sNumeroInterior;
                        solicitudDtoWS.Asegurado.sColonia = solicitudResultDto.Asegurado.sColonia;
                        solicitudDtoWS.Asegurado.sCodigoPostal = solicitudResultDto.Asegurado.sCodigoPostal;
                        solicitudDtoWS.Asegurado.sCURP = solicitudResultDto.Asegurado.sCURP;
                        solicitudDtoWS.Asegurado.sTelefono = solicitudResultDto.Asegurado.sTelefono;
                        solicitudDtoWS.Asegurado.sGenero = solicitudResultDto.Asegurado.sGenero;
                        solicitudDtoWS.Asegurado.dFechaBajaSINDO = solicitudResultDto.Asegurado.dFechaBajaSINDO;
                        // Nullable .Value throws InvalidOperationException if the DAO left
                        // bPuedeDarBaja null. The same holds for bBecario and for the child's
                        // dFechaNacimiento below, so all three must have values.
                        solicitudDtoWS.Asegurado.bPuedeDarBaja = solicitudResultDto.Asegurado.bPuedeDarBaja.Value;
                        solicitudDtoWS.Asegurado.sAdscripcion = solicitudResultDto.Asegurado.sAdscripcion;
                        solicitudDtoWS.Asegurado.sCorreoElectronico = solicitudResultDto.Asegurado.sCorreoElectronico;
                        solicitudDtoWS.Asegurado.sCveEstadoCivil = solicitudResultDto.Asegurado.sCveEstadoCivil;
                        solicitudDtoWS.Asegurado.sCveUnidadMedica = solicitudResultDto.Asegurado.sCveUnidadMedica;
                        solicitudDtoWS.Asegurado.sCveParentesco = solicitudResultDto.Asegurado.sCveParentesco;
                        solicitudDtoWS.Asegurado.sCveDelegacion = solicitudResultDto.Asegurado.sCveDelegacion;
                        solicitudDtoWS.Asegurado.siCveEstatus = solicitudResultDto.Asegurado.siCveEstatus;
                        solicitudDtoWS.Asegurado.siCveMovimiento = solicitudResultDto.Asegurado.siCveMovimiento;
                        solicitudDtoWS.Asegurado.siCveMunicipio = solicitudResultDto.Asegurado.siCveMunicipio;
                        solicitudDtoWS.Asegurado.siCveEntidadFederativa = solicitudResultDto.Asegurado.siCveEntidadFederativa;
                        solicitudDtoWS.Asegurado.bBecario = solicitudResultDto.Asegurado.bBecario.Value;
                                            
                        // City and state are sent on the request itself, not inside Asegurado.
                        solicitudDtoWS.sCiudadAsegurado = solicitudResultDto.sCiudadAsegurado;
                        solicitudDtoWS.sEntidadFederativaAsegurado = solicitudResultDto.sEntidadFederativaAsegurado;

                        // Datos del Nino
                        solicitudDtoWS.Menor = new wsInscripcion.NinoDto();
                        // The DAO's Nino object is mapped onto the web DTO's Menor property, so
                        // Nino must be non-null as well.
                        solicitudDtoWS.Menor.sNombre = solicitudResultDto.Nino.sNombre;
                        solicitudDtoWS.Menor.sApellidoPaterno = solicitudResultDto.Nino.sApellidoPaterno;
                        solicitudDtoWS.Menor.sApellidoMaterno = solicitudResultDto.Nino.sApellidoMaterno;
                        solicitudDtoWS.Menor.sCURPNino = solicitudResultDto.Nino.sCURPNino;
                        solicitudDtoWS.Menor.dFechaNacimiento = solicitudResultDto.Nino.dFechaNacimiento.Value;
                        solicitudDtoWS.Menor.sGenero = solicitudResultDto.Nino.sGenero;

                        // Datos de la Solicitud
                        solicitudDtoWS.UnidadDto = new wsInscripcion.UnidadDto();
                        solicitudDtoWS.UnidadDto.sNombre = solicitudResultDto.UnidadDto.sNombre;
                        // Unit number, delegation, locality and scheme come from Constants, not
                        // from the stored data. Only the unit's name, e-mail and phone come from
                        // the DAO's UnidadDto.
                        solicitudDtoWS.UnidadDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        solicitudDtoWS.UnidadDto.sCveDelegacion = Constants.gsCveDelegacion;
                        solicitudDtoWS.UnidadDto.sCveLocalidad = Constants.gsCveLocalidad;
                        solicitudDtoWS.UnidadDto.sCveEsquema = Constants.gsCveEsquema;
                        solicitudDtoWS.UnidadDto.sCorreoElectronico = solicitudResultDto.UnidadDto.sCorreoElectronico;
                        // The unit's medical-unit key is taken from the insured person's record,
                        // not from UnidadDto.
                        solicitudDtoWS.UnidadDto.sCveUnidadMedica = solicitudResultDto.Asegurado.sCveUnidadMedica;
                        // The DAO's sTelefono is sent in the web DTO's sTelefonoD1 field.
                        solicitudDtoWS.UnidadDto.sTelefonoD1 = solicitudResultDto.UnidadDto.sTelefono;

                        solicitudDtoWS.siAnio = solicitudResultDto.siAnio;
                        solicitudDtoWS.dFechaEmision = solicitudResultDto.dFechaEmision; 
                        solicitudDtoWS.sFolioInternet = solicitudResultDto.sFolioInternet;
                        solicitudDtoWS.dcFolio = solicitudResultDto.dcFolio;
                        solicitudDtoWS.dFechaVencimiento = solicitudResultDto.dFechaVencimiento;
                        solicitudDtoWS.MotivoCancelacionDto = new wsInscripcion.MotivoCancelacionDto();
                        // Both cancellation objects are always created and carry only cNombre,
                        // copied from flat name fields of the DAO result.
                        solicitudDtoWS.MotivoCancelacionDto.cNombre = solicitudResultDto.sNombreMotivoCancelacion;
                        solicitudDtoWS.MedioCancelacionDto = new wsInscripcion.MedioCancelacionDto();
                        // The medium's name comes from sNombreMedioGenerado.
                        solicitudDtoWS.MedioCancelacionDto.cNombre = solicitudResultDto.sNombreMedioGenerado;

                        // Each mail is sent synchronously inside the loop. With three items, if
                        // this call throws WebException on the second, the first mail has already
                        // gone out, the third is never attempted, and result becomes false.
                        enviaCorreoTramite.EnviaCorreoInscripcion(Constants.gsServerInscripcion, tipoCorreo, solicitudDtoWS);
                    }
                   
                }
                // Reached only when the whole list was processed without an exception, with
                // skipped items still counted as success.
                PROCESO_OK = true;
            }
            catch (WebException exWeb)
            {
                // Records a readable message before reporting failure; the exception is not
                // rethrown.
                ObtieneError(exWeb);
                PROCESO_OK = false;
            }            

            // Stored so that GetResult can report the outcome after the base class has run the
            // command.
            result = PROCESO_OK;
            return PROCESO_OK;
        }

        public Boolean GetResult()
        {
            return result;
        }

        /// <summary>
        /// Translates WebException.Status into one Spanish message passed to AddValidationError. A
        /// status without a case here, such as RequestProhibitedByProxy, adds no message at all.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
            switch (exWeb.Status)
            {
                case WebExceptionStatus.ConnectFailure:
                    base.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed:
                    base.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure:
                    base.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded:
                    base.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case WebExceptionStatus.NameResolutionFailure:
                    base.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case WebExceptionStatus.Pending:
                    base.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case WebExceptionStatus.PipelineFailure:
                    base.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case WebExceptionStatus.ProtocolError:
                    base.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case WebExceptionStatus.ProxyNameResolutionFailure:
                    base.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case WebExceptionStatus.ReceiveFailure:
                    base.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case WebExceptionStatus.RequestCanceled:
                    base.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case WebExceptionStatus.SecureChannelFailure:
                    base.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case WebExceptionStatus.SendFailure:
                    base.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case WebExceptionStatus.ServerProtocolViolation:
                    base.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                case WebExceptionStatus.Success:
                    // Even Success is recorded as a validation error entry when it reaches this
                    // method.
                    base.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case WebExceptionStatus.Timeout:
                    base.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case WebExceptionStatus.TrustFailure:
                    base.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case WebExceptionStatus.UnknownError:
                    base.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            }

        }
        #endregion
    }
}
