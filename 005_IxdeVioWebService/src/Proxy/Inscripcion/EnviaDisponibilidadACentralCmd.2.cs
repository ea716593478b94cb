/*
 * Sends an array of room-availability lists to the central inscription server and turns network
 * failures into validation messages on the command. The constructor stores the array and sets the
 * inherited bIsEncrypted flag. PerformOperation passes the array to EnviaDisponibilidadCentral,
 * which uses the shared DescargaSol instance with the server address from
 * Constants.gsServerInscripcion. A WebException is caught, ObtieneError maps its status to a
 * Spanish message through AddValidationError, and the operation reports false. Exceptions of any
 * other type are not caught here and leave PerformOperation.
 */
using System.Net;
using System.Windows.Forms;
using BELDETOR.Command;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class EnviaDisponibilidadACentralCmd : AbstractCmd
    {
        /// <summary>
        /// The caller's availability lists, stored as given without a copy or null check and sent
        /// unchanged.
        /// </summary>
        private ListaSalaDisponibilidadDto[] lstsdisponibles;
        public EnviaDisponibilidadACentralCmd(ListaSalaDisponibilidadDto[] LstSDisponibles)
        {
            this.lstsdisponibles = LstSDisponibles;
            // Flag inherited from AbstractCmd, set to true for every instance of this command.
            this.bIsEncrypted = true;
        }
        #region ICmd Members
        protected override string GetName()
        {
            return "EnviaDisponibilidadACentralCmd";
        }
        /// <summary>
        /// Reports no arguments, even though the command carries the availability data.
        /// </summary>
        protected override string GetArgumentString()
        {
            return string.Empty;
        }
        /// <summary>
        /// Declared transactional, unlike the NSS query command, which returns false.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }
        /// <summary>
        /// No input checks are done, so a null or empty array still reaches the server call.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }
        /// <summary>
        /// Returns the server's boolean when the call completes. On a WebException it records a
        /// message and returns false.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool resultado = false;
            try
            {
                resultado = EnviaDisponibilidadCentral(lstsdisponibles);
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                resultado = false;
            }
            return resultado;
        }

        /// <summary>
        /// Adds one Spanish validation message for the exception's status. A status with no case
        /// here adds nothing, so the command can report false without any message.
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
                // A WebException that carries Success still adds a message saying that no error
                // was found.
                case WebExceptionStatus.Success:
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

        /// <summary>
        /// Uses the DescargaSol singleton instead of creating its own service proxy, and passes the
        /// inscription server address on each call.
        /// </summary>
        private bool EnviaDisponibilidadCentral(ListaSalaDisponibilidadDto[] lstSDisponibilidad)
        {
            DescargaSol objWSDisponibilidadAsync = DescargaSol.Instancia;
            return objWSDisponibilidadAsync.EnviaDisponibilidad(BELDETOR.Framework.Util.Constants.gsServerInscripcion, lstSDisponibilidad);
        }
        #endregion
    }
}
