/*
 * Queries the inscription service for the withdrawal requests linked to the identifier given to
 * the constructor. It turns each returned request into a SolicitudExtendedDto holding the unit
 * keys, unit name and withdrawal date. The command runs through the AbstractCmd overrides, and
 * PerformOperation fills the list that GetResult hands back. A WebException is caught and turned
 * into a Spanish validation message by a switch on its status.
 */
using BELDETOR.Command;
using BELDETOR.Dto.Inscripcion;
using IxdeVio.Web.Service.Proxy.Inscripcion;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;
using System.Collections.Generic;

namespace IxdeVio.Web.Service.Command
{
    public class ObtenerSolicitudesBajasCmd : AbstractCmd
    {
        /// <summary>
        /// Sent to the proxy and returned by GetArgumentString; because that method calls ToString
        /// on it, a null value throws NullReferenceException there.
        /// </summary>
        private string sCURPNino;
        

        /// <summary>
        /// Raw array from the service, kept in a field after PerformOperation; each element is read
        /// only to build the extended list.
        /// </summary>
        private SolicitudDto[] listaSolicitudDtoWS;
        /// <summary>
        /// Created once per instance and only ever appended to, so running PerformOperation twice
        /// on the same command leaves both result sets in it.
        /// </summary>
        private List<SolicitudExtendedDto> listaSolicitudExtendedDto = new List<SolicitudExtendedDto>();

        /// <summary>
        /// Sets the inherited bIsEncrypted flag so the base command treats this run as encrypted.
        /// </summary>
        public ObtenerSolicitudesBajasCmd(string sCURPNino)
        {
            this.sCURPNino = sCURPNino;
            // Habilitar cifrado
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ConsultarSolicitudesCmd";
        }
        protected override string GetArgumentString()
        {
            return this.sCURPNino.ToString();
        }

        protected override bool IsTransactional()
        { return false; }

        protected override bool IsValidInput()
        {
            return true;
        }


        /// <summary>
        /// Returns true only when the service sends back at least one request. An empty array
        /// returns false with no validation error, while a WebException returns false after adding
        /// one. A null array throws at Length, and that exception is not caught here because only
        /// WebException is handled.
        /// </summary>
        protected  override bool  PerformOperation()
       {
         bool bIsPerformOperation = false;
 
         try
         {

             // getInstance supplies a shared proxy rather than a new one for each command.
             ObtenerSolicitudesBajas proxyConsultar = ObtenerSolicitudesBajas.getInstance();
             this.listaSolicitudDtoWS = proxyConsultar.ObtenerSolicitudesNinoBajas(Constants.gsServerInscripcion, this.sCURPNino);

                // With zero requests the loop is skipped and bIsPerformOperation stays false.
                if(this.listaSolicitudDtoWS.Length >0)
                    {

               // Each element's UnidadDto is read five times, so an element without a unit throws
               // NullReferenceException and ends the loop partway, with the earlier items already
               // added.
               foreach(IxdeVio.Web.Service.wsInscripcion.SolicitudDto pSolicitudDtoWS in this.listaSolicitudDtoWS)
               {
                   SolicitudExtendedDto pSolicitudExtendedDto = new SolicitudExtendedDto();


                   pSolicitudExtendedDto.sNumeroUnidad = pSolicitudDtoWS.UnidadDto.sCveNumeroUnidad;
                   pSolicitudExtendedDto.sCveDelegacion = pSolicitudDtoWS.UnidadDto.sCveDelegacion;
                   pSolicitudExtendedDto.sCveEsquema = pSolicitudDtoWS.UnidadDto.sCveEsquema;
                   pSolicitudExtendedDto.sCveLocalidad = pSolicitudDtoWS.UnidadDto.sCveLocalidad;
                   pSolicitudExtendedDto.sNombreUnidad = pSolicitudDtoWS.UnidadDto.sNombre;
                   // dFechaBaja is the only field taken from the request itself; the rest come
                   // from its unit.
                   pSolicitudExtendedDto.dFechaBaja = pSolicitudDtoWS.dFechaBaja;
                
                   this.listaSolicitudExtendedDto.Add(pSolicitudExtendedDto);
               }
               // Set after the loop, so any exception inside the loop leaves the result false.
               bIsPerformOperation = true;
               }
          
         }
         catch (System.Net.WebException webException)
         {
             // Adds the Spanish message that matches the status to the base class's validation
             // errors.
             ObtieneError(webException);
             bIsPerformOperation = false;
         }
         

         return bIsPerformOperation;
       
       }

        /// <summary>
        /// Returns the field itself rather than a copy, so changes the caller makes show up in the
        /// command's list.
        /// </summary>
        public List<SolicitudExtendedDto> GetResult()
        {
            return this.listaSolicitudExtendedDto;
        }


        /// <summary>
        /// Adds one validation message for each listed WebExceptionStatus. Statuses not listed in
        /// the switch, such as CacheEntryNotFound or RequestProhibitedByProxy, add no message, and
        /// PerformOperation still returns false.
        /// </summary>
        private void ObtieneError(System.Net.WebException exWeb)
        {

            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case System.Net.WebExceptionStatus.ConnectionClosed:
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case System.Net.WebExceptionStatus.Pending:
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case System.Net.WebExceptionStatus.PipelineFailure:
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case System.Net.WebExceptionStatus.ProtocolError:
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case System.Net.WebExceptionStatus.ReceiveFailure:
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.RequestCanceled:
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case System.Net.WebExceptionStatus.SendFailure:
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                // Success still adds a message, so even this status counts as a validation error.
                case System.Net.WebExceptionStatus.Success:
                    this.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case System.Net.WebExceptionStatus.Timeout:
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case System.Net.WebExceptionStatus.TrustFailure:
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case System.Net.WebExceptionStatus.UnknownError:
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            }
        }

    }
}
