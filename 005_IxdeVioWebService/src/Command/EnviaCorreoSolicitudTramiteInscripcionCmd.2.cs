/*
 * Builds and queues one notification email record for each application in listaSolicitudDto, after
 * loading that application's full data from the database. PerformOperation looks up each item
 * through SolicitudDao, flattens the result into a nested JSON document, and fills a bitacora
 * record marked as queued. It then registers that record through the shared EnvioCorreoBitacora
 * singleton against the inscription server. The outcome is kept in the result field so GetResult
 * can report it after the command has run, and network failures are turned into Spanish validation
 * messages by ObtieneError.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Net;
using BELDETOR.Command;
using IxdeVio.Web.Service.Util;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.BusinessManager;
using System.Windows.Forms;
using BELDETOR.Framework.Extend;
using IxdeVio.Web.Service.Proxy.EncuestaBajas;
using BELDETOR.Dto.WebServices;
using Newtonsoft.Json;

namespace IxdeVio.Web.Service.Command {
    /// <summary>
    /// Clase que permite ejecutar el comando para enviar el correo para la solicitud de inscripcion.
    /// </summary>
    public class EnviaCorreoSolicitudTramiteInscripcionCmd: AbstractCmd {

        /// <summary>
        /// Email type code supplied by the caller; it is cast to Int16 when stored on each record,
        /// so it has to fit that range.
        /// </summary>
        int tipoCorreo;
        /// <summary>
        /// Last outcome of PerformOperation; stays false until the command runs.
        /// </summary>
        bool result = false;

        /// <summary>
        /// The constructor replaces this instance with the caller's list. A null list makes the
        /// foreach in PerformOperation throw a NullReferenceException, which its WebException
        /// handler does not catch.
        /// </summary>
        List<SolicitudDto> listaSolicitudDto = new List<SolicitudDto>();
        /// <summary>
        /// Reused across iterations; after the loop it refers to the last application looked up, or
        /// is null if that lookup found nothing.
        /// </summary>
        EnvioExamenMedicoSolicitudMailDto solicitudResultDto = new EnvioExamenMedicoSolicitudMailDto();

        /// <summary>
        /// Stores the inputs only; no lookup or network call happens until PerformOperation runs.
        /// </summary>
        public EnviaCorreoSolicitudTramiteInscripcionCmd(int tipoCorreo, List<SolicitudDto> listaSolicitudDto) {

            this.tipoCorreo = tipoCorreo;
            this.listaSolicitudDto = listaSolicitudDto;            

            //Parámetros de entrada son encriptados
            bIsEncrypted = true;
        }

        protected override string GetName() {
            return "EnviaCorreoSolicitudTramiteInscripcionCmd";
        }
        
        protected override string GetArgumentString() {
            return "";
        }
        
        /// <summary>
        /// Returns false; nothing in PerformOperation undoes a registration already made when a
        /// later one fails.
        /// </summary>
        protected override bool IsTransactional() {
            return false;
        }

        /// <summary>
        /// Always accepts the input, so an empty list is valid and PerformOperation returns true
        /// for it.
        /// </summary>
        protected override bool IsValidInput() {
            return true;
        }
        
        /// <summary>
        /// Queues one email per application. Applications whose lookup returns null are skipped
        /// without any error. A completed loop returns true only when every registration
        /// inside it succeeded.
        /// </summary>
        protected override bool PerformOperation() {

            bool retVal = false;
            bool registrados = true;

            try {

                wsInscripcion.SolicitudDto solicitudGuarderiaSiapiDto = new wsInscripcion.SolicitudDto();

                Proxy.Inscripcion.EnviaCorreoSolicitudTramiteInscripcion proxyInscripcion = Proxy.Inscripcion.EnviaCorreoSolicitudTramiteInscripcion.getInstance();

                wsInscripcion.EnvioCorreoBitacoraDto envioCorreoSIAPIDto =  new wsInscripcion.EnvioCorreoBitacoraDto();

                // The DAO reuses the command's connection and transaction fields for every lookup
                // in the loop.
                BELDETOR.Dao.Inscripcion.SolicitudDao solicitudDao = new BELDETOR.Dao.Inscripcion.SolicitudDao(sqlConnection,sqlTransaction);

                foreach (SolicitudDto solicitudItem in listaSolicitudDto) {

                    // The DAO receives the caller's item as its key, and its result overwrites
                    // solicitudResultDto, so the field always reflects the latest lookup.
                    solicitudResultDto = solicitudDao.GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(solicitudItem);

                    if (solicitudResultDto != null) {

                        // A new record on each pass keeps one application's values from being
                        // written into the object handed to the singleton on the previous pass.
                        envioCorreoSIAPIDto = new wsInscripcion.EnvioCorreoBitacoraDto();
                        solicitudGuarderiaSiapiDto = new wsInscripcion.SolicitudDto();

                        // The unit keys come from process-wide Constants, so every record queued
                        // in one run carries the same delegation, scheme, locality and unit.
                        envioCorreoSIAPIDto.cCveDelegacion = Constants.gsCveDelegacion;
                        envioCorreoSIAPIDto.cCveEsquema = Constants.gsCveEsquema;
                        envioCorreoSIAPIDto.cCveLocalidad = Constants.gsCveLocalidad;
                        envioCorreoSIAPIDto.cCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        // The recipient is the insured person's address. Asegurado must be
                        // non-null, or this throws a NullReferenceException that is not caught
                        // here and stops the loop mid-way.
                        envioCorreoSIAPIDto.cDestinatario = solicitudResultDto.Asegurado.sCorreoElectronico;
                        envioCorreoSIAPIDto.dFechaRecepcion = System.DateTime.Now;
                        // These values describe a record that has not been sent yet: zero
                        // attempts, no send date, and status EN_COLA.
                        envioCorreoSIAPIDto.iIntentosEnvio = 0;
                        envioCorreoSIAPIDto.dFechaEnvio = null;
                        envioCorreoSIAPIDto.iIdEnvioCorreoCatEstatus = (short)TIPO_CATEGORIA_CORREO_ENVIO_RESUELTO.EN_COLA;
                        envioCorreoSIAPIDto.iIdEnvioCorreoCatTipoCorreo = (Int16)tipoCorreo;

                        // The member names of this anonymous object become the JSON property
                        // names, so renaming any member changes the payload stored in cJson. Every
                        // Trim() call and every .Value on a nullable throws if that value is null
                        // (NullReferenceException or InvalidOperationException). Only WebException
                        // is caught, so one incomplete application ends the whole run, and the
                        // items before it remain registered.
                        var item = new {
                            dcFolioAnterior = new
                            {
                                siAnio = solicitudResultDto.siAnio,
                                dcFolio = solicitudResultDto.dcFolio,
                                cveEsquema = Constants.gsCveEsquema,
                                cveDelegacion = Constants.gsCveDelegacion,
                                cveLocalidad = Constants.gsCveLocalidad,
                                cveNumeroUnidad = Constants.gsCveNumeroUnidad,
                            },
                            dFechaEmision = solicitudResultDto.dFechaEmision,
                            dFechaTramite = solicitudResultDto.dFechaTramite,
                            sFolioInternet = new
                            {
                                valor = solicitudResultDto.sFolioInternet,
                            },
                            oMotivoCancelacionDto = new
                            {
                                valor = solicitudResultDto.sNombreMotivoCancelacion.Trim(),
                            },
                            oMedioGeneradoDto = new 
                            {
                                valor = solicitudResultDto.sNombreMedioGenerado.Trim(),
                            },
                            unidadAdministrativaDto = new
                            {
                                sNombre = solicitudResultDto.UnidadDto.sNombre.Trim(),
                                sTelefono = solicitudResultDto.UnidadDto.sTelefono,
                                sCorreoElectronico = solicitudResultDto.UnidadDto.sCorreoElectronico.Trim(),
                                sCveUnidadMedica = new { 
                                    valor = solicitudResultDto.Asegurado.sCveUnidadMedica.Trim(),
                                }
                            },
                            ninoDto = new
                            {
                                sNombre = solicitudResultDto.Nino.sNombre.Trim(),
                                sApellidoPaterno = solicitudResultDto.Nino.sApellidoPaterno.Trim(),
                                sApellidoMaterno = solicitudResultDto.Nino.sApellidoMaterno.Trim(),
                                sCURPNino = solicitudResultDto.Nino.sCURPNino,
                                dFechaNacimiento = solicitudResultDto.Nino.dFechaNacimiento.Value,
                                sGenero = solicitudResultDto.Nino.sGenero,
                                aseguradoDto = new
                                {
                                    sNSS = solicitudResultDto.Asegurado.sNSS,
                                    sNombre = solicitudResultDto.Asegurado.sNombre.Trim(),
                                    sApellidoPaterno = solicitudResultDto.Asegurado.sApellidoPaterno.Trim(),
                                    sApellidoMaterno = solicitudResultDto.Asegurado.sApellidoMaterno.Trim(),
                                    sCURP = solicitudResultDto.Asegurado.sCURP,
                                    sCveParentesco = solicitudResultDto.Asegurado.sCveParentesco,
                                    sCalle = solicitudResultDto.Asegurado.sCalle,
                                    sNumeroExterior = solicitudResultDto.Asegurado.sNumeroExterior,
                                    sNumeroInterior = solicitudResultDto.Asegurado.sNumeroInterior,
                                    sColonia = solicitudResultDto.Asegurado.sColonia,
                                    oCiudadDto = new {
                                        sNombre = solicitudResultDto.sCiudadAsegurado.Trim(),
                                    },
                                    oEntidadFederativaDto = new {
                                        sNombre = solicitudResultDto.sEntidadFederativaAsegurado.Trim(),
                                    },
                                    sCodigoPostal = solicitudResultDto.Asegurado.sCodigoPostal,
                                    sTelefono = solicitudResultDto.Asegurado.sTelefono,
                                    oUnidadMedicaDto = new{
                                        valor = solicitudResultDto.Asegurado.sCveUnidadMedica.Trim(),
                                    },
                                    sGenero = solicitudResultDto.Asegurado.sGenero,
                                    dFechaBajaSINDO = solicitudResultDto.Asegurado.dFechaBajaSINDO,
                                    bPuedeDarBaja = solicitudResultDto.Asegurado.bPuedeDarBaja.Value,
                                    sAdscripcion = solicitudResultDto.Asegurado.sAdscripcion.Trim(),
                                    sCveEstadoCivil = solicitudResultDto.Asegurado.sCveEstadoCivil,
                                    sCveDelegacion = solicitudResultDto.Asegurado.sCveDelegacion,
                                    siCveEstatus = solicitudResultDto.Asegurado.siCveEstatus,
                                    siCveMovimiento = solicitudResultDto.Asegurado.siCveMovimiento,
                                    siCveMunicipio = solicitudResultDto.Asegurado.siCveMunicipio,
                                    siCveEntidadFederativa = solicitudResultDto.Asegurado.siCveEntidadFederativa,
                                    iIdCatTipoTutor = solicitudResultDto.Asegurado.iIdCatTipoTutor,                                    
                                    oListaSolicitudDto = new List<Object>{
                                        new {
                                            // The list always holds exactly one entry, built from
                                            // the application's Empresa data, which must be
                                            // non-null; sExts is trimmed, so a null extension
                                            // throws.
                                            sMatricula = solicitudResultDto.Empresa.sMatricula,
                                            sRazonSocial = solicitudResultDto.Empresa.sRazonSocial,
                                            sRegistroPatronal = solicitudResultDto.Empresa.sRegistroPatronal,
                                            sCalle = solicitudResultDto.Empresa.sCalle,
                                            sNumeroExterior = solicitudResultDto.Empresa.sNumeroExterior,
                                            sNumeroInterior = solicitudResultDto.Empresa.sNumeroInterior,
                                            sColonia = solicitudResultDto.Empresa.sColonia,
                                            oCiudadDto = new {
                                                sNombre = solicitudResultDto.sCiudadEmpresa.Trim(),
                                            },
                                            oEntidadFederativaDto = new {
                                                sNombre = solicitudResultDto.sEntidadFederativaEmpresa.Trim(),
                                            },
                                            sCodigoPostal = solicitudResultDto.Empresa.sCodigoPostal,
                                            sTelefono = solicitudResultDto.Empresa.sTelefono,
                                            sExts = solicitudResultDto.Empresa.sExts.Trim(),                                            
                                        },
                                    }
                                },
                            }
                        };

                        // Json.NET's default settings keep the property names as declared above,
                        // write DateTime values in ISO 8601 form, and write null string members as
                        // JSON null.
                        envioCorreoSIAPIDto.cJson = JsonConvert.SerializeObject(item);

                        //No llenados
                        envioCorreoSIAPIDto.cErrorEnvio = null;

                        //Cosumiendo el proxy por Singleton
                        EnvioCorreoBitacora.Instancia.EnvioCorreoBitacoraDto = envioCorreoSIAPIDto;
                        // The register method takes only the server address, so the DTO must be
                        // assigned to the singleton's property on the line before; these two lines
                        // must stay together and in this order.
                        retVal = EnvioCorreoBitacora.Instancia.RegistrarEnvioCorreoBitacoraDto(Constants.gsServerInscripcion);
                        // Failures are accumulated rather than ending the loop. For results true,
                        // false, true, the third application is still registered and registrados
                        // ends false.
                        registrados = registrados && retVal;

                    }

                }

                // With an empty list, or when every lookup returned null, registrados is still
                // true, so the method reports success having queued nothing.
                retVal = registrados;

            }catch (WebException exWeb){
                // A network failure ends the loop at that item. Records already registered stay
                // registered, a message is added for the status, and the result becomes false.
                ObtieneError(exWeb);
                retVal = false;
            }
            
            // Copied to the field so GetResult returns the same value after the command finishes.
            result = retVal;
            return retVal;
        }

        /// <summary>
        /// Returns the outcome of the last PerformOperation.
        /// </summary>
        public bool GetResult() {
            // False until PerformOperation has stored a value.
            return result;
        }

        /// <summary>
        /// Translates a WebException status into one Spanish validation message through
        /// AddValidationError.
        /// </summary>
        private void ObtieneError(WebException exWeb) {

            // Statuses without a case, such as RequestProhibitedByProxy or CacheEntryNotFound, add
            // no message, so the caller only sees the false result.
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

                // Even Success produces a message, so an exception caught with that status still
                // leaves an error text behind.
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
    }
}
