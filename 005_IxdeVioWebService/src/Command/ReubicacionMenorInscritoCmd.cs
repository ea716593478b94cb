/*
 * Asks a remote service, through the ReubicacionMenorInscrito proxy, for a boolean keyed by the
 * string given to the constructor. The constructor stores that string and sets the inherited
 * bIsEncrypted flag. PerformOperation makes the remote call and keeps the answer in a field, which
 * GetResult reads afterwards. If the call throws a WebException, ObtieneError turns its status
 * into a Spanish validation message and PerformOperation returns false. The name, argument,
 * transaction and input overrides return fixed values, so nothing is rejected before the remote
 * call.
 */
using System.Web;

using BELDETOR.Dto.Inscripcion;
using BELDETOR.Command;

using IxdeVio.Web.Service.Proxy.Inscripcion;
using BELDETOR.Framework.Util;


namespace IxdeVio.Web.Service.Command
{
    public class ReubicacionMenorInscritoCmd:AbstractCmd
    {
        /// <summary>
        /// Identifier passed unchanged as the second argument of the proxy call; the constructor
        /// stores it without checks, so a null or empty value goes to the proxy as is.
        /// </summary>
        private string pCURPNino;
        /// <summary>
        /// Holds the last answer from the service. It starts false and is overwritten only when the
        /// call returns without a WebException, so after a failed call it keeps its earlier value.
        /// </summary>
        private bool prioridadReubicacionMenorInscrito = false;

        /// <summary>
        /// Only stores state; no remote work happens until PerformOperation runs.
        /// </summary>
        public ReubicacionMenorInscritoCmd(string CURPNino)
            : base()
        {
            pCURPNino = CURPNino;
            this.bIsEncrypted = true;
        }

        protected override string GetName(){return "ReubicacionMenorInscritoCmd";}
        protected override string GetArgumentString() {return ""; }
        protected override bool IsTransactional() {return false;}
        /// <summary>
        /// Always returns true, so even a null identifier reaches PerformOperation.
        /// </summary>
        protected override bool IsValidInput() {return true;}

        /// <summary>
        /// Metodo Ejecución Comando ReubicacionMenorInscritoCmd
        /// </summary>
        protected override bool PerformOperation()
        {
            // This value reports whether the call completed, not what the service answered. For
            // example, if the service answers false with no exception, PerformOperation returns
            // true while GetResult returns false.
            bool result = false;
            try
            {
                IxdeVio.Web.Service.Proxy.Inscripcion.ReubicacionMenorInscrito inscripcionReubicacionService = IxdeVio.Web.Service.Proxy.Inscripcion.ReubicacionMenorInscrito.getInstance();
                // Only WebException is caught below. Any other exception from the proxy escapes
                // this method, and no validation error is added for it.
                prioridadReubicacionMenorInscrito = inscripcionReubicacionService.PrioridadReubicacionMenorInscrito(Constants.gsServerInscripcion, pCURPNino);
                result = true;
            }
            catch (System.Net.WebException e)
            {
                // The message is added to the command's validation errors before false is
                // returned.
                ObtieneError(e);
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Obtiene el resultado de la ejecución del comando
        /// </summary>
        public bool GetResult() { return prioridadReubicacionMenorInscrito; }

        #region errores
        /// <summary>
        /// Metodo para obtener los errores en el WebMethod
        /// </summary>
        /// <param name="exWeb">WebException</param>
        private void ObtieneError(System.Net.WebException exWeb)
        {
            // Each listed status adds one fixed message. There is no default branch, so a status
            // without a case adds nothing, while PerformOperation still returns false.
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

                // The text of this message does not include the HTTP status code from the
                // response.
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

                // A WebException that carries Success still lands here and records a message, and
                // PerformOperation returns false in this case as well.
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

                // This case matches only UnknownError itself; it does not catch statuses that have
                // no case.
                case System.Net.WebExceptionStatus.UnknownError:
                    //16
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            } //fin switch (exWeb.Status)
        } //fin private void ObtieneError(System.Net.WebException exWeb)

        #endregion errores
    }
}
