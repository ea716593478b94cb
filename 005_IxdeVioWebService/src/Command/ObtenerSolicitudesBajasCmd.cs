/*
 * Asks the inscription web service, through the ObtenerSolicitudesBajas proxy, for the withdrawn
 * applications of the child whose CURP is given. Each returned record is reduced to its unit keys,
 * unit name and withdrawal date. The constructor stores the CURP, PerformOperation fills
 * listaSolicitudExtendedDto, and GetResult hands that list out afterwards. A WebException becomes
 * a Spanish validation error through ObtieneError and produces a false result.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Net;

using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Sync;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Sync;
using BELDETOR.Dao.Inscripcion;


namespace IxdeVio.Web.Service.Command
{
    public class ObtenerSolicitudesBajasCmd : AbstractCmd
    {
        /// <summary>
        /// Raw array from the last service call. It is kept as a field but read only inside
        /// PerformOperation.
        /// </summary>
        private wsInscripcion.SolicitudDto[] listaSolicitudDtoWS;
        /// <summary>
        /// Created once and never cleared, so running PerformOperation twice on one instance
        /// appends the second batch after the first.
        /// </summary>
        private List<SolicitudExtendedDto> listaSolicitudExtendedDto = new List<SolicitudExtendedDto>();
        private String sCURPNino;

        public ObtenerSolicitudesBajasCmd(String sCURPNino)
        {
            this.sCURPNino = sCURPNino;
            // Sets the inherited bIsEncrypted flag; what the flag does is decided in AbstractCmd.
            bIsEncrypted = true;
        }
        #region implementacion de metodos a heredar

        protected override string GetName()
        {
            return "ConsultarSolicitudesCmd";
        }

        protected override string GetArgumentString()
        {
            // Reports the CURP as the command argument; a null CURP throws NullReferenceException
            // here.
            return sCURPNino.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false; ;
        }

        protected override Boolean IsValidInput()
        {
            // The CURP is not checked, so empty or malformed values go straight to the service.
            return true;
        }

        protected override Boolean PerformOperation()
        {
            //  Variables Locales
            Boolean PROCESO_OK = false; 
            try
            {
                Proxy.Inscripcion.ObtenerSolicitudesBajas SolicitudesBajasProxy = Proxy.Inscripcion.ObtenerSolicitudesBajas.getInstance();
                // The server address comes from Constants.gsServerInscripcion, and the CURP is
                // passed through unchanged.
                listaSolicitudDtoWS = SolicitudesBajasProxy.ObtenerSolicitudesNinoBajas(Constants.gsServerInscripcion, sCURPNino);
                
                // An empty array leaves PROCESO_OK false with no validation error, so "no
                // withdrawals" and a failure both return false and can be told apart only by the
                // validation errors. A null array throws NullReferenceException here, which the
                // WebException handler does not catch.
                if (listaSolicitudDtoWS.Length != 0)
                {
                    SolicitudExtendedDto solicitudExtendedDto;

                    foreach (wsInscripcion.SolicitudDto item in listaSolicitudDtoWS)
                    {
                        // A new DTO for each record; only these six fields are filled and the rest
                        // keep their defaults.
                        solicitudExtendedDto = new SolicitudExtendedDto();
                        // Each record must carry a non-null UnidadDto, or this line throws
                        // NullReferenceException.
                        solicitudExtendedDto.sNumeroUnidad = item.UnidadDto.sCveNumeroUnidad;
                        solicitudExtendedDto.sCveDelegacion = item.UnidadDto.sCveDelegacion;
                        solicitudExtendedDto.sCveEsquema = item.UnidadDto.sCveEsquema;
                        solicitudExtendedDto.sCveLocalidad = item.UnidadDto.sCveLocalidad;
                        solicitudExtendedDto.sNombreUnidad = item.UnidadDto.sNombre;
                        solicitudExtendedDto.dFechaBaja = item.dFechaBaja;

                        listaSolicitudExtendedDto.Add(solicitudExtendedDto);
                    }

                    // True only when at least one record was mapped; for example, two returned
                    // records add two rows and give true.
                    PROCESO_OK = true;
                }
            }
            catch (WebException exWeb)
            {
                // Adds the message and swallows the exception; the list keeps whatever earlier
                // runs added.
                ObtieneError(exWeb);
                PROCESO_OK = false;
            }            

            return PROCESO_OK;
        }

        public List<SolicitudExtendedDto > GetResult() 
        {
            // Returns the command's own list rather than a copy, so changes the caller makes to it
            // are seen by this instance.
            return listaSolicitudExtendedDto; 
        }

        /// <summary>
        /// Each handled WebException.Status adds one Spanish message, unhandled statuses add none,
        /// and Success is recorded as an error entry too.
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
        #endregion
    }
}
