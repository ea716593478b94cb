/*
 * Synchronizes one application record with a central server. PerformOperation loads the record,
 * with its insured person and child, through SolicitudDao, points the object returned by
 * EnvioInformacion.Instancia at the server address, and then sends the insured person, the child
 * and the application, in that order. Each Genera method clears its matching list on that object,
 * adds one web-service DTO copied from the loaded data, asks for the send, and hands the returned
 * list to an ActualizaStatusEnvio method. Those methods write back through the DAOs each entry the
 * server marks bEjecutado, and record the other entries and any DAO failure in the base
 * ExceptionList. Network failures become validation messages through ObtieneError.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Command;
using BELDETOR.Dto.WebServices;
using IxdeVio.Web.Service.Proxy.Sincronizacion;
using System.Net;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// AbstractCmd drives the Get/Is/Perform overrides below. The DAOs use sqlConnection and
    /// sqlTransaction, which are not declared here and so come from the base class. IsTransactional
    /// returns false, so the updates are not run as one transaction.
    /// </summary>
    public class ActualizaExpedienteNinoCentralCmd : AbstractCmd
    {
        /// <summary>
        /// Holds the lookup criteria for the record to load. The constructor replaces this default
        /// instance with the caller's DTO, and PerformOperation passes it to
        /// GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC.
        /// </summary>
        private BELDETOR.Dto.SolicitudDto solicitudDto = new BELDETOR.Dto.SolicitudDto();
        /// <summary>
        /// Sync service address. PerformOperation copies it into EnvioInfo.UrlServer before any of
        /// the three sends.
        /// </summary>
        private string strServer = "";

        public ActualizaExpedienteNinoCentralCmd(BELDETOR.Dto.SolicitudDto solDto, string AddressServBELDETORSync)
        {
            solicitudDto = solDto;
            bIsEncrypted = true;
            strServer = AddressServBELDETORSync;
        }

        protected override string GetName()
        {
            return "ActualizaExpedienteNinoCentralCmd";
        }

        protected override string GetArgumentString()
        {
            return string.Empty;
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }
        /// <summary>
        /// Returns true whenever no WebException reaches this catch. That includes a record that is
        /// not found, and sends or updates that failed, because the Genera methods catch their own
        /// WebExceptions and report the rest only through validation errors or ExceptionList.
        /// Exceptions of any other type are not caught here and leave the method.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bIsSuccessful = false;
            try
            {
                SolicitudDao SolicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
                EnvioExamenMedicoSolicitudMailDto solDto = new EnvioExamenMedicoSolicitudMailDto();
                EnvioInformacion EnvioInfo = EnvioInformacion.Instancia;
                // Set before the Genera calls, which send through EnvioInformacion.Instancia.
                EnvioInfo.UrlServer = strServer;
                solDto = SolicitudDao.GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(solicitudDto);
                // A null result means no matching record. Nothing is sent, and the method still
                // sets bIsSuccessful to true.
                if (solDto != null)
                {
                    // A WebException in one send is caught inside that Genera method, so the next
                    // send still runs. An InvalidOperationException from a missing .Value stops
                    // the remaining steps.
                    GeneraAseguradoDto(solDto);
                    GeneraNinoDto(solDto);
                    GeneraSolicitudDto(solDto);
                }
                bIsSuccessful = true;
            }catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                bIsSuccessful = false;
            }
            return bIsSuccessful;
        }

        /// <summary>
        /// Adds one Spanish validation message for each listed WebExceptionStatus. A status with no
        /// case, such as CacheEntryNotFound, adds no message, so that failure leaves no validation
        /// error behind.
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

        /// <summary>
        /// Builds the single application entry sent to the server. The nullable fields read with
        /// .Value (siAnio, dcFolio, dFechaEmision, dFechaProbableInscripcion,
        /// dFechaOrientacionInicial, iCveEstatus, dFechaTramite) must have values, or
        /// InvalidOperationException is thrown. dFechaInscripcion and dFechaCancelacion fall back
        /// to a default instead.
        /// </summary>
        private void GeneraSolicitudDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            // Cleared first so the send carries only this one record, whatever the list held
            // before.
            EnvioInformacion.Instancia.DatosSolicitud.Clear();
            EnvioInformacion EnvioInfo = EnvioInformacion.Instancia;
            List<SolicitudDto> listSolicitudDtosSoap = new List<SolicitudDto>();
            SolicitudDto Solicitud = new SolicitudDto();
            Solicitud.siAnio = solDto.siAnio.Value;
            Solicitud.dcFolio = solDto.dcFolio.Value;
            Solicitud.sCURPNino = solDto.sCURPNino;
            Solicitud.dFechaEmision = solDto.dFechaEmision.Value;
            Solicitud.dFechaProbableInscripcion = solDto.dFechaProbableInscripcion.Value;
            Solicitud.dFechaOrientacionInicial = solDto.dFechaOrientacionInicial.Value;
            Solicitud.sObservaciones = solDto.sObservaciones;
            Solicitud.iCveEstatus = solDto.iCveEstatus.Value;
            // Example: for a record with dFechaInscripcion null, HasValue is false, so
            // DateTime.MinValue is sent in its place.
            Solicitud.dFechaInscripcion = solDto.dFechaInscripcion.HasValue ? solDto.dFechaInscripcion.Value : DateTime.MinValue;
            Solicitud.dFechaTramite = solDto.dFechaTramite.Value;
            Solicitud.iIdInternet = solDto.iIdInternet;
            Solicitud.iRedictaminacion = solDto.iRedictaminacion;
            Solicitud.iIdPrioridad = solDto.iPrioridad;
            Solicitud.dFechaCancelacion = solDto.dFechaCancelacion.HasValue ? solDto.dFechaCancelacion.Value : DateTime.MinValue;
            Solicitud.iIdMedioCancelacion = solDto.iIdMedioCancelacion;
            Solicitud.iIdMotivoCancelacion = solDto.iIdMotivoCancelacion;
            Solicitud.iCveEstatusAlCancelar = solDto.iCveEstatusAlCancelar;
            Solicitud.bDiscapacidad = solDto.bDiscapacidad;
            // The differently named source field sCveNumeroSalaDiscapacidad feeds
            // cCveNumeroSalaDiscapacidad.
            Solicitud.cCveNumeroSalaDiscapacidad = solDto.sCveNumeroSalaDiscapacidad;
            EnvioInformacion.Instancia.DatosSolicitud.Add(Solicitud);
            try
            {
                // If the send throws a WebException, the list keeps its empty initial value.
                // ActualizaStatusEnvioSolicitud then loops zero times and adds nothing to
                // ExceptionList, so ObtieneError's message is the only record of the failure.
                listSolicitudDtosSoap = EnvioInfo.EnvioSolicitudes();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            ActualizaStatusEnvioSolicitud(listSolicitudDtosSoap);
        }
        /// <summary>
        /// Same pattern as GeneraSolicitudDto, for the child. solDto.Nino must be non-null, and
        /// dFechaNacimiento, dFechaInscripcion, siCveEstatus and iNumeroModificacion must have
        /// values, or the .Value reads throw.
        /// </summary>
        private void GeneraNinoDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            EnvioInformacion.Instancia.DatosNinos.Clear();
            EnvioInformacion EnvioInfo = EnvioInformacion.Instancia;
            NinoDto Nino = new NinoDto();
            List<NinoDto> listNinoDtoSoap = new List<NinoDto>();
            Nino.sApellidoPaterno = solDto.Nino.sApellidoPaterno;
            Nino.sCURPNino = solDto.Nino.sCURPNino;
            Nino.sApellidoMaterno = solDto.Nino.sApellidoMaterno;
            Nino.sNombre = solDto.Nino.sNombre;
            Nino.dFechaNacimiento = solDto.Nino.dFechaNacimiento.Value;
            Nino.dFechaInscripcion = solDto.Nino.dFechaInscripcion.Value;
            Nino.sNSS = solDto.Nino.sNSS;
            Nino.sGenero = solDto.Nino.sGenero;
            Nino.siCveEstatus = solDto.Nino.siCveEstatus.Value;
            Nino.iNumeroModificacion = solDto.Nino.iNumeroModificacion.Value;
            EnvioInformacion.Instancia.DatosNinos.Add(Nino);
            try
            {
                // On a WebException, listNinoDtoSoap stays empty, so the status update below
                // changes no rows.
                listNinoDtoSoap = EnvioInfo.EnvioNinos();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            ActualizaStatusEnvioNino(listNinoDtoSoap);
        }


        /// <summary>
        /// Same pattern, for the insured person, and it runs first of the three sends.
        /// solDto.Asegurado must be non-null, and only bPuedeDarBaja is read with .Value. The other
        /// fields are copied as they are, so null values pass through to the service.
        /// </summary>
        private void GeneraAseguradoDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            EnvioInformacion.Instancia.DatosAsegurado.Clear();
            EnvioInformacion EnvioInfo = EnvioInformacion.Instancia;
            AseguradoDto Asegurado = new AseguradoDto();
            List<AseguradoDto> listAseguradoDtoSoap = new List<AseguradoDto>();
            Asegurado.sApellidoPaterno = solDto.Asegurado.sApellidoPaterno; 
            Asegurado.sNSS = solDto.Asegurado.sNSS;
            Asegurado.sApellidoMaterno = solDto.Asegurado.sApellidoMaterno;
            Asegurado.sNombre = solDto.Asegurado.sNombre;
            Asegurado.sCalle = solDto.Asegurado.sCalle;
            Asegurado.sNumeroExterior = solDto.Asegurado.sNumeroExterior;
            Asegurado.sNumeroInterior = solDto.Asegurado.sNumeroInterior;
            Asegurado.sColonia = solDto.Asegurado.sColonia;
            Asegurado.sCodigoPostal = solDto.Asegurado.sCodigoPostal;
            Asegurado.sCURP = solDto.Asegurado.sCURP;
            Asegurado.sTelefono = solDto.Asegurado.sTelefono;
            Asegurado.sGenero = solDto.Asegurado.sGenero;
            Asegurado.dFechaBajaSINDO = solDto.Asegurado.dFechaBajaSINDO;
            Asegurado.bPuedeDarBaja = solDto.Asegurado.bPuedeDarBaja.Value;
            Asegurado.sAdscripcion = solDto.Asegurado.sAdscripcion;
            Asegurado.sCorreoElectronico = solDto.Asegurado.sCorreoElectronico;
            Asegurado.sCveEstadoCivil = solDto.Asegurado.sCveEstadoCivil;
            // The unit and relationship codes come from the outer solDto's Aux fields, not from
            // solDto.Asegurado.
            Asegurado.sCveUnidadMedica = solDto.sCveUnidadMedicaAux;
            Asegurado.sCveParentesco = solDto.sCveParentescoAux;
            Asegurado.sCveDelegacion = solDto.Asegurado.sCveDelegacion;
            Asegurado.siCveEstatus = solDto.Asegurado.siCveEstatus;
            Asegurado.siCveMovimiento = solDto.Asegurado.siCveMovimiento;
            Asegurado.siCveMunicipio = solDto.Asegurado.siCveMunicipio;
            Asegurado.siCveEntidadFederativa = solDto.Asegurado.siCveEntidadFederativa;
            Asegurado.iIdCatTipoTutor = solDto.Asegurado.iIdCatTipoTutor;
            EnvioInformacion.Instancia.DatosAsegurado.Add(Asegurado);
            try
            {
                // On a WebException, listAseguradoDtoSoap stays empty and no asegurado row is
                // updated.
                listAseguradoDtoSoap = EnvioInfo.EnvioAsegurados();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            ActualizaStatusEnvioAsegurado(listAseguradoDtoSoap);
        }
        /// <summary>
        /// Applies the server's per-record results. Each entry with bEjecutado true is converted
        /// back and written with UPDATE_SOLICITUD_SYNC. Each other entry adds its sMensaje to
        /// ExceptionList as a FatalErrorException. A DAO exception for one entry is recorded the
        /// same way, and the loop goes on to the next entry, so one bad row does not stop the rest.
        /// </summary>
        private bool ActualizaStatusEnvioSolicitud(List<SolicitudDto> listSolicitudes)
        {
            bool bIsSuccessful = true;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
             
            foreach (SolicitudDto solDtoUpdate in listSolicitudes)
            {
                if (solDtoUpdate.bEjecutado) {
                    try {
                        solicitudDao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(solDtoUpdate));
                    } catch (Exception ex) {
                        base.ExceptionList.Add(new FatalErrorException(ex.Message, ex));
                    }
                }else{
                    base.ExceptionList.Add(new FatalErrorException(solDtoUpdate.sMensaje));
                }
            }

            return bIsSuccessful;
        }

        /// <summary>
        /// Same handling as ActualizaStatusEnvioSolicitud for child results, writing through
        /// NinoDao.UPDATE_NINO_SYNC. The outcome is carried only by ExceptionList.
        /// </summary>
        private bool ActualizaStatusEnvioNino(List<NinoDto> listNinos)
        {
            bool bIsSuccessful = true;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            
              foreach (NinoDto ninoDtoUpdate in listNinos)
            {
                if (ninoDtoUpdate.bEjecutado)
                {
                    try
                    {
                        ninoDao.UPDATE_NINO_SYNC(ConvertToNinoDto(ninoDtoUpdate));
                    }
                    catch (Exception ex)
                    {
                        base.ExceptionList.Add(new FatalErrorException(ex.Message, ex));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new FatalErrorException(ninoDtoUpdate.sMensaje));
                }
            }
            return bIsSuccessful;
        }
        /// <summary>
        /// Same handling for insured-person results, writing through
        /// AseguradoDao.UPDATE_ASEGURADO_SYNC. Rejected entries and DAO failures each add one
        /// FatalErrorException.
        /// </summary>
        private bool ActualizaStatusEnvioAsegurado(List<AseguradoDto> listAsegurados)
        {
            bool bIsSuccessful = true;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            foreach (AseguradoDto aseguradoDtoUpdate in listAsegurados)
            {
                if (aseguradoDtoUpdate.bEjecutado)
                {
                    try
                    {
                        aseguradoDao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(aseguradoDtoUpdate));
                    }
                    catch (Exception ex)
                    {
                        base.ExceptionList.Add(new FatalErrorException(ex.Message, ex));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new FatalErrorException(aseguradoDtoUpdate.sMensaje));
                }
            }
            return bIsSuccessful;
        }
        /// <summary>
        /// Maps a returned entry back to the local DTO for UPDATE_SOLICITUD_SYNC, and bEjecutado
        /// becomes bEnviar. Only these fields are copied, so the prioridad, cancellation and
        /// disability values that GeneraSolicitudDto sent are not passed to the update.
        /// </summary>
        private BELDETOR.Dto.SolicitudDto ConvertToSolicitudDto(SolicitudDto dtows)
        {
            BELDETOR.Dto.SolicitudDto dto = new BELDETOR.Dto.SolicitudDto();
            dto.siAnio = dtows.siAnio;
            dto.dcFolio = dtows.dcFolio;
            dto.sCURPNino = dtows.sCURPNino;
            dto.dFechaEmision = dtows.dFechaEmision;
            dto.dFechaProbableInscripcion = dtows.dFechaProbableInscripcion;
            dto.dFechaOrientacionInicial = dtows.dFechaOrientacionInicial;
            dto.sObservaciones = dtows.sObservaciones;
            dto.iCveEstatus = dtows.iCveEstatus;
            dto.dFechaInscripcion = dtows.dFechaInscripcion;
            dto.dFechaTramite = dtows.dFechaTramite;
            dto.bEnviar = dtows.bEjecutado;
            dto.iIdInternet = dtows.iIdInternet;
            dto.iRedictaminacion = dtows.iRedictaminacion;
            return dto;
        }
        /// <summary>
        /// Copies the same ten child fields that GeneraNinoDto sends, one to one.
        /// </summary>
        private BELDETOR.Dto.NinoDto ConvertToNinoDto(NinoDto dtows)
        {
            BELDETOR.Dto.NinoDto dto = new BELDETOR.Dto.NinoDto();
            dto.sApellidoPaterno = dtows.sApellidoPaterno;
            dto.sCURPNino = dtows.sCURPNino;
            dto.sApellidoMaterno = dtows.sApellidoMaterno;
            dto.sNombre = dtows.sNombre;
            dto.dFechaNacimiento = dtows.dFechaNacimiento;
            dto.dFechaInscripcion = dtows.dFechaInscripcion;
            dto.sNSS = dtows.sNSS;
            dto.sGenero = dtows.sGenero;
            dto.siCveEstatus = dtows.siCveEstatus;
            dto.iNumeroModificacion = dtows.iNumeroModificacion;
            return dto;
        }
        /// <summary>
        /// Copies back all of the fields GeneraAseguradoDto sends, taking their values from the
        /// returned entry. Unlike ConvertToSolicitudDto, it does not map bEjecutado.
        /// </summary>
        private BELDETOR.Dto.AseguradoDto ConvertToAseguradoDto(AseguradoDto dtows)
        {
            BELDETOR.Dto.AseguradoDto dto = new BELDETOR.Dto.AseguradoDto();
            dto.sApellidoPaterno = dtows.sApellidoPaterno;
            dto.sNSS = dtows.sNSS;
            dto.sApellidoMaterno = dtows.sApellidoMaterno;
            dto.sNombre = dtows.sNombre;
            dto.sCalle = dtows.sCalle;
            dto.sNumeroExterior = dtows.sNumeroExterior;
            dto.sNumeroInterior = dtows.sNumeroInterior;
            dto.sColonia = dtows.sColonia;
            dto.sCodigoPostal = dtows.sCodigoPostal;
            dto.sCURP = dtows.sCURP;
            dto.sTelefono = dtows.sTelefono;
            dto.sGenero = dtows.sGenero;
            dto.dFechaBajaSINDO = dtows.dFechaBajaSINDO;
            dto.bPuedeDarBaja = dtows.bPuedeDarBaja;
            dto.sAdscripcion = dtows.sAdscripcion;
            dto.sCorreoElectronico = dtows.sCorreoElectronico;
            dto.sCveEstadoCivil = dtows.sCveEstadoCivil;
            dto.sCveUnidadMedica = dtows.sCveUnidadMedica;
            dto.sCveParentesco = dtows.sCveParentesco;
            dto.sCveDelegacion = dtows.sCveDelegacion;
            dto.siCveEstatus = dtows.siCveEstatus;
            dto.siCveMovimiento = dtows.siCveMovimiento;
            dto.siCveMunicipio = dtows.siCveMunicipio;
            dto.siCveEntidadFederativa = dtows.siCveEntidadFederativa;
            dto.iIdCatTipoTutor = dtows.iIdCatTipoTutor;
            return dto;
        }
    }
}
