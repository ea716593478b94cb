/*
 * Reads one request record (solicitud) with its insured (asegurado) and child (nino) records from
 * the local database, sends each to a synchronization service through EnvioInformacion.Instancia,
 * and writes the service's replies back locally. PerformOperation loads the data, sets the service
 * address passed to the constructor, then runs the insured, child and request sends in that order.
 * Each send clears the matching list on Instancia, adds one converted record, calls the service
 * and passes the returned list to a status method. That status method saves each entry the service
 * marks as executed and records an error for the rest. Network failures become Spanish validation
 * messages through ObtieneError, while database and rejected-record failures go to ExceptionList.
 */
using BELDETOR.Command;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dao.Inscripcion;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao;
using System.Net;


namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Runs as an AbstractCmd; sqlConnection, sqlTransaction, ExceptionList and AddValidationError
    /// used below come from that base class.
    /// </summary>
    public class ActualizaExpedienteNinoCentralCmd : AbstractCmd 
    {
        /// <summary>
        /// Request handed to GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC to find the data to send; the
        /// constructor replaces this default instance with its argument.
        /// </summary>
        private BELDETOR.Dto.SolicitudDto solicitudDto = new BELDETOR.Dto.SolicitudDto();
        /// <summary>
        /// Service address, copied to UrlServer at the start of every PerformOperation.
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
            // Accepts any input; the only guard is the null test on the lookup result in
            // PerformOperation.
            return true;
        }

        protected override bool PerformOperation()
        {
            bool result = false;

            try
            {
                var solDao = new SolicitudDao(sqlConnection, sqlTransaction);
                var envioInfoSol = new EnvioExamenMedicoSolicitudMailDto();
                var serviceBELDETORSync = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
                
                // Must be set before the Genera methods run, since they read Instancia again to
                // make their service calls.
                serviceBELDETORSync.UrlServer = strServer;

                // When the lookup gives null, no record is sent and result still becomes true.
                envioInfoSol = solDao.GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(solicitudDto);

                if (envioInfoSol != null)
                {
                    // Fixed order: insured, then child, then request. Each Genera method catches
                    // its own WebException around the service call, so a failed send in one does
                    // not stop the next.
                    GeneraAseguradoDto(envioInfoSol);
                    GeneraNinoDto(envioInfoSol);
                    GeneraSolicitudDto(envioInfoSol);
                }
                
                // Reached even when a send failed inside a Genera method, because those failures
                // are caught there. Example: a timeout in EnvioNinos adds the timeout message, the
                // request send still runs, and PerformOperation returns true, leaving the failure
                // visible only as a validation error.
                result = true;
            }
            catch (WebException exWeb)
            {
                // Only WebException is caught here; other exceptions, such as a .Value read on an
                // empty nullable field in a Genera method, leave PerformOperation.
                ObtieneError(exWeb);
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Turns a WebException status into one Spanish message through AddValidationError.
        /// Statuses without a case, such as CacheEntryNotFound or RequestProhibitedByProxy, reach
        /// the default branch and add no message.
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
                // Success also adds a message, so every status with a case leaves a validation
                // entry.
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
                default:
                    break;
            }
        }
     

        /// <summary>
        /// Sends the request record, last of the three. The list on Instancia is cleared first so
        /// it holds only this record when EnvioSolicitudes runs.
        /// </summary>
        private void GeneraSolicitudDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Clear();

            var serviceBELDETORSync = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
            var ws_listSolicitudDto = new List<wsBeldetorSyncSmartClient.SolicitudDto>();
            var cm_solDto = new wsBeldetorSyncSmartClient.SolicitudDto();

            // The .Value reads require siAnio, dcFolio, the dates and iCveEstatus to be set; only
            // dFechaCancelacion is tested for null.
            cm_solDto.siAnio = solDto.siAnio.Value;
            cm_solDto.dcFolio = solDto.dcFolio.Value;
            cm_solDto.sCURPNino = solDto.sCURPNino;
            cm_solDto.dFechaEmision = solDto.dFechaEmision.Value;
            cm_solDto.dFechaProbableInscripcion = solDto.dFechaProbableInscripcion.Value;
            cm_solDto.dFechaOrientacionInicial = solDto.dFechaOrientacionInicial.Value;
            cm_solDto.sObservaciones = solDto.sObservaciones;
            cm_solDto.iCveEstatus = solDto.iCveEstatus.Value;
            cm_solDto.dFechaInscripcion = solDto.dFechaInscripcion.Value;
            cm_solDto.dFechaTramite = solDto.dFechaTramite.Value;
            cm_solDto.iIdInternet = solDto.iIdInternet;
            cm_solDto.iRedictaminacion = solDto.iRedictaminacion;
            cm_solDto.iIdPrioridad = solDto.iPrioridad;
            // A request with no cancellation date is sent with DateTime.MinValue in its place.
            cm_solDto.dFechaCancelacion = solDto.dFechaCancelacion != null ? solDto.dFechaCancelacion.Value : System.DateTime.MinValue;
            cm_solDto.iIdMedioCancelacion = solDto.iIdMedioCancelacion;
            cm_solDto.iIdMotivoCancelacion = solDto.iIdMotivoCancelacion;
            cm_solDto.iCveEstatusAlCancelar = solDto.iCveEstatusAlCancelar;
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Add(cm_solDto);

            try
            {
                // Replaces the empty list with the service's reply, whose bEjecutado and sMensaje
                // fields drive ActualizaStatusEnvioSolicitud.
                ws_listSolicitudDto = serviceBELDETORSync.EnvioSolicitudes();
            }
            catch (WebException exWeb)
            {
                // On a network failure the message is recorded and the list stays empty, so the
                // status update below loops zero times.
                ObtieneError(exWeb);
            }

             // The bool it returns is not used.
             ActualizaStatusEnvioSolicitud(ws_listSolicitudDto);
            
        }

        /// <summary>
        /// Sends the child record from solDto.Nino, which must be non-null, with the same clear,
        /// add, send and update steps as GeneraSolicitudDto.
        /// </summary>
        private void GeneraNinoDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Clear();

            var serviceBELDETORSync = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
            var cm_NinoDto = new wsBeldetorSyncSmartClient.NinoDto();
            var ws_listNinoDto = new List<wsBeldetorSyncSmartClient.NinoDto>();

            cm_NinoDto.sApellidoPaterno = solDto.Nino.sApellidoPaterno;
            cm_NinoDto.sCURPNino = solDto.Nino.sCURPNino;
            cm_NinoDto.sApellidoMaterno = solDto.Nino.sApellidoMaterno;
            cm_NinoDto.sNombre = solDto.Nino.sNombre;
            // The .Value reads require dFechaNacimiento, dFechaInscripcion, siCveEstatus and
            // iNumeroModificacion to be set.
            cm_NinoDto.dFechaNacimiento = solDto.Nino.dFechaNacimiento.Value;
            cm_NinoDto.dFechaInscripcion = solDto.Nino.dFechaInscripcion.Value;
            cm_NinoDto.sNSS = solDto.Nino.sNSS;
            cm_NinoDto.sGenero = solDto.Nino.sGenero;
            cm_NinoDto.siCveEstatus = solDto.Nino.siCveEstatus.Value;
            cm_NinoDto.iNumeroModificacion = solDto.Nino.iNumeroModificacion.Value;
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Add(cm_NinoDto);

            try
            {
                ws_listNinoDto = serviceBELDETORSync.EnvioNinos();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }

            // Runs with an empty list if EnvioNinos failed, so nothing is updated.
            ActualizaStatusEnvioNino(ws_listNinoDto);
        }

        /// <summary>
        /// Sends the insured record, first of the three in PerformOperation; solDto.Asegurado must
        /// be non-null.
        /// </summary>
        private void GeneraAseguradoDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Clear();

            var serviceBELDETORSync = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia ;
            var cm_aseguradoDto = new wsBeldetorSyncSmartClient.AseguradoDto();
            var ws_listAseguradoDto = new List<wsBeldetorSyncSmartClient.AseguradoDto>();

            cm_aseguradoDto.sApellidoPaterno = solDto.Asegurado.sApellidoPaterno;
            cm_aseguradoDto.sNSS = solDto.Asegurado.sNSS;
            cm_aseguradoDto.sApellidoMaterno = solDto.Asegurado.sApellidoMaterno;
            cm_aseguradoDto.sNombre = solDto.Asegurado.sNombre;
            cm_aseguradoDto.sCalle = solDto.Asegurado.sCalle;
            cm_aseguradoDto.sNumeroExterior = solDto.Asegurado.sNumeroExterior;
            cm_aseguradoDto.sNumeroInterior = solDto.Asegurado.sNumeroInterior;
            cm_aseguradoDto.sColonia = solDto.Asegurado.sColonia;
            cm_aseguradoDto.sCodigoPostal = solDto.Asegurado.sCodigoPostal;
            cm_aseguradoDto.sCURP = solDto.Asegurado.sCURP;
            cm_aseguradoDto.sTelefono = solDto.Asegurado.sTelefono;
            cm_aseguradoDto.sGenero = solDto.Asegurado.sGenero;
            // dFechaBajaSINDO is copied as it is, while bPuedeDarBaja and bBecario are read with
            // .Value and must have values.
            cm_aseguradoDto.dFechaBajaSINDO = solDto.Asegurado.dFechaBajaSINDO;
            cm_aseguradoDto.bPuedeDarBaja = solDto.Asegurado.bPuedeDarBaja.Value;
            cm_aseguradoDto.sAdscripcion = solDto.Asegurado.sAdscripcion;
            cm_aseguradoDto.sCorreoElectronico = solDto.Asegurado.sCorreoElectronico;
            cm_aseguradoDto.sCveEstadoCivil = solDto.Asegurado.sCveEstadoCivil;
            // The unit and relationship keys come from solDto's own sCveUnidadMedicaAux and
            // sCveParentescoAux, not from solDto.Asegurado.
            cm_aseguradoDto.sCveUnidadMedica = solDto.sCveUnidadMedicaAux;
            cm_aseguradoDto.sCveParentesco = solDto.sCveParentescoAux;
            cm_aseguradoDto.sCveDelegacion = solDto.Asegurado.sCveDelegacion;
            cm_aseguradoDto.siCveEstatus = solDto.Asegurado.siCveEstatus;
            cm_aseguradoDto.siCveMovimiento = solDto.Asegurado.siCveMovimiento;
            cm_aseguradoDto.siCveMunicipio = solDto.Asegurado.siCveMunicipio;
            cm_aseguradoDto.siCveEntidadFederativa = solDto.Asegurado.siCveEntidadFederativa;
            cm_aseguradoDto.bBecario = solDto.Asegurado.bBecario.Value;
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Add(cm_aseguradoDto);

            try
            {
                ws_listAseguradoDto = serviceBELDETORSync.EnvioAsegurados();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }

            // Runs with an empty list if EnvioAsegurados failed, so nothing is updated.
            ActualizaStatusEnvioAsegurado(ws_listAseguradoDto);
        }
        
        /// <summary>
        /// Executed entries are converted and saved through UPDATE_SOLICITUD_SYNC; others add a
        /// FatalErrorException carrying the service's sMensaje. DAO failures are caught per entry,
        /// so one bad row does not stop the rest. Example: a reply of two entries, the first
        /// executed and the second not, gives one update and one ExceptionList entry.
        /// </summary>
        private bool ActualizaStatusEnvioSolicitud(List<wsBeldetorSyncSmartClient.SolicitudDto> listSolicitudes)
        {
           bool bStatus = true;

           // Built on the command's connection and transaction, the same ones the lookup in
           // PerformOperation uses.
           var solDao = new SolicitudDao(sqlConnection, sqlTransaction);

            foreach (wsBeldetorSyncSmartClient.SolicitudDto ws_solDto in listSolicitudes)
            {
                if (ws_solDto.bEjecutado)
                {
                    /*** Actualiza la Solicitud de Inscripcion ***/
                    try
                    {
                        solDao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(ws_solDto));
                    }
                    catch (System.Exception ex){ ExceptionList.Add(new FatalErrorException(ex.Message, ex)); }
                }
                else
                {
                    ExceptionList.Add(new FatalErrorException(ws_solDto.sMensaje));
                }
            }

            // Returns true in every case; failures reach the caller only through ExceptionList.
            return bStatus;
        }

        /// <summary>
        /// Same handling as ActualizaStatusEnvioSolicitud, applied to child entries through
        /// UPDATE_NINO_SYNC.
        /// </summary>
        private bool ActualizaStatusEnvioNino(List<wsBeldetorSyncSmartClient.NinoDto> listNinos)
        {
           bool bStatus = true;

           var ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            foreach (wsBeldetorSyncSmartClient.NinoDto ws_NinoDto in listNinos)
            {
                if (ws_NinoDto.bEjecutado)
                {
                    /*** Actualiza el Nino de Inscripcion ***/
                    try
                    {
                        ninoDao.UPDATE_NINO_SYNC(ConvertToNinoDto(ws_NinoDto));
                    }
                    catch (System.Exception ex){ ExceptionList.Add(new FatalErrorException(ex.Message, ex)); }
                }
                else
                {
                    ExceptionList.Add(new FatalErrorException(ws_NinoDto.sMensaje));
                }
            }

            return bStatus;
        }
        
        /// <summary>
        /// Same handling as ActualizaStatusEnvioSolicitud, applied to insured entries through
        /// UPDATE_ASEGURADO_SYNC.
        /// </summary>
        private bool ActualizaStatusEnvioAsegurado(List<wsBeldetorSyncSmartClient.AseguradoDto> listAsegurados)
        {
           bool bStatus = true;

           var aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            foreach (wsBeldetorSyncSmartClient.AseguradoDto ws_aseguradoDto in listAsegurados)
            {
                if (ws_aseguradoDto.bEjecutado)
                {
                    /*** Actualiza el Asegurado de Inscripcion ***/
                    try
                    {
                        aseguradoDao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(ws_aseguradoDto));  
                    }
                    catch (System.Exception ex){ ExceptionList.Add(new FatalErrorException(ex.Message, ex)); }
                }
                else
                {
                    ExceptionList.Add(new FatalErrorException(ws_aseguradoDto.sMensaje));
                }
            }

            return bStatus;
        }
        
        
        /// <summary>
        /// Maps one returned request to the local DTO passed to UPDATE_SOLICITUD_SYNC.
        /// </summary>
        private BELDETOR.Dto.SolicitudDto ConvertToSolicitudDto(wsBeldetorSyncSmartClient.SolicitudDto dtows)
        {
            var dto = new BELDETOR.Dto.SolicitudDto();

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
            // Always true here, since only entries with bEjecutado set are converted.
            dto.bEnviar = dtows.bEjecutado;
            dto.iIdInternet = dtows.iIdInternet;
            dto.iRedictaminacion = dtows.iRedictaminacion;

            return dto;
        }

        /// <summary>
        /// Copies the returned child fields one to one into a local NinoDto for UPDATE_NINO_SYNC.
        /// </summary>
        private BELDETOR.Dto.NinoDto ConvertToNinoDto(wsBeldetorSyncSmartClient.NinoDto dtows)
        {
            var dto = new BELDETOR.Dto.NinoDto();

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

        private BELDETOR.Dto.AseguradoDto ConvertToAseguradoDto(wsBeldetorSyncSmartClient.AseguradoDto dtows)
        {
            var dto = new BELDETOR.Dto.AseguradoDto();

            dto.sApellidoPaterno = dtows.sApellidoPaterno;
            dto.sNSS = dtows.sNSS;
            dto.sApellidoMaterno = dtows.sApellidoMaterno;
            dto.sNombre = dtows.sNombre;
            dto.sCalle = dtows.sCalle;
            dto.sNumeroExterior= dtows.sNumeroExterior;
            dto.sNumeroInterior=dtows.sNumeroInterior;
            dto.sColonia=dtows.sColonia;
            dto.sCodigoPostal=dtows.sCodigoPostal;
            dto.sCURP=dtows.sCURP;
            dto.sTelefono=dtows.sTelefono;
            dto.sGenero = dtows.sGenero;
            dto.dFechaBajaSINDO = dtows.dFechaBajaSINDO;
            dto.bPuedeDarBaja = dtows.bPuedeDarBaja;
            dto.sAdscripcion = dtows.sAdscripcion;
            dto.sCorreoElectronico = dtows.sCorreoElectronico;
            dto.sCveEstadoCivil = dtows.sCveEstadoCivil;
            // These two keys come from the reply's own fields, while the outgoing copy in
            // GeneraAseguradoDto took them from the Aux fields.
            dto.sCveUnidadMedica = dtows.sCveUnidadMedica;
            dto.sCveParentesco = dtows.sCveParentesco;
            dto.sCveDelegacion = dtows.sCveDelegacion;
            dto.siCveEstatus = dtows.siCveEstatus;
            dto.siCveMovimiento = dtows.siCveMovimiento;
            dto.siCveMunicipio = dtows.siCveMunicipio;
            dto.siCveEntidadFederativa = dtows.siCveEntidadFederativa;
            dto.bBecario = dtows.bBecario;

            return dto;
        }

        }
}
