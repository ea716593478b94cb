/*
 * Asks a remote service, through the ReubicacionSolicitudTramite proxy, for a boolean keyed by the
 * string given to the constructor. The constructor stores the string and sets the inherited
 * bIsEncrypted flag. PerformOperation then calls the proxy and saves the answer in a field, which
 * GetResult returns. A WebException from the call is mapped by ObtieneError to a Spanish
 * validation message, and PerformOperation returns false. Input is never rejected, because
 * IsValidInput returns true and the other overrides return constants.
 */
using System.Web;

using BELDETOR.Dto.Inscripcion;
using BELDETOR.Command;

using IxdeVio.Web.Service.Proxy.Inscripcion;
using BELDETOR.Framework.Util;


namespace IxdeVio.Web.Service.Command
{
    public class ReubicacionSolicitudTramiteCmd:AbstractCmd
    {
        /// <summary>
        /// Sent unchanged as the second argument of the remote call, after the server value from
        /// Constants.gsServerInscripcion. It is not checked for null or empty values.
        /// </summary>
        private string pCURPNino;
        /// <summary>
        /// The service's last answer. It is false on a new instance and changes only when the call
        /// returns normally, so a failed call leaves the previous value in place.
        /// </summary>
        private bool prioridadReubicacionSolicitudTramite = false;

        /// <summary>
        /// Only saves the identifier and the flag; the remote call waits for PerformOperation.
        /// </summary>
        public ReubicacionSolicitudTramiteCmd(string CURPNino)
            : base()
        {
            pCURPNino = CURPNino;
            this.bIsEncrypted = true;
        }

        protected override string GetName(){return "ReubicacionSolicitudTramiteCmd";}
        protected override string GetArgumentString() {return ""; }
        protected override bool IsTransactional() {return false;}
        /// <summary>
        /// Unconditionally true, so any identifier, null included, goes on to the remote call.
        /// </summary>
        protected override bool IsValidInput() {return true;}

        /// <summary>
        /// Metodo Ejecución Comando ReubicacionSolicitudTramiteCmd
        /// </summary>
        protected override bool PerformOperation()
        {
            // Tracks whether the call completed, independent of the service's answer. Example: the
            // service returns true and PerformOperation returns true; a Timeout leaves the field
            // untouched and PerformOperation returns false.
            bool result = false;
            try
            {
                IxdeVio.Web.Service.Proxy.Inscripcion.ReubicacionSolicitudTramite inscripcionReubicacionService = IxdeVio.Web.Service.Proxy.Inscripcion.ReubicacionSolicitudTramite.getInstance();
                // Only WebException is handled. Other exceptions thrown by the proxy propagate out
                // of this method and add no validation error.
                prioridadReubicacionSolicitudTramite = inscripcionReubicacionService.PrioridadReubicacionSolicitudTramite(Constants.gsServerInscripcion, pCURPNino);
                result = true;
            }
            catch (System.Net.WebException e)
            {
                // Records the failure message before the method returns false.
                ObtieneError(e);
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Obtiene el resultado de la ejecución del comando
        /// </summary>
        public bool GetResult() { return prioridadReubicacionSolicitudTramite; }

        #region errores
        /// <summary>
        /// Metodo para obtener los errores en el WebMethod
        /// </summary>
        /// <param name="exWeb">WebException</param>
        private void ObtieneError(System.Net.WebException exWeb)
        {
            // One fixed message per listed status. With no default branch, a status that lacks a
            // case records nothing, yet the method still reports failure.
            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    //2
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, " + 
                                            "Servidor fuera de Linea).");
                    break;

                case System.Net.WebExceptionStatus.ConnectionClosed:
                    //8
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;

                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    //12
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;

                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    //17
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;

                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    //1
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;

                case System.Net.WebExceptionStatus.Pending:
                    //13
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;

                case System.Net.WebExceptionStatus.PipelineFailure:
                    //5
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;

                // The message covers any HTTP error response; the actual status code is not added
                // to it.
                case System.Net.WebExceptionStatus.ProtocolError:
                    //7
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;

                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    //15
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;

                case System.Net.WebExceptionStatus.ReceiveFailure:
                    //3
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;

                case System.Net.WebExceptionStatus.RequestCanceled:
                    //6
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;

                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    //10
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;

                case System.Net.WebExceptionStatus.SendFailure:
                    //4
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;

                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    //11
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;

                // Even a WebException whose status is Success adds a message here, and
                // PerformOperation still returns false.
                case System.Net.WebExceptionStatus.Success:
                    //0
                    this.AddValidationError("No se ha encontrado ningún error.");
                    break;

                case System.Net.WebExceptionStatus.Timeout:
                    //14
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;

                case System.Net.WebExceptionStatus.TrustFailure:
                    //9
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;

                // Matches only UnknownError itself; it is not a fallback for other statuses.
                case System.Net.WebExceptionStatus.UnknownError:
                    //16
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            } //fin switch (exWeb.Status)
        } //fin private void ObtieneError(System.Net.WebException exWeb)

        #endregion errores
    }
}
