/*
 * Asks the registration server for its current date through the shared DescargaSol instance, keeps
 * that date in a field and hands it back through GetFechaServidorCentral. PerformOperation catches
 * only WebException; ObtieneError turns the exception's Status into one Spanish validation message
 * through AddValidationError and the operation reports false. Any other exception type leaves
 * PerformOperation uncaught. Read the date only after PerformOperation has returned true, since
 * until then the field still holds DateTime.MinValue.
 */
#region using

using System;
using System.Net;

using BELDETOR.Command;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.Proxy.Inscripcion;
#endregion

namespace IxdeVio.Web.Service.Proxy.PlaCA
{
    /// <summary>
    /// Summary description for ObtenerFechaServidorCmd.
    /// </summary>
    public class ObtenerFechaServidorCmd : AbstractCmd
    {

        #region Atributos
        /// <summary>
        /// Starts as DateTime.MinValue and is assigned only when ObtieneFechaServidor returns, so a
        /// failed call leaves whatever value was already there.
        /// </summary>
        private DateTime dFechaServidor = DateTime.MinValue;
        #endregion

        #region Metodos

        protected override string GetName()
        {
            return "ObtenerFechaServidorCmd";
        }

        /// <summary>
        /// The command only reads a date, so it reports itself as not transactional.
        /// </summary>
        protected override Boolean IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// There is no input to check, so validation always passes.
        /// </summary>
        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The command takes no arguments, so its argument text is empty.
        /// </summary>
        protected override String GetArgumentString()
        {
            return String.Empty;
        }
        /// <summary>
        /// Returns true only when the remote call completes; a WebException becomes a validation
        /// error and a false result.
        /// </summary>
        protected override Boolean PerformOperation()
        {
            Boolean IsSucceded = false;
            try
            {
                DescargaSol descarga = DescargaSol.Instancia;
                // If this call throws, the assignment is skipped and dFechaServidor keeps its
                // previous value.
                this.dFechaServidor = descarga.ObtieneFechaServidor(Constants.gsServerInscripcion);
                IsSucceded = true;
            }
            catch (System.Net.WebException webEx)
            {
                // Records a message matching the failure status before the method reports false.
                ObtieneError(webEx);
                IsSucceded = false;

            }

            return IsSucceded;
        }

        /// <summary>
        /// Maps each listed WebExceptionStatus to one message; a status without a case adds no
        /// error, so the command then fails with no message recorded.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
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
                    // Kept for completeness, although a thrown WebException would normally not
                    // carry this status.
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
        /// <summary>
        /// Returns the stored date as is; DateTime.MinValue means no successful fetch has happened
        /// on this instance.
        /// </summary>
        public DateTime GetFechaServidorCentral()
        {
            return this.dFechaServidor;
        }
        #endregion
    }
}
