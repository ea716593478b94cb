/*
 * Records an outgoing email entry for a scheduled withdrawal survey. It reads the schedule row,
 * with its request and withdrawal reason, from the database. It then fills an email log DTO
 * addressed to the insured's email and adds a JSON payload built from that row and the unit data
 * given to the constructor. The DTO goes to the shared EnvioCorreoBitacora proxy, which registers
 * it on the inscription server, and the proxy's answer becomes the command result. A WebException
 * becomes a Spanish validation message; any other exception leaves PerformOperation.
 */
using BELDETOR.Command;
using System;
using Newtonsoft.Json;
using tempuri = IxdeVio.Web.Service.wsInscripcion;

using BELDETOR.Dao.EncBajas;
using BELDETOR.Dto.EncBajas;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.Proxy.EncuestaBajas;



namespace IxdeVio.Web.Service.Command
{
    public class RegistrarEnvioCorreoBitacoraEncuestaBajasCmd : AbstractCmd
    {

        /// <summary>
        /// These four unit keys go into the log DTO, and the JSON payload then reads them back from
        /// that DTO.
        /// </summary>
        private string _cveDelegacion;
        private string _cveLocalidad;
        private string _cveEsquema;
        private string _cveNumeroUnidad;
        /// <summary>
        /// Used only as unidad.cNombre inside the JSON payload.
        /// </summary>
        private string _nombreUnidad;
        /// <summary>
        /// Key of the schedule row loaded by READ_PROGRAMACION_CORREO.
        /// </summary>
        private int _idEncBajaProgramacion;

        /// <summary>
        /// Copies the arguments without checking them; IsValidInput also returns true, so nothing
        /// is rejected before PerformOperation.
        /// </summary>
        public RegistrarEnvioCorreoBitacoraEncuestaBajasCmd(string cveDelegacion, string cveLocalidad, string cveEsquema, string cveNumeroUnidad, string nombreUnidad, int idEncBajaProgramacion)
        {
            this._cveDelegacion = cveDelegacion;
            this._cveLocalidad = cveLocalidad;
            this._cveEsquema = cveEsquema;
            this._cveNumeroUnidad = cveNumeroUnidad;
            this._nombreUnidad = nombreUnidad;
            this._idEncBajaProgramacion = idEncBajaProgramacion;
            // Habilitar cifrado
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        { return "RegistrarEnvioCorreoBitacoraEncuestaBajasCmd"; }

        /// <summary>
        /// An empty argument string means no identifying value reaches the base class for this
        /// command.
        /// </summary>
        protected override string GetArgumentString()
        { return ""; }

        protected override bool IsTransactional()
        { return false; }

        protected override bool IsValidInput()
        { return true; }

        /// <summary>
        /// The result is exactly what RegistrarEnvioCorreoBitacoraDto returns. Only WebException is
        /// caught, so a database error, or a row missing Solicitud or MotivoBaja, propagates to the
        /// caller instead of returning false.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bIsPerformOperation = false;
        
            try
            {
                // The DAO uses the connection and transaction held by the base command.
                EncBajaProgramacionDao daoEncBajaProgramacion = new EncBajaProgramacionDao(this.sqlConnection, this.sqlTransaction);
                // The returned row is dereferenced below through Solicitud and MotivoBaja, so a
                // null result throws NullReferenceException before anything is sent.
                EncBajaProgramacionDto dtoEncBajaProgramacion = daoEncBajaProgramacion.READ_PROGRAMACION_CORREO(_idEncBajaProgramacion);
            
                tempuri.EnvioCorreoBitacoraDto enviocorreobitacoradto = new tempuri.EnvioCorreoBitacoraDto();
                enviocorreobitacoradto.cCveDelegacion = _cveDelegacion;
                enviocorreobitacoradto.cCveLocalidad = _cveLocalidad;
                enviocorreobitacoradto.cCveEsquema = _cveEsquema;
                enviocorreobitacoradto.cCveNumeroUnidad = _cveNumeroUnidad;
                // The mail type and status codes are fixed literals set for every record this
                // command creates.
                enviocorreobitacoradto.iIdEnvioCorreoCatTipoCorreo = 12;
                // The recipient is the insured person's email taken from the request linked to the
                // schedule.
                enviocorreobitacoradto.cDestinatario = dtoEncBajaProgramacion.Solicitud.sCorreoElectronicoAsegurado;
                // DateTime.Now is local server time, not UTC.
                enviocorreobitacoradto.dFechaRecepcion = System.DateTime.Now;
                enviocorreobitacoradto.iIdEnvioCorreoCatEstatus = 1;
                // Each record starts with zero send attempts and, on the next lines, no send date
                // and no error.
                enviocorreobitacoradto.iIntentosEnvio = 0;
                enviocorreobitacoradto.dFechaEnvio = null;
                // Json.NET writes each anonymous member under its exact C# name, so renaming a
                // member here renames the key the server receives. Baja is serialized in whatever
                // default form Json.NET gives its type.
                var jsonEnvio = new {
                    encBajaProgramacionDto = new {
                        iIdEncBajaProgramacion = dtoEncBajaProgramacion.Id, iAnio = enviocorreobitacoradto.cCveDelegacion, iFolio = enviocorreobitacoradto.cCveLocalidad, cCveEsquema = enviocorreobitacoradto.cCveEsquema, cCveNumeroUnidad = enviocorreobitacoradto.cCveNumeroUnidad
                    },
                    lstSolicitudeDto = new {
                        solicitud = new {
                            dto_solicitud = new { cParentesco = dtoEncBajaProgramacion.Solicitud.sApellidoPaterno ,cApellidoPaterno = dtoEncBajaProgramacion.Solicitud.sApellidoMaterno  , cApellidoMaterno = dtoEncBajaProgramacion.Solicitud.sNombreAsegurado }
                        },
                        unidad = new { cNombre = _nombreUnidad }
                    },
                    motivoBaja = new { cDescripcion = dtoEncBajaProgramacion.MotivoBaja.sDescripcion },
                    baja = dtoEncBajaProgramacion.Baja
                };
                // Default serializer settings are used, so null members appear as JSON nulls
                // rather than being left out.
                enviocorreobitacoradto.cJson = Newtonsoft.Json.JsonConvert.SerializeObject(jsonEnvio);

               enviocorreobitacoradto.cErrorEnvio = null;

               // The proxy is a shared instance whose DTO property is set before the call, so
               // setting the payload and calling are done under a lock on that instance.
               EnvioCorreoBitacora proxyEnvioCorreoBitacora = EnvioCorreoBitacora.Instancia;
               lock (proxyEnvioCorreoBitacora)
               {
                   // The lock only keeps out callers that also lock this instance; code that sets
                   // EnvioCorreoBitacoraDto without it can still replace the payload between these
                   // two lines.
                   proxyEnvioCorreoBitacora.EnvioCorreoBitacoraDto = enviocorreobitacoradto;
                   // A false return from the proxy is passed on as is, with no validation message
                   // added here.
                   bIsPerformOperation = proxyEnvioCorreoBitacora.RegistrarEnvioCorreoBitacoraDto(Constants.gsServerInscripcion);
               }
                 
            
            }
            catch (System.Net.WebException webException)
            {
                // Only the status is mapped; the exception's message and response are not kept.
                ObtieneError(webException);
                bIsPerformOperation = false;
            }

            return bIsPerformOperation;

        }

        /// <summary>
        /// Adds one Spanish validation message for each listed WebExceptionStatus; statuses outside
        /// the switch add nothing, though the command still fails.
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
                // Success is mapped too, so it also counts as a validation error.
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
