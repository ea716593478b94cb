/*
 * Queries a remote inscription service for the requests filed under one child's CURP and turns
 * each returned record into a flat SolicitudExtendedDto. The constructor stores the CURP,
 * PerformOperation calls the proxy and fills the result list, and GetResult hands that list back,
 * while the AbstractCmd overrides (name, argument string, transaction and input checks) shape how
 * the base class runs it. Network failures arrive as WebException and become one Spanish
 * validation message per status through ObtieneError.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;
using System.Net;
using IxdeVio.Web.Service;

namespace BELDETOR.Command.Inscripcion
{
    public class ObtenerSolicitudesCmd : AbstractCmd
    {
        /// <summary>
        /// The only query argument, also returned by GetArgumentString, which calls ToString on it,
        /// so a null CURP throws there.
        /// </summary>
        private string sCURPNino;
        /// <summary>
        /// Raw array from the proxy; each element carries its unit data in a nested UnidadDto that
        /// the mapping loop flattens.
        /// </summary>
        private IxdeVio.Web.Service.wsInscripcion.SolicitudDto[] listaSolicitudDtoWS;
        /// <summary>
        /// Created with the command and never cleared, so each run of PerformOperation appends to
        /// the same list.
        /// </summary>
        private List<BELDETOR.Dto.Inscripcion.SolicitudExtendedDto> listaSolicitudExtendedDto = new List<SolicitudExtendedDto>();

        public ObtenerSolicitudesCmd(string sCURPNino)
        {
            this.sCURPNino = sCURPNino;
            // Sets the flag inherited from AbstractCmd to true for every instance of this command.
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            // The name reported to the base class differs from the class name, so anything that
            // looks this command up by name must use this string.
            return "ConsultarSolicitudesCmd";
        }

        protected override string GetArgumentString()
        {
            return sCURPNino.ToString();
        }

        protected override bool IsTransactional()
        {
            // Returns false: PerformOperation only reads from the remote service and fills an
            // in-memory list.
            return false;
        }

        protected override bool IsValidInput()
        {
            // Accepts every input, including an empty or null CURP, so nothing is checked before
            // PerformOperation runs.
            return true;
        }

        protected override bool PerformOperation()
        {
            bool exitoMetodo = false;

            try
            {
                // Uses the proxy's shared instance from getInstance instead of creating a client
                // for each call.
                IxdeVio.Web.Service.Proxy.Inscripcion.ObtenerSolicitudes soapEncryption = IxdeVio.Web.Service.Proxy.Inscripcion.ObtenerSolicitudes.getInstance();
                // Passes Constants.gsServerInscripcion and the CURP; a null array here would throw
                // at the Length check, and that exception is not a WebException, so it leaves this
                // method.
                listaSolicitudDtoWS = soapEncryption.ObtenerSolicitudesNino(Constants.gsServerInscripcion, sCURPNino);

                // The result stays false unless at least one request comes back, so an empty
                // answer counts as failure even though no validation message is added.
                if (listaSolicitudDtoWS.Length != 0)
                {
                    SolicitudExtendedDto listaSolicitudExtendedDtoAux;
                    // Each service record becomes one SolicitudExtendedDto in the same order; for
                    // example, an array of three records yields three list entries and a true
                    // result.
                    foreach (IxdeVio.Web.Service.wsInscripcion.SolicitudDto solicitudDtoAux in listaSolicitudDtoWS)
                    {
                        listaSolicitudExtendedDtoAux = new SolicitudExtendedDto();
                        listaSolicitudExtendedDtoAux.sFolioInternet = solicitudDtoAux.sFolioInternet;
                        // Unit fields are read from the nested UnidadDto; a record whose UnidadDto
                        // is null throws here, leaving the entries mapped before it in the list.
                        listaSolicitudExtendedDtoAux.sNumeroUnidad = solicitudDtoAux.UnidadDto.sCveNumeroUnidad;
                        listaSolicitudExtendedDtoAux.sCveDelegacion = solicitudDtoAux.UnidadDto.sCveDelegacion;
                        listaSolicitudExtendedDtoAux.sCveEsquema = solicitudDtoAux.UnidadDto.sCveEsquema;
                        listaSolicitudExtendedDtoAux.sCveLocalidad = solicitudDtoAux.UnidadDto.sCveLocalidad;
                        listaSolicitudExtendedDtoAux.sCURPNino = solicitudDtoAux.sCURPNino;
                        listaSolicitudExtendedDtoAux.dFechaEmision = solicitudDtoAux.dFechaEmision;
                        listaSolicitudExtendedDtoAux.iCveEstatus = solicitudDtoAux.iCveEstatus;
                        listaSolicitudExtendedDtoAux.dFechaInscripcion = solicitudDtoAux.dFechaInscripcion;
                        listaSolicitudExtendedDtoAux.dFechaCancelacion = solicitudDtoAux.dFechaCancelacion;
                        listaSolicitudExtendedDtoAux.iIdInternet = solicitudDtoAux.iIdInternet;
                        listaSolicitudExtendedDtoAux.sNombreUnidad = solicitudDtoAux.UnidadDto.sNombre;
                        // Casts tiCveEstatus to int to fit the integer status field of the
                        // extended DTO.
                        listaSolicitudExtendedDtoAux.iEstatusUnidad = (int)solicitudDtoAux.UnidadDto.tiCveEstatus;
                        
                        listaSolicitudExtendedDto.Add(listaSolicitudExtendedDtoAux);
                    }

                    exitoMetodo = true;
                }
            }
            catch (WebException wEx)
            {
                // Only WebException is caught here: its status becomes a validation message and
                // the method returns false, while any other exception leaves the method.
                ObtieneError(wEx);
                exitoMetodo = false;
            }

            return exitoMetodo;
        }

        /// <summary>
        /// Returns the field's own list, so it is empty after a failed or empty query, and the
        /// caller sees any entries appended by later runs.
        /// </summary>
        public List<BELDETOR.Dto.Inscripcion.SolicitudExtendedDto> GetResult()
        {
            return listaSolicitudExtendedDto;
        }

        private void ObtieneError(WebException exWeb)
        {
            // One case per handled WebExceptionStatus value; a status without a case adds no
            // message, so the command returns false with no validation error recorded.
            switch (exWeb.Status)
            {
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
            }
        }
    }
}
