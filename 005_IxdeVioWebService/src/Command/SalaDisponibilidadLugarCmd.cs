/*
 * Sends an array of SalaDto objects to a remote service through the SalaDisponibilidadLugar proxy
 * and keeps the boolean that ActualizaSalaDisponibilidadLugar returns. PerformOperation reports
 * only whether the call finished without a WebException. The service's own answer is read through
 * GetResult, and a numeric failure code through GetIdError. On a WebException, ObtieneError adds a
 * Spanish validation message and sets idError to the integer value of the exception's status. The
 * fixed overrides accept any input, including a null or empty array.
 */
using System.Web;

using BELDETOR.Dto.Inscripcion;
using BELDETOR.Command;

using IxdeVio.Web.Service.Proxy.Inscripcion;
using BELDETOR.Framework.Util;


namespace IxdeVio.Web.Service.Command
{
    public class SalaDisponibilidadLugarCmd:AbstractCmd
    {
        /// <summary>
        /// The constructor keeps a reference to the caller's array, not a copy, so changes the
        /// caller makes to its elements before PerformOperation runs are what gets sent.
        /// </summary>
        private IxdeVio.Web.Service.wsInscripcion.SalaDto[] listaSalaDtoWS;

        /// <summary>
        /// The service's answer. It is separate from the local resultado in PerformOperation, which
        /// only says whether the call completed. It stays false on a new instance if the call
        /// fails.
        /// </summary>
        private bool result = false;
        /// <summary>
        /// Stays 0 when no failure occurs and also for the Success case, so a value of 0 alone does
        /// not show that the call succeeded. Read it together with PerformOperation's return value.
        /// </summary>
        private int idError = 0;

        public SalaDisponibilidadLugarCmd(IxdeVio.Web.Service.wsInscripcion.SalaDto[] listSalaDto)
            : base()
        {
            listaSalaDtoWS = listSalaDto;
            // Sets the inherited flag at construction, before any execution.
            this.bIsEncrypted = true;
        }

        protected override string GetName(){return "SalaDisponibilidadLugarCmd";}
        protected override string GetArgumentString() {return ""; }
        protected override bool IsTransactional() {return false;}
        /// <summary>
        /// Always true, so a null or empty array is handed to the service without checks.
        /// </summary>
        protected override bool IsValidInput() {return true;}

        /// <summary>
        /// Metodo Ejecución Comando SalaDisponibilidadLugarCmd
        /// </summary>
        protected override bool PerformOperation()
        {
            // Example: the service returns false with no exception, so resultado is true,
            // GetResult is false and GetIdError is 0. After a Timeout, resultado is false and
            // idError is 14.
            bool resultado = false;
            try
            {
                IxdeVio.Web.Service.Proxy.Inscripcion.SalaDisponibilidadLugar salaDisponibilidadLugarService = SalaDisponibilidadLugar.getInstance();
                // Only WebException is caught. Any other exception from the proxy leaves this
                // method with result and idError unchanged.
                result = salaDisponibilidadLugarService.ActualizaSalaDisponibilidadLugar(BELDETOR.Framework.Util.Constants.gsServerInscripcion, listaSalaDtoWS);
                resultado = true;
            }
            catch (System.Net.WebException e)
            {
                // Sets both the validation message and idError before false is returned.
                ObtieneError(e);
                resultado = false;
            }
            return resultado;
        }

        /// <summary>
        /// Obtiene el resultado de la ejecución del comando
        /// </summary>
        public bool GetResult() { return result; }

        /// <summary>
        /// Obtiene el idError de la ejecución del comando
        /// </summary>
        public int GetIdError() { return idError; }

        #region errores
        /// <summary>
        /// Metodo para obtener los errores en el WebMethod
        /// </summary>
        /// <param name="exWeb">WebException</param>
        private void ObtieneError(System.Net.WebException exWeb)
        {
            // Each case pairs one message with an idError equal to the enum's integer value. There
            // is no default branch, so a status without a case leaves idError and the validation
            // errors as they were, while PerformOperation still returns false.
            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    //2
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, " + 
                                            "Servidor fuera de Linea).");
                    idError = 2;
                    break;

                case System.Net.WebExceptionStatus.ConnectionClosed:
                    //8
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    idError = 8;
                    break;

                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    //12
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    idError = 12;
                    break;

                // Case order has no effect, because the switch matches exactly one status. Cases
                // listed out of numeric order, such as 17 before 1, behave the same.
                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    //17
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    idError = 17;
                    break;

                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    //1
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    idError = 1;
                    break;

                case System.Net.WebExceptionStatus.Pending:
                    //13
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    idError = 13;
                    break;

                case System.Net.WebExceptionStatus.PipelineFailure:
                    //5
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    idError = 5;
                    break;

                // The status code of the HTTP response is not included in the message or in
                // idError; both stay 7 for any protocol error.
                case System.Net.WebExceptionStatus.ProtocolError:
                    //7
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    idError = 7;
                    break;

                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    //15
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    idError = 15;
                    break;

                case System.Net.WebExceptionStatus.ReceiveFailure:
                    //3
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    idError = 3;
                    break;

                case System.Net.WebExceptionStatus.RequestCanceled:
                    //6
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    idError = 6;
                    break;

                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    //10
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    idError = 10;
                    break;

                case System.Net.WebExceptionStatus.SendFailure:
                    //4
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    idError = 4;
                    break;

                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    //11
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    idError = 11;
                    break;

                case System.Net.WebExceptionStatus.Success:
                    //0
                    this.AddValidationError("No se ha encontrado ningún error.");
                    // Assigning 0 matches idError's starting value, so this case is
                    // indistinguishable from no failure through GetIdError alone, although a
                    // message is recorded.
                    idError = 0;
                    break;

                case System.Net.WebExceptionStatus.Timeout:
                    //14
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    idError = 14;
                    break;

                case System.Net.WebExceptionStatus.TrustFailure:
                    //9
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    idError = 9;
                    break;

                // Maps only UnknownError to 16; statuses without a case do not fall through to it.
                case System.Net.WebExceptionStatus.UnknownError:
                    //16
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    idError = 16;
                    break;
            } //fin switch (exWeb.Status)
        } //fin private void ObtieneError(System.Net.WebException exWeb)

        #endregion errores
    }
}
