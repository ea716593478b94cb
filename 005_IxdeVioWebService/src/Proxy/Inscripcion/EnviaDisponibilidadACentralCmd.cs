/*
 * Command that sends an array of room availability records to the central inscription server,
 * using the shared DescargaSol instance and the server address held in
 * Constants.gsServerInscripcion. The overridden hooks give AbstractCmd the command's name, an
 * empty argument string, a transactional flag and an always-true input check. PerformOperation
 * delegates the send to EnviaDisponibilidadCentral and returns the server's boolean. If the send
 * throws a WebException, ObtieneError turns its Status into a Spanish validation error and the
 * command returns false. Exceptions of other types are not caught here.
 */
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.wsInscripcion;
using System.Net;

namespace IxdeVio.Web.Service.Proxy.Inscripcion {
    public class EnviaDisponibilidadACentralCmd : AbstractCmd {

        /// <summary>
        /// The caller's array, kept by reference and sent unchanged. It is not copied, so changes
        /// the caller makes before execution are what gets sent.
        /// </summary>
        ListaSalaDisponibilidadDto[] lstsdisponibles;

        /************************************/
        /* SECCION DE CONSTRUCTORES ***********************************************/
        /************************************/

        public EnviaDisponibilidadACentralCmd(ListaSalaDisponibilidadDto[] LstSDisponibles) {
            lstsdisponibles = LstSDisponibles;
            // Inherited flag, set to true on every instance of this command.
            bIsEncrypted = true;
        }

        /************************************/
        /* SECCIÓN DE MÉTODOS **********************************************/
        /************************************/

        protected override string GetName() {
            return "EnviaDisponibilidadACentralCmd";
        }

        protected override string GetArgumentString() {
            // Reports no arguments, even though the command carries a list.
            return string.Empty;
        }

        protected override bool IsTransactional() {
            // Marked transactional, unlike the read-only NSS lookup command.
            return true;
        }

        protected override bool IsValidInput() {
            // Performs no checks, so a null or empty array is passed straight on to DescargaSol.
            return true;
        }

        /// <summary>
        /// Returns whatever EnviaDisponibilidadCentral reports. A WebException is caught and
        /// recorded as a message, and false is returned. Any other exception leaves this method.
        /// </summary>
        protected override bool PerformOperation() {
            bool retVal = false;
            try {
                retVal = EnviaDisponibilidadCentral(lstsdisponibles);
            }
            catch (WebException ex) {
                ObtieneError(ex);
                // retVal is already false here, because the assignment in the try never completed.
                // The line makes the failure result explicit.
                retVal = false;
            }
            return retVal;
        }

        /// <summary>
        /// Maps WebException.Status to one Spanish message through AddValidationError. A status not
        /// listed below adds no message, so the command returns false with no explanation. Success
        /// is listed as well and still records a message.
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
            }
        }

        /// <param name="lstSDisponibilidad"> Disponibilidad de lugares a actualizar en Nivel Central</param>
        private bool EnviaDisponibilidadCentral(ListaSalaDisponibilidadDto[] lstSDisponibilidad) {
            // The target URL is read from Constants.gsServerInscripcion at the moment of sending,
            // not when the command is built.
            DescargaSol descargas = DescargaSol.Instancia;
            return descargas.EnviaDisponibilidad(Constants.gsServerInscripcion, lstSDisponibilidad);
        }
    }
}
