/*
 * Asks a remote service whether the child with the given CURP has relocation priority as a
 * complaint-derived case, and keeps the yes/no answer for the caller. PerformOperation calls
 * ReubicacionDerivadoQueja.PrioridadReubicacionDerivadoQueja with Constants.gsServerInscripcion
 * and the stored CURP, and saves the boolean in a field that GetResult reads. The caller should
 * read GetResult only after PerformOperation has returned true. If the call throws a WebException,
 * ObtieneError turns its status into a Spanish validation error on the base command and the stored
 * answer keeps its earlier value.
 */
using BELDETOR.Command;
using System.Net;
using IxdeVio.Web.Service.Proxy.Inscripcion;
using BELDETOR.Framework.Util;


namespace IxdeVio.Web.Service.Command
{
    public class ReubicacionDerivadoQuejaCmd : AbstractCmd
    {
        /// <summary>
        /// Sent to the remote call unchanged. Nothing in this class checks its format or whether it
        /// is null.
        /// </summary>
        private string pCURPNino;
        /// <summary>
        /// Starts as false and is only overwritten by a call that returns normally, so a failed or
        /// never-run command leaves it false.
        /// </summary>
        private bool prioridadReubicacionDerivadoQueja = false;

        /// <summary>
        /// Constructor de la clase ReubicacionDerivadoQuejaCmd
        /// </summary>
        /// <param name="CURPNino">CURP del menor que se requiere consultar</param>
        public ReubicacionDerivadoQuejaCmd(string CURPNino)
        {
            this.pCURPNino = CURPNino;
            bIsEncrypted = true;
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
        /// No checks are made, so a null or empty CURP still reaches the remote call in
        /// PerformOperation.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }
        /// <summary>
        /// Metodo para ejecutar el servicio que obtiene si un menor está dentro de la lista 
        /// de derivados por queja
        /// </summary>
        /// <returns>regresa true si se ejecutó correctamente </returns>
        protected override bool PerformOperation()
        {
            bool loResult = false;
            try
            {
                ReubicacionDerivadoQueja reubicacion = ReubicacionDerivadoQueja.getInstance();
                prioridadReubicacionDerivadoQueja = reubicacion.PrioridadReubicacionDerivadoQueja(Constants.gsServerInscripcion, this.pCURPNino);
                // True here means only that the remote call returned without a WebException; the
                // priority answer itself is in prioridadReubicacionDerivadoQueja.
                loResult = true;
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                loResult = false;
            }
            return loResult;
        }

        /// <summary>
        /// Metodo que regresa el resultado de la ejecución del servicio
        /// </summary>
        /// <returns>si el menor debe o no ser reubicado por ser derivado por queja</returns>
        public bool GetResult()
        {
            // False is returned in three cases: the child has no priority, the call failed, or
            // PerformOperation has not run. Use PerformOperation's return value and the validation
            // errors to tell these cases apart.
            return prioridadReubicacionDerivadoQueja;
        }

        /// <summary>
        /// Método para extraer las causas correspondientes a los errores que pueden presentarse al ejecutar este comando
        /// </summary>
        /// <param name="exWeb">Excepción de tipo WebException que se obtiene</param>
        private void ObtieneError(WebException exWeb)
        {
            // Turns the WebException status into one Spanish message and adds it as a validation
            // error. Statuses without a case, such as CacheEntryNotFound, reach the empty default
            // and add no message, so the failure then shows only as PerformOperation returning
            // false.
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

                // A WebException that carries the Success status still adds a message, and that
                // message says no error was found.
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

                default:

                    break;

            }
        }
    }
}
