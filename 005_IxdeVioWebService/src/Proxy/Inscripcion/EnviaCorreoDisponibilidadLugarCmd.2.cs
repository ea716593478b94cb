/*
 * Sends availability notice emails and syncs the related records for a list of enrollment
 * requests. For each request it loads the combined request, child, insured-person and employer
 * data, works out the child's room, and serializes these into a JSON payload. It registers that
 * payload as an email log entry with the enrollment server, then pushes the insured person, the
 * child and the request to the sync server through the shared EnvioInformacion singleton.
 * Per-record replies from each push drive the local sync-status updates. A static lock covers the
 * whole loop, because the singleton's URL and data lists are shared state that each push clears
 * and refills.
 */
using System;
using System.Net;
using System.Collections.Generic;
using BELDETOR.Command;
using BELDETOR.Framework.Name;
using BELDETOR.Framework.Command;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Bussiness;
using BELDETOR.Framework.Management;
using BELDETOR.Dto;
using BELDETOR.Dao;
using IxdeVio.Web.Service.Proxy.Sincronizacion;
using BELDETOR.Dao.Inscripcion;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.Inscripcion;
using IxdeVio.Web.Service.wsInscripcion;
using IxdeVio.Web.Service.Proxy.EncuestaBajas;
using Newtonsoft.Json;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Command built on AbstractCmd; sqlConnection, sqlTransaction, bIsEncrypted,
    /// AddValidationError and ExceptionList all come from the base class, and the overrides below
    /// supply the hooks it calls.
    /// </summary>
    public class EnviaCorreoDisponibilidadLugarCmd : AbstractCmd
    {

        #region Variables


        /// <summary>
        /// Requests to process, replaced by the constructor argument; a null list makes the foreach
        /// in PerformOperation throw NullReferenceException, which the WebException catch there
        /// does not handle.
        /// </summary>
        List<BELDETOR.Dto.SolicitudDto> listSolicitudDto = new List<BELDETOR.Dto.SolicitudDto>();
        /// <summary>
        /// Sync server address, written onto the shared EnvioInformacion singleton inside the lock
        /// before any record is pushed.
        /// </summary>
        string strServer = "";
        /// <summary>
        /// Static, so one lock is shared by every instance of this command; it serializes only
        /// these commands, not other users of the same singletons.
        /// </summary>
        private static readonly object SyncLock = new object();

        #endregion

        #region Constructores
        public EnviaCorreoDisponibilidadLugarCmd(List<BELDETOR.Dto.SolicitudDto> listdto, string AddressServBELDETORSync)
        {
            listSolicitudDto = listdto;
            // Inherited flag set for every instance of this command; what it changes is decided by
            // the base class.
            bIsEncrypted = true;
            strServer = AddressServBELDETORSync;
        }
        #endregion


        #region Métodos de la Clase Abstracta
        /// <summary>
        /// Fixed command name reported to the base class.
        /// </summary>
        protected override String GetName()
        {
            return "EnviaCorreoDisponibilidadLugarCmd";
        }

        /// <summary>
        /// The command exposes no argument text.
        /// </summary>
        protected override String GetArgumentString()
        {
            return string.Empty;
        }

        /// <summary>
        /// Reports the command as non-transactional; the DAOs below are still built with whatever
        /// sqlTransaction the base class holds.
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }


        /// <summary>
        /// No input checks, so an empty list is accepted and simply yields false from
        /// PerformOperation.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }



        /// <summary>
        /// Returns the result of the last email-log registration only, since bResult is overwritten
        /// on each request; for three requests whose registrations return true, true, false the
        /// command returns false. An empty list, or one where no request has data, returns false.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResult = false;

            try
            {

                DescargaSol descargaSol = DescargaSol.Instancia;
                BELDETOR.Dto.SolicitudDto solDto = new BELDETOR.Dto.SolicitudDto();
                // Reassigned for each request by the DAO lookup below.
                BELDETOR.Dto.WebServices.EnvioExamenMedicoSolicitudMailDto solExaDto = new BELDETOR.Dto.WebServices.EnvioExamenMedicoSolicitudMailDto();
                // One instance reused across all iterations; each of its fields is overwritten
                // before every room lookup, so nothing leaks from the previous request.
                BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto salaDtoNino = new BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto();
                BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto salaDtoResult = new BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto();
                IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion envioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
                // The lock is held for the entire loop, including every network call, so a slow
                // server blocks other instances of this command until all requests are done.
                lock (SyncLock)
                {
                // The URL must be set before the Genera* methods below call the singleton's send
                // methods.
                envioInformacion.UrlServer = this.strServer;
                // Both DAOs share the base class connection and transaction with the status-update
                // DAOs used later.
                SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
                BELDETOR.Dao.SalaNinoDao salaDao = new BELDETOR.Dao.SalaNinoDao(sqlConnection, sqlTransaction);
                List<IxdeVio.Web.Service.wsInscripcion.SolicitudDto> listSendSol = new List<wsInscripcion.SolicitudDto>();
                IxdeVio.Web.Service.wsInscripcion.EnvioCorreoBitacoraDto envioCorreoBitacoraDto = new IxdeVio.Web.Service.wsInscripcion.EnvioCorreoBitacoraDto();
                foreach (BELDETOR.Dto.SolicitudDto dto in listSolicitudDto)
                {

                    // Loads the combined data for one request; a null result skips the request
                    // entirely, so no email entry is registered and no records are synced for it.
                    solExaDto = solDao.GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(dto);

                    if (solExaDto != null)
                    {

                        IxdeVio.Web.Service.wsInscripcion.SolicitudDto solDtoToSend = new IxdeVio.Web.Service.wsInscripcion.SolicitudDto();
                        // A fresh log entry for each request so no field carries over from the
                        // previous one.
                        envioCorreoBitacoraDto = new IxdeVio.Web.Service.wsInscripcion.EnvioCorreoBitacoraDto();
                        envioCorreoBitacoraDto.cCveDelegacion = Constants.gsCveDelegacion;
                        envioCorreoBitacoraDto.cCveEsquema = Constants.gsCveEsquema;
                        envioCorreoBitacoraDto.cCveLocalidad = Constants.gsCveLocalidad;
                        envioCorreoBitacoraDto.cCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        // The email goes to the insured person's address, not to the unit's.
                        envioCorreoBitacoraDto.cDestinatario = solExaDto.Asegurado.sCorreoElectronico;
                        // Local server time marks reception; the send date stays null and the
                        // attempt count starts at 0.
                        envioCorreoBitacoraDto.dFechaRecepcion = System.DateTime.Now;
                        envioCorreoBitacoraDto.iIntentosEnvio = 0;
                        envioCorreoBitacoraDto.dFechaEnvio = null;
                        // Catalog ids 1 and 9 are fixed here and used as they stand.
                        envioCorreoBitacoraDto.iIdEnvioCorreoCatEstatus = 1;
                        envioCorreoBitacoraDto.iIdEnvioCorreoCatTipoCorreo = 9;

                        // Room lookup input uses the local delegation and unit constants plus the
                        // child's birth date and CURP.
                        salaDtoNino.sCveDelegacion = Constants.gsCveDelegacion;
                        salaDtoNino.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        // Value throws InvalidOperationException when the birth date is null, and
                        // nothing in this method catches it.
                        salaDtoNino.dFechaNacimiento = solExaDto.Nino.dFechaNacimiento.Value;
                        salaDtoNino.sCURPNino = solExaDto.Nino.sCURPNino;   

                        // The resulting room supplies the number and name placed in the payload; a
                        // null result would throw when those fields are read.
                        salaDtoResult = salaDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaDtoNino);

                        // Anonymous object whose member names become the JSON keys, so renaming or
                        // regrouping a member changes the payload the receiving side parses. Every
                        // Trim call below throws NullReferenceException on a null string, aborting
                        // the whole loop rather than just this request.
                        var datoEnviar = new {
                            dFechaEmision = solExaDto.dFechaEmision,
                            dFechaTramite = solExaDto.dFechaTramite,
                            infoSol = new {
                                siAnio = solExaDto.siAnio,
                                dcFolio = solExaDto.dcFolio,
                                cCveEsquema = Constants.gsCveEsquema,
                                cCveDelegacion = Constants.gsCveDelegacion,
                                cCveLocalidad = Constants.gsCveLocalidad,
                                cCveNumeroUnidad = Constants.gsCveNumeroUnidad
                            },
                            infoInternet = new
                            {
                                sFolioInternet = solExaDto.sFolioInternet
                            },
                            infoUnidad = new
                            {
                                sNombre = solExaDto.UnidadDto.sNombre.Trim(),
                                sCorreoElectronico = solExaDto.UnidadDto.sCorreoElectronico,
                                sTelefono = solExaDto.UnidadDto.sTelefono,
                                infoClinica = new
                                {
                                    sCveUnidadMedica = solExaDto.Asegurado.sCveUnidadMedica.Trim()
                                }
                            },
                            infoNino = new
                            {
                                sNombres = solExaDto.Nino.sNombre.Trim(),
                                sPApellido = solExaDto.Nino.sApellidoPaterno.Trim(),
                                sSApellido = solExaDto.Nino.sApellidoMaterno.Trim(),
                                sCURP = solExaDto.Nino.sCURPNino,
                                dFechaNacimiento = solExaDto.Nino.dFechaNacimiento.Value,
                                sGenero = solExaDto.Nino.sGenero,
                                listSala = new List<object>()
                            {
                                new {
                                    // listSala always holds exactly one room, the one computed
                                    // just above.
                                    infoSala = new {
                                        sNumSala = salaDtoResult.sCveNumeroSala,
                                        sNombre = salaDtoResult.sDescripcion.Trim()
                                    }
                                }
                            },
                                infoAsegurado = new {
                                    sNSS = solExaDto.Asegurado.sNSS,
                                    sPNombre = solExaDto.Asegurado.sNombre.Trim(),
                                    sPApellido = solExaDto.Asegurado.sApellidoPaterno.Trim(),
                                    sMApellido = solExaDto.Asegurado.sApellidoMaterno.Trim(),
                                    sCURP = solExaDto.Asegurado.sCURP,
                                    sClaveParentesco = solExaDto.Asegurado.sCveParentesco,
                                    sCalle = solExaDto.Asegurado.sCalle,
                                    sNumeroExterior = solExaDto.Asegurado.sNumeroExterior,
                                    sNumeroInterior = solExaDto.Asegurado.sNumeroInterior,
                                    sColonia = solExaDto.Asegurado.sColonia,
                                    infoCiudad = new {
                                        sNombre = solExaDto.sCiudadAsegurado.Trim()
                                    },
                                    infoEntidad = new {
                                            sNombre = solExaDto.sEntidadFederativaAsegurado.Trim()
                                    },
                                    sCodigoPostal = solExaDto.Asegurado.sCodigoPostal,
                                    sTelefono = solExaDto.Asegurado.sTelefono,
                                    infoClinica = new {
                                        sCveUnidadMedica = solExaDto.Asegurado.sCveUnidadMedica.Trim()
                                    },
                                    sGenero = solExaDto.Asegurado.sGenero,
                                    sFechaBajaSINDO = solExaDto.Asegurado.dFechaBajaSINDO,
                                    bPuedeDarBaja = solExaDto.Asegurado.bPuedeDarBaja.Value,
                                    sAsegAdscripcion = solExaDto.Asegurado.sAdscripcion.Trim(),
                                    sCveEstadoCivil = solExaDto.Asegurado.sCveEstadoCivil,
                                    sCveDelegacion = solExaDto.Asegurado.sCveDelegacion,
                                    iCveEstatus = solExaDto.Asegurado.siCveEstatus,
                                    iCveMovimiento = solExaDto.Asegurado.siCveMovimiento,
                                    iCveMunicipio = solExaDto.Asegurado.siCveMunicipio,
                                    iCveEntidadFederativa = solExaDto.Asegurado.siCveEntidadFederativa,
                                    iTipoTutor = solExaDto.Asegurado.iIdCatTipoTutor,
                                    listAsegPatrones = new List<object>()
                                    {
                                        new
                                        {
                                            // listAsegPatrones always holds exactly one employer,
                                            // taken from the request's Empresa record; city and
                                            // state names come from the request-level fields, not
                                            // from Empresa.
                                            sMatricula          = solExaDto.Empresa.sMatricula,
                                            sRazonSocial        = solExaDto.Empresa.sRazonSocial,
                                            sRegistroPatronal   = solExaDto.Empresa.sRegistroPatronal,
                                            sCalle              = solExaDto.Empresa.sCalle,
                                            sNumeroExterior     = solExaDto.Empresa.sNumeroExterior,
                                            sNumeroInterior     = solExaDto.Empresa.sNumeroInterior,
                                            sColonia            = solExaDto.Empresa.sColonia,
                                            infoCiudad          = new { sNombre = solExaDto.sCiudadEmpresa.Trim() },
                                            infoEntidad         = new { sNombre = solExaDto.sEntidadFederativaEmpresa.Trim() },
                                            sCodigoPostal       = solExaDto.Empresa.sCodigoPostal,
                                            sTelefono           = solExaDto.Empresa.sTelefono,
                                            cNoExt              = solExaDto.Empresa.sExts.Trim()
                                        }
                                    }
                                }
                            }
                        };
                        // Json.NET with default settings, so null values are written as null and
                        // DateTime values in ISO 8601 form.
                        envioCorreoBitacoraDto.cJson = JsonConvert.SerializeObject(datoEnviar);
                        // Cleared explicitly since no send has been tried yet.
                        envioCorreoBitacoraDto.cErrorEnvio = null;

                        // Singleton shared across calls; the entry is assigned to it before
                        // registration, so the two steps must stay in this order.
                        EnvioCorreoBitacora envioCorreoBitacora = EnvioCorreoBitacora.Instancia;
                        envioCorreoBitacora.EnvioCorreoBitacoraDto = envioCorreoBitacoraDto;
                        // Registers against Constants.gsServerInscripcion, a different server from
                        // strServer used for the record sync.
                        bResult = envioCorreoBitacora.RegistrarEnvioCorreoBitacoraDto(Constants.gsServerInscripcion);

                        // Runs whatever the registration result, in the order insured person,
                        // child, request; each call clears, refills and sends its own list on the
                        // singleton and handles its own WebExceptions.
                        GeneraAseguradoDto(solExaDto);
                        GeneraNinoDto(solExaDto);
                        GeneraSolicitudDto(solExaDto);

                    }
                }
                }
                // Reached after the whole loop, so the value is the last registration's result.
                return bResult;

            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                bResult = false;
            }

            return bResult;

        }

        /// <summary>
        /// Turns a WebException status into a Spanish validation message on the base class;
        /// statuses without a case fall to default and add no message at all.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
            switch (exWeb.Status)
            {
                case WebExceptionStatus.ConnectFailure:
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed:
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure:
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded:
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case WebExceptionStatus.NameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case WebExceptionStatus.Pending:
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case WebExceptionStatus.PipelineFailure:
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case WebExceptionStatus.ProtocolError:
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case WebExceptionStatus.ProxyNameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case WebExceptionStatus.ReceiveFailure:
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case WebExceptionStatus.RequestCanceled:
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case WebExceptionStatus.SecureChannelFailure:
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case WebExceptionStatus.SendFailure:
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case WebExceptionStatus.ServerProtocolViolation:
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                case WebExceptionStatus.Success:
                    this.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case WebExceptionStatus.Timeout:
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case WebExceptionStatus.TrustFailure:
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case WebExceptionStatus.UnknownError:
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
                default:
                    break;

            }
        }


        /// <summary>
        /// Sends one request record to the sync server and marks the local copy as synced. Each
        /// Value read throws InvalidOperationException if that nullable field is empty.
        /// </summary>
        private void GeneraSolicitudDto(BELDETOR.Dto.WebServices.EnvioExamenMedicoSolicitudMailDto solDto)
        {
            // Clearing first makes the send carry only this request; without it, records added in
            // earlier iterations would be sent again.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Clear();
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion envioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
            // Starts empty, so if the send throws the status update below loops over nothing.
            List<IxdeVio.Web.Service.wsBeldetorSyncSmartClient.SolicitudDto> listSendSolC = new List<IxdeVio.Web.Service.wsBeldetorSyncSmartClient.SolicitudDto>();
            IxdeVio.Web.Service.wsBeldetorSyncSmartClient.SolicitudDto dtows = new IxdeVio.Web.Service.wsBeldetorSyncSmartClient.SolicitudDto();

            dtows.siAnio = solDto.siAnio.Value;
            dtows.dcFolio = solDto.dcFolio.Value;
            dtows.sCURPNino = solDto.sCURPNino;
            dtows.dFechaEmision = solDto.dFechaEmision.Value;
            dtows.dFechaProbableInscripcion = solDto.dFechaProbableInscripcion.Value;
            dtows.dFechaOrientacionInicial = solDto.dFechaOrientacionInicial.Value;
            dtows.sObservaciones = solDto.sObservaciones;
            dtows.iCveEstatus = solDto.iCveEstatus.Value;
            dtows.dFechaInscripcion = solDto.dFechaInscripcion.Value;
            dtows.dFechaTramite = solDto.dFechaTramite.Value;
            dtows.iIdInternet = solDto.iIdInternet;
            dtows.iRedictaminacion = solDto.iRedictaminacion;
            dtows.iIdPrioridad = solDto.iPrioridad;
            dtows.iIdMedioCancelacion = solDto.iIdMedioCancelacion;
            dtows.iIdMotivoCancelacion = solDto.iIdMotivoCancelacion;
            dtows.iCveEstatusAlCancelar = solDto.iCveEstatusAlCancelar;
            dtows.bDiscapacidad = solDto.bDiscapacidad;

            // The single record is placed on the shared singleton that EnvioSolicitudes reads
            // from.
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosSolicitud.Add(dtows);

            try
            {
                // The reply lists one status per record sent, each with bEjecutado and sMensaje.
                listSendSolC = envioInformacion.EnvioSolicitudes();
            }
            catch (System.Net.WebException exWeb)
            {
                // The failure is reported as a validation message and the loop of PerformOperation
                // moves on to the next request.
                ObtieneError(exWeb);
            }

            // Called even after a failed send; with the empty list it does nothing, while a null
            // reply would make its foreach throw.
            ActualizaStatusEnvioSolicitud(listSendSolC);
        }

        /// <summary>
        /// Same clear, add one, send and update sequence as the request sync, applied to the child
        /// record from the request data.
        /// </summary>
        private void GeneraNinoDto(BELDETOR.Dto.WebServices.EnvioExamenMedicoSolicitudMailDto solDto)
        {
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Clear();
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion envioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
            IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto dtows = new IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto();
            List<IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto> listSendNinoC = new List<IxdeVio.Web.Service.wsBeldetorSyncSmartClient.NinoDto>();

            dtows.sApellidoPaterno = solDto.Nino.sApellidoPaterno;
            dtows.sCURPNino = solDto.Nino.sCURPNino;
            dtows.sApellidoMaterno = solDto.Nino.sApellidoMaterno;
            dtows.sNombre = solDto.Nino.sNombre;
            // Both birth and enrollment dates are required here, since Value throws on null.
            dtows.dFechaNacimiento = solDto.Nino.dFechaNacimiento.Value;
            dtows.dFechaInscripcion = solDto.Nino.dFechaInscripcion.Value;
            dtows.sNSS = solDto.Nino.sNSS;
            dtows.sGenero = solDto.Nino.sGenero;
            dtows.siCveEstatus = solDto.Nino.siCveEstatus.Value;
            dtows.iNumeroModificacion = solDto.Nino.iNumeroModificacion.Value;

            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosNinos.Add(dtows);

            try
            {
                // If this throws, listSendNinoC keeps the empty list created above.
                listSendNinoC = envioInformacion.EnvioNinos();
            }
            catch (System.Net.WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            ActualizaStatusEnvioNino(listSendNinoC);
        }

        /// <summary>
        /// Same clear, add one, send and update sequence, applied to the insured person's record.
        /// </summary>
        private void GeneraAseguradoDto(BELDETOR.Dto.WebServices.EnvioExamenMedicoSolicitudMailDto solDto)
        {
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Clear();
            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion envioInformacion = IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia;
            IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AseguradoDto dtows = new IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AseguradoDto();
            List<IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AseguradoDto> listSendAseguradoC = new List<IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AseguradoDto>();

            dtows.sApellidoPaterno = solDto.Asegurado.sApellidoPaterno;
            dtows.sNSS = solDto.Asegurado.sNSS;
            dtows.sApellidoMaterno = solDto.Asegurado.sApellidoMaterno;
            dtows.sNombre = solDto.Asegurado.sNombre;
            dtows.sCalle = solDto.Asegurado.sCalle;
            dtows.sNumeroExterior = solDto.Asegurado.sNumeroExterior;
            dtows.sNumeroInterior = solDto.Asegurado.sNumeroInterior;
            dtows.sColonia = solDto.Asegurado.sColonia;
            dtows.sCodigoPostal = solDto.Asegurado.sCodigoPostal;
            dtows.sCURP = solDto.Asegurado.sCURP;
            dtows.sTelefono = solDto.Asegurado.sTelefono;
            dtows.sGenero = solDto.Asegurado.sGenero;
            dtows.dFechaBajaSINDO = solDto.Asegurado.dFechaBajaSINDO;
            // Value throws InvalidOperationException when bPuedeDarBaja is null.
            dtows.bPuedeDarBaja = solDto.Asegurado.bPuedeDarBaja.Value;
            dtows.sAdscripcion = solDto.Asegurado.sAdscripcion;
            dtows.sCorreoElectronico = solDto.Asegurado.sCorreoElectronico;
            dtows.sCveEstadoCivil = solDto.Asegurado.sCveEstadoCivil;
            // Medical unit and kinship come from the request's Aux fields, unlike the JSON
            // payload, which reads them from Asegurado.
            dtows.sCveUnidadMedica = solDto.sCveUnidadMedicaAux;
            dtows.sCveParentesco = solDto.sCveParentescoAux;
            dtows.sCveDelegacion = solDto.Asegurado.sCveDelegacion;
            dtows.siCveEstatus = solDto.Asegurado.siCveEstatus;
            dtows.siCveMovimiento = solDto.Asegurado.siCveMovimiento;
            dtows.siCveMunicipio = solDto.Asegurado.siCveMunicipio;
            dtows.siCveEntidadFederativa = solDto.Asegurado.siCveEntidadFederativa;
            dtows.iIdCatTipoTutor = solDto.Asegurado.iIdCatTipoTutor;

            IxdeVio.Web.Service.Proxy.Sincronizacion.EnvioInformacion.Instancia.DatosAsegurado.Add(dtows);

            try
            {
                // If this throws, listSendAseguradoC keeps the empty list created above.
                listSendAseguradoC = envioInformacion.EnvioAsegurados();
            }
            catch (System.Net.WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            ActualizaStatusEnvioAsegurado(listSendAseguradoC);
        }

        /// <summary>
        /// For each record in the reply, a confirmed one is written back through
        /// UPDATE_SOLICITUD_SYNC and a rejected one adds the server's sMensaje to ExceptionList. A
        /// database error is caught per record, so one failure does not stop the rest; bResult
        /// never changes, so the method returns true.
        /// </summary>
        private bool ActualizaStatusEnvioSolicitud(List<wsBeldetorSyncSmartClient.SolicitudDto> listSolicitudes)
        {
            bool bResult = true;
            BELDETOR.Dao.Inscripcion.SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);

            foreach (wsBeldetorSyncSmartClient.SolicitudDto dto in listSolicitudes)
            {
                // bEjecutado is the server's confirmation that this record was accepted.
                if (dto.bEjecutado)
                {
                    try
                    {
                        solDao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(dto));
                    }
                    catch (Exception exDelete)
                    {
                        // Only the exception message is kept; the original exception and its stack
                        // trace are dropped.
                        base.ExceptionList.Add(new AbstractException(exDelete.Message));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }

        /// <summary>
        /// Same confirm-or-record loop as the request version, writing confirmed children through
        /// UPDATE_NINO_SYNC.
        /// </summary>
        private bool ActualizaStatusEnvioNino(List<wsBeldetorSyncSmartClient.NinoDto> listNinos)
        {
            bool bResult = true;
            BELDETOR.Dao.NinoDao ninoDao = new BELDETOR.Dao.NinoDao(sqlConnection, sqlTransaction);

            foreach (wsBeldetorSyncSmartClient.NinoDto dto in listNinos)
            {
                if (dto.bEjecutado)
                {
                    try
                    {
                        ninoDao.UPDATE_NINO_SYNC(ConvertToNinoDto(dto));
                    }
                    catch (Exception ex)
                    {
                        base.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }

        /// <summary>
        /// Same confirm-or-record loop, writing confirmed insured persons through
        /// UPDATE_ASEGURADO_SYNC.
        /// </summary>
        private bool ActualizaStatusEnvioAsegurado(List<wsBeldetorSyncSmartClient.AseguradoDto> listAsegurados)
        {
            bool bResult = true;
            BELDETOR.Dao.AseguradoDao aseguradoDao = new BELDETOR.Dao.AseguradoDao(sqlConnection, sqlTransaction);

            foreach (wsBeldetorSyncSmartClient.AseguradoDto dto in listAsegurados)
            {
                if (dto.bEjecutado)
                {
                    try
                    {
                        aseguradoDao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(dto));
                    }
                    catch(Exception exDelete)
                    {
                        base.ExceptionList.Add(new AbstractException(exDelete.Message));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }

        #endregion

        #region Metodos Comunes

        /// <summary>
        /// Copies the server's reply back into a local DTO for the sync update; priority,
        /// cancellation ids and the disability flag are not copied, so they never reach
        /// UPDATE_SOLICITUD_SYNC.
        /// </summary>
        private BELDETOR.Dto.SolicitudDto ConvertToSolicitudDto(wsBeldetorSyncSmartClient.SolicitudDto dtows)
        {
            BELDETOR.Dto.SolicitudDto solDto = new BELDETOR.Dto.SolicitudDto();
            
            solDto.siAnio                       = dtows.siAnio;
            solDto.dcFolio                      = dtows.dcFolio;
            solDto.sCURPNino                    = dtows.sCURPNino;
            solDto.dFechaEmision                = dtows.dFechaEmision;
            solDto.dFechaProbableInscripcion    = dtows.dFechaProbableInscripcion;
            solDto.dFechaOrientacionInicial     = dtows.dFechaOrientacionInicial;
            solDto.sObservaciones               = dtows.sObservaciones;
            solDto.iCveEstatus                  = dtows.iCveEstatus;
            solDto.dFechaInscripcion            = dtows.dFechaInscripcion;
            solDto.dFechaTramite                = dtows.dFechaTramite;
            // The local bEnviar flag takes the server's bEjecutado, which is true here, since only
            // confirmed records are converted.
            solDto.bEnviar                      = dtows.bEjecutado;
            solDto.iIdInternet                  = dtows.iIdInternet;
            solDto.iRedictaminacion             = dtows.iRedictaminacion;

            return solDto;
        }

        /// <summary>
        /// Field-for-field copy of the child reply into the local DTO passed to UPDATE_NINO_SYNC.
        /// </summary>
        private BELDETOR.Dto.NinoDto ConvertToNinoDto(wsBeldetorSyncSmartClient.NinoDto dtows)
        {
            BELDETOR.Dto.NinoDto ninoDto = new BELDETOR.Dto.NinoDto();
            ninoDto.sApellidoPaterno        = dtows.sApellidoPaterno;
            ninoDto.sCURPNino               = dtows.sCURPNino;
            ninoDto.sApellidoMaterno        = dtows.sApellidoMaterno;
            ninoDto.sNombre                 = dtows.sNombre;
            ninoDto.dFechaNacimiento        = dtows.dFechaNacimiento;
            ninoDto.dFechaInscripcion       = dtows.dFechaInscripcion;
            ninoDto.sNSS                    = dtows.sNSS;
            ninoDto.sGenero                 = dtows.sGenero;
            ninoDto.siCveEstatus            = dtows.siCveEstatus;
            ninoDto.iNumeroModificacion     = dtows.iNumeroModificacion;
            return ninoDto;
        }

        /// <summary>
        /// Field-for-field copy of the insured-person reply, including the unit and kinship ids
        /// that were sent from the Aux fields.
        /// </summary>
        private BELDETOR.Dto.AseguradoDto ConvertToAseguradoDto(wsBeldetorSyncSmartClient.AseguradoDto dtows)
        {
            BELDETOR.Dto.AseguradoDto asegDto = new BELDETOR.Dto.AseguradoDto();
            asegDto.sApellidoPaterno        = dtows.sApellidoPaterno;
            asegDto.sNSS                    = dtows.sNSS;
            asegDto.sApellidoMaterno        = dtows.sApellidoMaterno;
            asegDto.sNombre                 = dtows.sNombre;
            asegDto.sCalle                  = dtows.sCalle;
            asegDto.sNumeroExterior         = dtows.sNumeroExterior;
            asegDto.sNumeroInterior         = dtows.sNumeroInterior;
            asegDto.sColonia                = dtows.sColonia;
            asegDto.sCodigoPostal           = dtows.sCodigoPostal;
            asegDto.sCURP                   = dtows.sCURP;
            asegDto.sTelefono               = dtows.sTelefono;
            asegDto.sGenero                 = dtows.sGenero;
            asegDto.dFechaBajaSINDO         = dtows.dFechaBajaSINDO;
            asegDto.bPuedeDarBaja           = dtows.bPuedeDarBaja;
            asegDto.sAdscripcion            = dtows.sAdscripcion;
            asegDto.sCorreoElectronico      = dtows.sCorreoElectronico;
            asegDto.sCveEstadoCivil         = dtows.sCveEstadoCivil;
            asegDto.sCveUnidadMedica        = dtows.sCveUnidadMedica;
            asegDto.sCveParentesco          = dtows.sCveParentesco;
            asegDto.sCveDelegacion          = dtows.sCveDelegacion;
            asegDto.siCveEstatus            = dtows.siCveEstatus;
            asegDto.siCveMovimiento         = dtows.siCveMovimiento;
            asegDto.siCveMunicipio          = dtows.siCveMunicipio;
            asegDto.siCveEntidadFederativa  = dtows.siCveEntidadFederativa;
            asegDto.iIdCatTipoTutor = dtows.iIdCatTipoTutor;


            return asegDto;
        }

        #endregion
    }
}
