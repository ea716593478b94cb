/*
 * Downloads pending enrollment applications from the inscription server, saves each one locally
 * along with the current application passed to the constructor, and confirms back to the server
 * the ones that were saved or already present. PerformOperation fetches the array through the
 * DescargaSol singleton. GuardaSolicitudes maps each item into local application, child, insured
 * and employer DTOs and saves them through GuardaExpediente, while EvaluaSolDescargaExist skips
 * items already on record. Results build up in two list fields that callers read afterwards
 * through GetListaCorrectas and GetListaErroneas. Network failures become validation messages
 * through ObtieneError.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using System.Net;

using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework.Util;
using BELDETOR.Command;
using BELDETOR.Dto;
using BELDETOR.Command.Inscripcion;


namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// One instance handles one download, since its result lists are fields that are only ever
    /// added to and never cleared.
    /// </summary>
    public class DescargaSolicitudesCmd : AbstractCmd
    {
        /// <summary>
        /// Current application data from the caller; the constructor replaces these initial
        /// instances. GuardaSolicitudes saves this set once, at the point where its priority falls
        /// among the downloaded items.
        /// </summary>
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private SolicitudDto solicitudDto = new SolicitudDto();
        /// <summary>
        /// Web service DTOs that were saved or already existed locally; PerformOperation sends
        /// exactly this list back through ConfirmaDescarga.
        /// </summary>
        private List<wsInscripcion.SolicitudDto> solicitudesCorrectas = new List<wsInscripcion.SolicitudDto>();
        /// <summary>
        /// Local DTOs whose save failed, which can include the current application's own DTO when
        /// saving it fails in the greater-priority branch.
        /// </summary>
        private List<SolicitudDto> solicitudesIncorrectas = new List<SolicitudDto>();

        public DescargaSolicitudesCmd(AseguradoDto asegDto, NinoDto ninDto, EmpresaAseguradoDto empAseguradoDto, SolicitudDto solDto)
        { 
            aseguradoDto = asegDto;
            ninoDto = ninDto;
            empAsegDto = empAseguradoDto;
            solicitudDto = solDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DescargaSolicitudesCmd";
        }

        protected override string GetArgumentString()
        {
            return string.Empty;
        }

        /// <summary>
        /// EvaluaSolDescargaExist works on the sqlConnection and sqlTransaction fields of the base
        /// command.
        /// </summary>
        protected override bool IsTransactional() { return true; }


        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true once the downloads are stored and confirmed. Only a WebException is caught
        /// and turned into a message with a false result, so any other exception leaves the method,
        /// including one from parsing or Substring inside GuardaSolicitudes.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool regresa = false;
            DescargaSol lstDescMovDto;
            try
            {
                lstDescMovDto = DescargaSol.Instancia;
                // The list that GuardaSolicitudes returns is ignored here; outcomes are read from
                // the two list fields instead.
                GuardaSolicitudes(lstDescMovDto.Descarga(Constants.gsServerInscripcion));

                // Confirmation is skipped when nothing was saved or found, for example when the
                // server returned an empty array.
                if (solicitudesCorrectas.Count > 0)
                {
                    // Only the correct list is sent, so failed items are left out of the
                    // confirmation.
                    lstDescMovDto.ConfirmaDescarga(Constants.gsServerInscripcion, this.solicitudesCorrectas);
                }

                return true;
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                
                regresa = false;
            }


            return regresa;
        }

        /// <summary>
        /// Translates the WebException status into one Spanish validation error through
        /// AddValidationError. A status with no case here adds no message, so the command returns
        /// false without an explanation.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
            switch (exWeb.Status)
            {
                case WebExceptionStatus.ConnectFailure: AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed: AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure: AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded: AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case WebExceptionStatus.NameResolutionFailure: AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case WebExceptionStatus.Pending: AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case WebExceptionStatus.PipelineFailure: AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case WebExceptionStatus.ProtocolError: AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case WebExceptionStatus.ProxyNameResolutionFailure: AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case WebExceptionStatus.ReceiveFailure: AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case WebExceptionStatus.RequestCanceled: AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case WebExceptionStatus.SecureChannelFailure: AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case WebExceptionStatus.SendFailure: AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case WebExceptionStatus.ServerProtocolViolation: AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                case WebExceptionStatus.Success: AddValidationError("No se ha encontrado ningún error.");
                    break;
                case WebExceptionStatus.Timeout: AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case WebExceptionStatus.TrustFailure: AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case WebExceptionStatus.UnknownError: AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            }
        }

        /// <summary>
        /// Both getters return the list fields themselves, so they show whatever PerformOperation
        /// added, and callers can change them.
        /// </summary>
        public List<SolicitudDto> GetListaErroneas()
        {
            return this.solicitudesIncorrectas;
        }

        public List<wsInscripcion.SolicitudDto> GetListaCorrectas()
        {
            return this.solicitudesCorrectas;
        }

        /// <summary>
        /// Saves the downloaded items in array order and slots the current application in once, by
        /// comparing each item's Prioridad.iPrioridad with solicitudDto.iPrioridad. Example with
        /// current priority 2 and items 1, 2, 3: item 1 is saved; item 2 is saved because it is not
        /// last; at item 3 the current application is saved first, then item 3. With items 1, 2,
        /// the last equal item is saved and then the current one.
        /// </summary>
        private List<SolicitudDto> GuardaSolicitudes(wsInscripcion.SolicitudDto[] lstSolicitudes)
        {
            NinoDto nindto;
            AseguradoDto asegdto;
            // One employer DTO is created before the loop and overwritten on each iteration, so
            // every save receives the same object holding the latest item's values.
            EmpresaAseguradoDto empDto = new EmpresaAseguradoDto();
            SolicitudDto dtoSol;
            // Set to true once the current application has been saved or attempted, so the loop
            // saves it at most once.
            bool lsoloBuscaInTutor = false;

            // With nothing downloaded, the current application is saved directly without checking
            // the result, and the loop below does not run.
            if (lstSolicitudes.Length == 0) {
                this.GuardaExpediente(this.solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto);
                
            }
            
            for (int i = 0; i <= lstSolicitudes.Length - 1; i++)
            {
                dtoSol = new SolicitudDto();
                dtoSol.StartNullDto();

                

                wsInscripcion.SolicitudDto SolDto = lstSolicitudes[i];
                nindto = new NinoDto();
                asegdto = new AseguradoDto();

                dtoSol.iIdInternet = SolDto.iIdInternet;
                // The local priority takes Prioridad.iIdPrioridad, while the ordering comparisons
                // below use Prioridad.iPrioridad.
                dtoSol.iPrioridad = SolDto.Prioridad.iIdPrioridad;
                dtoSol.siAnio = SolDto.siAnio;
                dtoSol.dcFolio = SolDto.dcFolio;
                dtoSol.sCURPNino = SolDto.Menor.sCURPNino;
                dtoSol.sFolioInternet = SolDto.sFolioInternet;
                // short.Parse throws if the status text is not a number within the short range.
                // The child and insured status use the same conversion.
                dtoSol.iCveEstatus = short.Parse(SolDto.iCveEstatus.ToString());
                dtoSol.dFechaEmision = SolDto.dFechaEmision;

                dtoSol.dFechaInscripcion = null;
                dtoSol.dFechaOrientacionInicial = null;
                dtoSol.dFechaProbableInscripcion = null;

                dtoSol.dFechaCancelacion = SolDto.dFechaCancelacion;
                dtoSol.bDiscapacidad = false;

                // Status 12 is stored as 1 and status 11 as 2, for the application only. The child
                // and insured DTOs below keep the original downloaded value.
                if (dtoSol.iCveEstatus == 12)
                {
                    dtoSol.iCveEstatus = 1;
                }
                if (dtoSol.iCveEstatus == 11)
                {
                    dtoSol.iCveEstatus = 2;
                }

                // After the remapping a value of 12 cannot remain, so the first branch applies
                // only to 1. Status 2 takes the emission date as its processing date, and any
                // other status leaves dFechaTramite as StartNullDto left it.
                if (dtoSol.iCveEstatus ==1 || dtoSol.iCveEstatus==12)
                {
                    dtoSol.dFechaTramite=null;
                }
                else if (dtoSol.iCveEstatus==2)
                {
                    dtoSol.dFechaTramite=SolDto.dFechaEmision;
                }

                dtoSol.sObservaciones = SolDto.sObservaciones;
                dtoSol.iRedictaminacion = 0;
                // A value of -1 from the service marks a missing value and becomes null. The same
                // rule holds for the cancellation reason and the status at cancellation below.
                if (SolDto.MedioCancelacionDto.iIdMedioCancelacion == -1)
                {
                    dtoSol.iIdMedioCancelacion = null;
                }
                else
                {
                    dtoSol.iIdMedioCancelacion = SolDto.MedioCancelacionDto.iIdMedioCancelacion;
                }

                if (SolDto.MotivoCancelacionDto.iIdMotivoCancelacion == -1)
                {
                    dtoSol.iIdMotivoCancelacion = null;
                }
                else
                {
                    dtoSol.iIdMotivoCancelacion = SolDto.MotivoCancelacionDto.iIdMotivoCancelacion;
                }
                if (SolDto.iCveEstatusAlCancelar == -1)
                {
                    dtoSol.iCveEstatusAlCancelar = null;
                }
                else
                {
                    dtoSol.iCveEstatusAlCancelar = SolDto.iCveEstatusAlCancelar;
                }

                nindto.sApellidoPaterno = SolDto.Menor.sApellidoPaterno;
                nindto.sApellidoMaterno = SolDto.Menor.sApellidoMaterno;
                nindto.sNombre = SolDto.Menor.sNombre;
                nindto.dFechaNacimiento = SolDto.Menor.dFechaNacimiento;
                nindto.sCURPNino = SolDto.Menor.sCURPNino;
                nindto.siCveEstatus = short.Parse(SolDto.iCveEstatus.ToString());
                // The child is linked to the insured person through the insured's NSS, which is
                // also copied into the employer DTO.
                nindto.sNSS = SolDto.Asegurado.sNSS;
                nindto.dFechaInscripcion = null;
                nindto.sGenero = SolDto.Menor.sGenero;

                asegdto.sApellidoPaterno = SolDto.Asegurado.sApellidoPaterno;
                asegdto.sApellidoMaterno = SolDto.Asegurado.sApellidoMaterno;
                asegdto.sNombre = SolDto.Asegurado.sNombre;
                asegdto.siCveEstatus = short.Parse(SolDto.iCveEstatus.ToString());

                asegdto.sCalle = SolDto.Asegurado.sCalle;
                asegdto.sNumeroExterior = SolDto.Asegurado.sNumeroExterior;
                asegdto.sNumeroInterior = SolDto.Asegurado.sNumeroInterior;
                asegdto.sColonia = SolDto.Asegurado.sColonia;
                asegdto.siCveMunicipio = SolDto.Asegurado.siCveMunicipio;
                asegdto.siCveEntidadFederativa = SolDto.Asegurado.siCveEntidadFederativa;
                asegdto.sCodigoPostal = SolDto.Asegurado.sCodigoPostal;
                asegdto.sTelefono = SolDto.Asegurado.sTelefono;
                asegdto.sGenero = SolDto.Asegurado.sGenero;
                asegdto.sAdscripcion = SolDto.Asegurado.sAdscripcion;
                asegdto.sCorreoElectronico = SolDto.Asegurado.sCorreoElectronico;
                asegdto.sCveEstadoCivil = SolDto.Asegurado.sCveEstadoCivil;
                asegdto.sCveParentesco = SolDto.Asegurado.sCveParentesco;
                asegdto.sCURP = SolDto.Asegurado.sCURP;
                asegdto.sNSS = SolDto.Asegurado.sNSS;
                asegdto.sCveUnidadMedica = SolDto.Asegurado.sCveUnidadMedica;
                asegdto.sCveDelegacion = SolDto.Asegurado.sCveDelegacion;
                asegdto.iIdCatTipoTutor = SolDto.Asegurado.iIdCatTipoTutor;


                // Every downloaded insured person starts with movement 0, entitlement verification
                // requested, and the SINDO fields cleared.
                asegdto.siCveMovimiento = 0;
                asegdto.bPuedeDarBaja = SolDto.Asegurado.bPuedeDarBaja;
                asegdto.bVerificarDerecho = true;
                asegdto.bAdaptacion = SolDto.Asegurado.bAdaptacion;


                asegdto.dFechaBajaSINDO = null;
                asegdto.dFechaUltimaVerificacion = null;
                asegdto.iEstatusSINDO = null;

                empDto.sRazonSocial         = SolDto.Empresa.sRazonSocial;
                empDto.sRegistroPatronal    = SolDto.Empresa.sRegistroPatronal;
                // Takes the two characters just before the last character of the employer
                // registration; for an 11-character value that is indexes 8 and 9. A value shorter
                // than three characters makes Substring throw.
                empDto.sCveModalidad        = SolDto.Empresa.sRegistroPatronal.Substring(SolDto.Empresa.sRegistroPatronal.Length - 3, 2).ToString();
                empDto.sCalle               = SolDto.Empresa.sCalle;
                empDto.sNumeroExterior      = SolDto.Empresa.sNumeroExterior;
                empDto.sNumeroInterior      = SolDto.Empresa.sNumeroInterior;
                empDto.sColonia             = SolDto.Empresa.sColonia;
                empDto.sCodigoPostal        = SolDto.Empresa.sCodigoPostal; ;
                empDto.sHorarioTrabajoInicio = SolDto.Empresa.sHorarioTrabajoInicio;
                empDto.sHorarioTrabajoFin   = SolDto.Empresa.sHorarioTrabajoFin;
                empDto.sTelefono            = SolDto.Empresa.sTelefono; ;
                empDto.sExts                = SolDto.Empresa.sExts;
                empDto.sHorarioObservaciones = SolDto.Empresa.sHorarioObservaciones;
                empDto.sNSS                 = SolDto.Asegurado.sNSS;
                empDto.sPuesto              = SolDto.Empresa.sPuesto;
                empDto.sMatricula           = SolDto.Empresa.sMatricula;
                empDto.siCveEntidadFederativa   = SolDto.Empresa.siCveEntidadFederativa;
                empDto.siCveMunicipio           = SolDto.Empresa.siCveMunicipio;

                // An item already on record locally is not saved again, but it still goes into the
                // correct list so that it is confirmed.
                if (this.EvaluaSolDescargaExist(dtoSol))
                {
                    this.solicitudesCorrectas.Add(SolDto);
                }
                else
                {
                    // Items ranked before the current application, or tied with it but not last,
                    // are saved in the order they arrive.
                    if (SolDto.Prioridad.iPrioridad < solicitudDto.iPrioridad || (SolDto.Prioridad.iPrioridad == solicitudDto.iPrioridad && i != lstSolicitudes.Length - 1))
                    {
                        if (this.GuardaExpediente(dtoSol, asegdto, empDto, nindto))
                        {
                            this.solicitudesCorrectas.Add(SolDto);
                        }
                        else
                        {
                            this.solicitudesIncorrectas.Add(dtoSol);
                        }
                    }
                    // At the first item ranked after the current one, the current application is
                    // saved ahead of it, once. A failure puts the current DTO into the incorrect
                    // list.
                    if (SolDto.Prioridad.iPrioridad > solicitudDto.iPrioridad && !lsoloBuscaInTutor)
                    {
                        if (this.solicitudDto != null)
                        {
                            if (!this.GuardaExpediente(this.solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto))
                                this.solicitudesIncorrectas.Add(this.solicitudDto);
                            lsoloBuscaInTutor = true;
                        }
                    }

                    // Runs in the same iteration right after the block above, so the item that
                    // triggered the current save is saved here immediately after it.
                    if (SolDto.Prioridad.iPrioridad > solicitudDto.iPrioridad && lsoloBuscaInTutor)
                    {
                        if (this.GuardaExpediente(dtoSol, asegdto, empDto, nindto))
                        {
                            this.solicitudesCorrectas.Add(SolDto);
                        }
                        else
                        {
                            this.solicitudesIncorrectas.Add(dtoSol);
                        }
                    }

                    // The last item has the same priority as the current one and is saved here,
                    // then the current application is saved unless it was already saved earlier
                    // in the loop.
                    if (SolDto.Prioridad.iPrioridad == solicitudDto.iPrioridad && i == lstSolicitudes.Length - 1)
                    {
                        if (this.GuardaExpediente(dtoSol, asegdto, empDto, nindto))
                        {
                            this.solicitudesCorrectas.Add(SolDto);
                        }
                        else
                        {
                            this.solicitudesIncorrectas.Add(dtoSol);
                        }

                        // The result of saving the current application here is not recorded in
                        // either list.
                        if (!lsoloBuscaInTutor)
                        {
                            this.GuardaExpediente(this.solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto);
                        }
                        lsoloBuscaInTutor = true;
                    }
                }
                // If the last item did not trigger the current save, the current application is
                // saved on this final iteration. That happens when every item ranked before it, or
                // when the last item already existed.
                if (lsoloBuscaInTutor == false && i == lstSolicitudes.Length - 1 )
                {
                    this.GuardaExpediente(this.solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto);
                    lsoloBuscaInTutor = true;
                }
            }

            
            // Returns the incorrect list field itself; PerformOperation does not use this value.
            return this.solicitudesIncorrectas;

            
        }

        /// <summary>
        /// Saves one set of DTOs in two steps: first the local enrollment command, then
        /// ActualizaExpedienteNinoCentralCmd against the sync server, which runs only if the first
        /// step produced no exceptions. Each step replaces this command's exceptionList, so after a
        /// call it holds only the errors from the last step that ran. Any later call discards those
        /// errors.
        /// </summary>
        private bool GuardaExpediente(SolicitudDto solicitud, AseguradoDto asegurado, EmpresaAseguradoDto empresa, NinoDto nino)
        {
            InscripcionAceptarAgregarCmd returnObj = new InscripcionAceptarAgregarCmd(asegurado, nino, empresa, solicitud);
            this.exceptionList = returnObj.Execute();

            if (this.exceptionList.Count > 0) return false;


            ActualizaExpedienteNinoCentralCmd actExpediente = new ActualizaExpedienteNinoCentralCmd(solicitud, Constants.gsServerBELDETORSync);
            this.exceptionList = actExpediente.Execute();
            if (this.exceptionList.Count > 0) return false;

            return true;
        }

        /// <summary>
        /// Asks SolicitudDao, on this command's connection and transaction, whether the internet
        /// application is already on record.
        /// </summary>
        private bool EvaluaSolDescargaExist(SolicitudDto SolDto)
        {
            SolicitudDao solDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            if (solDao.SEARCH_SOLICITUD_INTERNETEXIST(SolDto))
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        

        
        

        /// <summary>
        /// Sends the given list to ConfirmaDescarga on the inscription server and returns its
        /// result. PerformOperation calls ConfirmaDescarga directly rather than through this
        /// method.
        /// </summary>
        private bool ConfirmaRecibiSolicitudes(List<wsInscripcion.SolicitudDto> lstSolicitudes)
        {
            DescargaSol lstDescMovDto = DescargaSol.Instancia;

            return lstDescMovDto.ConfirmaDescarga(Constants.gsServerInscripcion, lstSolicitudes);
        }
    }
}
