/*
 * Asks a remote server for its current date and time and keeps the answer on the command so
 * callers can read it afterward. The overrides give the AbstractCmd base class its name, a
 * non-transactional flag, an input check that always passes and an empty argument string.
 * PerformOperation gets the date through the DescargaSol singleton. A WebException is turned into
 * a Spanish validation message by ObtieneError, and the operation reports false. Other exception
 * types are not caught here. Read the result with GetFechaServidorCentral once the command has
 * run.
 */
using System.Net;

using BELDETOR.Command;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.Proxy.Inscripcion;

namespace IxdeVio.Web.Service.Proxy.PlaCA
{
    public class ObtenerFechaServidorCmd : AbstractCmd
    {
        public ObtenerFechaServidorCmd(){}
        /// <summary>
        /// Holds the last date the server returned. It starts at DateTime.MinValue and is
        /// overwritten only when the remote call returns, so a failed call leaves the earlier value
        /// in place.
        /// </summary>
        private System.DateTime dFechaServidor = System.DateTime.MinValue;
        protected override string GetName()
        {
            return "ObtenerFechaServidorCmd";
        }

        /// <summary>
        /// Returns false: this command only reads a value from the server and writes nothing of its
        /// own.
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// There is no input to check, so validation always passes.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The command takes no arguments, so the argument string is empty.
        /// </summary>
        protected override string GetArgumentString()
        {
            return string.Empty;
        }

        /// <summary>
        /// Returns true only when ObtieneFechaServidor returns without throwing. A WebException
        /// records a message and gives false. Any other exception leaves this method unhandled.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;

            try
            {
                DescargaSol DescargaSol = DescargaSol.Instancia;
                // Constants.gsServerInscripcion chooses which server is asked. The field is
                // assigned only after the call returns, so an exception skips the assignment.
                dFechaServidor = DescargaSol.ObtieneFechaServidor(Constants.gsServerInscripcion);
                bResultado = true;
            }
            catch (WebException exWeb)
            {
                // Turns the transport failure into a readable validation error before the command
                // reports failure.
                ObtieneError(exWeb);
                bResultado = false;
            }

            return bResultado;
        }

        /// <summary>
        /// Adds one Spanish validation message for each WebExceptionStatus listed below. For
        /// example, a host name that DNS cannot resolve arrives as NameResolutionFailure and
        /// produces the "could not resolve the host name" message. A status not listed falls to the
        /// default branch, which adds nothing, so PerformOperation then returns false with no
        /// message.
        /// </summary>
        private void ObtieneError(System.Net.WebException exWeb)
        {
            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case System.Net.WebExceptionStatus.ConnectionClosed:
                    AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case System.Net.WebExceptionStatus.Pending:
                    AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case System.Net.WebExceptionStatus.PipelineFailure:
                    AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case System.Net.WebExceptionStatus.ProtocolError:
                    AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case System.Net.WebExceptionStatus.ReceiveFailure:
                    AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.RequestCanceled:
                    AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case System.Net.WebExceptionStatus.SendFailure:
                    AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                // Even a Success status reaches here only through a caught exception, so it still
                // records a message and PerformOperation still returns false.
                case System.Net.WebExceptionStatus.Success:
                    AddValidationError("No se ha encontrado ningún error.");
                    break;
                case System.Net.WebExceptionStatus.Timeout:
                    AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case System.Net.WebExceptionStatus.TrustFailure:
                    AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case System.Net.WebExceptionStatus.UnknownError:
                    AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
                // Statuses with no case here leave the validation errors unchanged.
                default:
                    break;
            }
        }

        /// <summary>
        /// Returns DateTime.MinValue if no call has succeeded yet. Otherwise it returns the value
        /// from the most recent successful call.
        /// </summary>
        public System.DateTime GetFechaServidorCentral()
        {
            return dFechaServidor;
        }

    }
}
