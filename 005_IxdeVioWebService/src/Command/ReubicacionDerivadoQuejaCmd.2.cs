/*
 * Asks a remote service, through the proxy method PrioridadReubicacionDerivadoQueja, for a yes/no
 * answer about the child identified by a CURP, and exposes that answer as a boolean. The
 * constructor only stores the CURP. PerformOperation makes the remote call and saves the answer in
 * a field, which GetResult then returns. A WebException from the call becomes one validation error
 * chosen by its status, and the operation reports false.
 */
using BELDETOR.Command;
using BELDETOR.Command.Log;
using BELDETOR.Framework;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.Proxy.Inscripcion;
using System.Net;

namespace IxdeVio.Web.Service.Command
{
    public class ReubicacionDerivadoQuejaCmd : AbstractCmd
    {
        /// <summary>
        /// CURP passed unchanged to the remote call. Nothing checks it, so an empty or null value
        /// reaches the proxy as it is.
        /// </summary>
        private string pCURPNino;
        /// <summary>
        /// Last answer received from the service. It is false until a call succeeds, and a failed
        /// call leaves the previous value in place.
        /// </summary>
        private bool prioridadReubicacionDerivadoQueja = false;

        public ReubicacionDerivadoQuejaCmd(string CURPNino)
        {
            pCURPNino = CURPNino;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ReubicacionDerivadoQuejaCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Reports the input as valid for any CURP, including null or empty.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true only when the proxy call completes without throwing. A WebException yields
        /// false after a message is added. Any other exception type is not caught here and leaves
        /// the method.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResult = false;
            try
            {
                // The proxy comes from getInstance rather than being built here. The server
                // address is read from Constants.gsServerInscripcion on each run.
                ReubicacionDerivadoQueja proxy = ReubicacionDerivadoQueja.getInstance();
                prioridadReubicacionDerivadoQueja = proxy.PrioridadReubicacionDerivadoQueja(BELDETOR.Framework.Util.Constants.gsServerInscripcion, this.pCURPNino);
                bResult = true;
            }
            catch (WebException webEx)
            {
                ObtieneError(webEx);
                bResult = false;
            }
            return bResult;
        }
        /// <summary>
        /// Meaningful only after PerformOperation has returned true. Otherwise it gives false, or
        /// the answer from an earlier successful run of this instance.
        /// </summary>
        public bool GetResult()
        {
            return this.prioridadReubicacionDerivadoQueja;
        }

        /// <summary>
        /// Adds one Spanish message for each WebExceptionStatus listed. Statuses not listed, such
        /// as RequestProhibitedByProxy or CacheEntryNotFound, add nothing, so a failed run can end
        /// with no message at all. Success has its own entry too, even though this runs only from
        /// the catch block.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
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
            }
        }
    }
}
