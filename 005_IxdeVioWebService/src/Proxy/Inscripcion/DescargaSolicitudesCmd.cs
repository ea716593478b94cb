/*
 * Downloads pending requests from the inscripcion web service and saves each one as a full
 * expediente (child, insured person, employer and request) unless it already exists in the
 * database. It then confirms back to the service the requests that were saved or already present.
 * PerformOperation fetches the array through the DescargaSol singleton and hands it to
 * GuardaSolicitudes, which maps each remote DTO into local DTOs and decides the order of saving.
 * GuardaExpediente runs the insert command and then the central-sync command. The request passed
 * to the constructor is also saved once per pass, placed by priority among the downloaded ones.
 * Outcomes accumulate in two lists that callers read after execution, and network failures become
 * Spanish validation messages.
 */
using System;
using System.Net;
using IxdeVio.Lib.Desatendido;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using System.Collections.Generic;
using BELDETOR.Command.Inscripcion;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.DataAccess;
using System.Data.Common;
namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Transactional command: IsTransactional returns true, and the database lookup in
    /// EvaluaSolDescargaExist uses the inherited sqlConnection and sqlTransaction, so it runs
    /// inside this command's transaction.
    /// </summary>
    public class DescargaSolicitudesCmd : AbstractCmd
    {
        #region declaracion variables
        /// <summary>
        /// These four fields hold the locally built request and its related data, which are saved
        /// together with the downloaded ones; the constructor replaces the instances created here.
        /// </summary>
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private SolicitudDto solicitudDto = new SolicitudDto();

        /// <summary>
        /// Remote DTOs that were saved, or that already existed, in the order they were handled;
        /// PerformOperation sends exactly this list back to the service as confirmed.
        /// </summary>
        private List<wsInscripcion.SolicitudDto> solicitudesCorrectas = new List<wsInscripcion.SolicitudDto>(); 
        /// <summary>
        /// Local DTOs whose save failed, including the constructor's request when its save fails
        /// before the last item. Neither list is cleared, so running the command twice on one
        /// instance appends to the earlier results.
        /// </summary>
        private List<SolicitudDto> solicitudesIncorrectas = new List<SolicitudDto>();
        #endregion
        #region constructor
        public DescargaSolicitudesCmd(AseguradoDto asegDto,NinoDto ninDto,EmpresaAseguradoDto empAseguradoDto,SolicitudDto solDto)
        {
            aseguradoDto = asegDto;
            ninoDto = ninDto;
            empAsegDto = empAseguradoDto;
            solicitudDto = solDto;
            // Sets the inherited bIsEncrypted flag, which AbstractCmd reads.
            bIsEncrypted = true;   
        }
        #endregion
        #region metodos
        /// <summary>
        /// Metodo que nos indica el nombre decomando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {          
            return "DescargaSolicitudesCmd";
        }
        /// <summary>
        /// No arguments are reported for this command.
        /// </summary>
        protected override string GetArgumentString()
        {
            return string.Empty;
        }
        /// <summary>
        /// Metodo que nos indica si es una transaccion
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            return true;
        }
        /// <summary>
        /// Metodo que nos indica si es una transaccion valida
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            // No input checks are done here; a null or empty remote array is not caught before
            // GuardaSolicitudes reads its Length.
            return true;
        }
        /// <summary>
        /// Metodo que realiza la operacion
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            // The result is true whenever the download and saving finish without a WebException,
            // even when some requests ended up in the error list.
            bool blnIsOperationDone = false;                    
            try
            {
                // One shared DescargaSol instance serves both the download and the confirmation.
                DescargaSol descargaSol = DescargaSol.Instancia;
                // The list returned by GuardaSolicitudes is not used here; callers read both lists
                // through GetListaCorrectas and GetListaErroneas.
                GuardaSolicitudes(descargaSol.Descarga(Constants.gsServerInscripcion));
                // Confirmation is sent only when at least one request was saved or already
                // existed; failed ones are not reported to the service. The boolean returned by
                // ConfirmaDescarga is not checked.
                if (solicitudesCorrectas.Count > 0)
                    descargaSol.ConfirmaDescarga(Constants.gsServerInscripcion, solicitudesCorrectas);
                blnIsOperationDone = true;
            }
            catch (WebException exWeb)
            {
                // Only WebException is caught. Anything else, such as an OverflowException from
                // the Int16 parsing in GuardaSolicitudes, propagates to the caller of this
                // command.
                ObtieneError(exWeb);
                blnIsOperationDone = false;
            }
            return blnIsOperationDone;
        }

        /// <summary>
        /// Translates the WebException status into one Spanish validation message through
        /// AddValidationError. Any status without a case below adds no message, so the command
        /// fails without text.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
            // Each case adds exactly one message and then breaks.
            switch (exWeb.Status)
            {
                case WebExceptionStatus.ConnectFailure:
                    AddValidationError("No se ha podido establecer contacto con " +
                        "el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed:
                    AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure:
                    AddValidationError("La conexión de una solicitud que especificaba el " +
                        "encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded:
                    AddValidationError("Se recibió un mensaje que superaba el límite " +
                        "especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case WebExceptionStatus.NameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no ha podido " +
                        "resolver el nombre de host.");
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
                // This case appears only if a WebException carries the Success status.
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
        /// <summary>
        /// Metodo que nos devielve la lista de solicitudes erroneas
        /// </summary>
        /// <returns></returns>
        public List<SolicitudDto> GetListaErroneas()
        {
            // Returns the field itself, not a copy, so the caller sees later additions and any
            // change the caller makes.
            return solicitudesIncorrectas;
        }
        /// <summary>
        /// Metodo que nos devulve la lista de solicitudes
        /// </summary>
        /// <returns></returns>
        public List<wsInscripcion.SolicitudDto> GetListaCorrectas()
        {
            // Also returns the live list of remote DTOs, the same list used for the confirmation
            // call.
            return solicitudesCorrectas;
        }
        /// <summary>
        /// Metodo que guardar las solicitudes que recupere del WS.
        /// </summary>
        /// <param name="lstSolicitudes"></param>
        /// <returns></returns>
        private List<SolicitudDto> GuardaSolicitudes(wsInscripcion.SolicitudDto[] lstSolicitudes)
        {
            // These locals hide the fields of the same name. Unqualified names below refer to the
            // per-item copies, and this.-qualified names refer to the constructor's request. The
            // field solicitudDto is not hidden, so the priority comparisons read the constructor's
            // request.
            NinoDto ninoDto;
            AseguradoDto aseguradoDto;
            // Created once and reused for every item, unlike the child and insured DTOs, which are
            // recreated on each pass. Each listed property is overwritten on every item.
            EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
            SolicitudDto solDto;
            bool precesaExpediente = false;
            // With nothing downloaded, only the constructor's request is saved, and its outcome is
            // not added to either list.
            if (lstSolicitudes.Length == 0)
            {
                GuardaExpediente(solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto);
            }
            for (int i = 0; i <= (lstSolicitudes.Length-1); i++)
            {
                solDto = new SolicitudDto();
                // StartNullDto runs before the copy, so any field not set below keeps whatever
                // StartNullDto leaves.
                solDto.StartNullDto();
                wsInscripcion.SolicitudDto solicitudDtoWS = lstSolicitudes[i];
                ninoDto = new NinoDto();
                aseguradoDto = new AseguradoDto();
                solDto.iIdInternet = solicitudDtoWS.iIdInternet;
                solDto.iPrioridad = solicitudDtoWS.Prioridad.iIdPrioridad;
                solDto.siAnio = solicitudDtoWS.siAnio;
                solDto.dcFolio = solicitudDtoWS.dcFolio;
                solDto.sCURPNino = solicitudDtoWS.Menor.sCURPNino;
                solDto.sFolioInternet = solicitudDtoWS.sFolioInternet;
                // Going through ToString and Int16.Parse throws OverflowException for a status
                // outside the Int16 range.
                solDto.iCveEstatus = Int16.Parse(solicitudDtoWS.iCveEstatus.ToString());
                solDto.dFechaEmision = solicitudDtoWS.dFechaEmision;
                solDto.dFechaInscripcion = null;
                solDto.dFechaOrientacionInicial = null;
                solDto.dFechaProbableInscripcion = null;
                solDto.dFechaCancelacion = solicitudDtoWS.dFechaCancelacion;
                // Remote status 12 is stored as 1 and 11 as 2. Because of this remap, the later
                // test for 12 cannot match.
                if (solDto.iCveEstatus == 12)
                {
                    solDto.iCveEstatus = 1;
                }
                if (solDto.iCveEstatus == 11)
                {
                    solDto.iCveEstatus = 2;
                }
                // Status 1 clears the tramite date, and status 2 takes the emission date. Any
                // other status leaves dFechaTramite untouched.
                if ((solDto.iCveEstatus == 1) 
                    || (solDto.iCveEstatus == 12))
                {
                    solDto.dFechaTramite = null;
                }
                else if (solDto.iCveEstatus == 2)
                {
                    solDto.dFechaTramite = solicitudDtoWS.dFechaEmision;
                }
                solDto.sObservaciones = solicitudDtoWS.sObservaciones;
                solDto.iRedictaminacion = 0;
                // The remote side uses -1 as an "unset" marker for cancellation medium, reason and
                // status at cancellation; each -1 is stored as null.
                if (solicitudDtoWS.MedioCancelacionDto.iIdMedioCancelacion == -1)
                {
                    solDto.iIdMedioCancelacion = null;
                }
                else
                {
                    solDto.iIdMedioCancelacion = solicitudDtoWS.MedioCancelacionDto.iIdMedioCancelacion;
                }
                if (solicitudDtoWS.MotivoCancelacionDto.iIdMotivoCancelacion == -1)
                {
                    solDto.iIdMotivoCancelacion = null;
                }
                else
                {
                    solDto.iIdMotivoCancelacion = solicitudDtoWS.MotivoCancelacionDto.iIdMotivoCancelacion;
                }
                if (solicitudDtoWS.iCveEstatusAlCancelar == -1)
                {
                    solDto.iCveEstatusAlCancelar = null;
                }
                else
                {
                    solDto.iCveEstatusAlCancelar = solicitudDtoWS.iCveEstatusAlCancelar;
                }

                ninoDto.sApellidoPaterno = solicitudDtoWS.Menor.sApellidoPaterno;
                ninoDto.sApellidoMaterno = solicitudDtoWS.Menor.sApellidoMaterno;
                ninoDto.sNombre = solicitudDtoWS.Menor.sNombre;
                ninoDto.dFechaNacimiento = solicitudDtoWS.Menor.dFechaNacimiento;
                ninoDto.sCURPNino = solicitudDtoWS.Menor.sCURPNino;
                // The child's and insured person's status come from the raw remote status, before
                // the 12/11 remap, so a status of 12 stays 12 here while the request holds 1.
                ninoDto.siCveEstatus = Int16.Parse(solicitudDtoWS.iCveEstatus.ToString());
                ninoDto.sNSS = solicitudDtoWS.Asegurado.sNSS;
                ninoDto.dFechaInscripcion = null;
                ninoDto.sGenero = solicitudDtoWS.Menor.sGenero;
                
                aseguradoDto.sApellidoPaterno = solicitudDtoWS.Asegurado.sApellidoPaterno;
                aseguradoDto.sApellidoMaterno = solicitudDtoWS.Asegurado.sApellidoMaterno;
                aseguradoDto.sNombre = solicitudDtoWS.Asegurado.sNombre;
                aseguradoDto.siCveEstatus = Int16.Parse(solicitudDtoWS.iCveEstatus.ToString());
                aseguradoDto.sCalle = solicitudDtoWS.Asegurado.sCalle;
                aseguradoDto.sNumeroExterior = solicitudDtoWS.Asegurado.sNumeroExterior;
                aseguradoDto.sNumeroInterior = solicitudDtoWS.Asegurado.sNumeroInterior;
                aseguradoDto.sColonia = solicitudDtoWS.Asegurado.sColonia;
                aseguradoDto.siCveMunicipio = solicitudDtoWS.Asegurado.siCveMunicipio;
                aseguradoDto.siCveEntidadFederativa = solicitudDtoWS.Asegurado.siCveEntidadFederativa;
                aseguradoDto.sCodigoPostal = solicitudDtoWS.Asegurado.sCodigoPostal;
                aseguradoDto.sTelefono = solicitudDtoWS.Asegurado.sTelefono;
                aseguradoDto.sGenero = solicitudDtoWS.Asegurado.sGenero;
                aseguradoDto.sAdscripcion = solicitudDtoWS.Asegurado.sAdscripcion;
                aseguradoDto.sCorreoElectronico = solicitudDtoWS.Asegurado.sCorreoElectronico;
                aseguradoDto.sCveEstadoCivil = solicitudDtoWS.Asegurado.sCveEstadoCivil;
                aseguradoDto.sCveParentesco = solicitudDtoWS.Asegurado.sCveParentesco;
                aseguradoDto.sCURP = solicitudDtoWS.Asegurado.sCURP;
                aseguradoDto.sNSS = solicitudDtoWS.Asegurado.sNSS;
                aseguradoDto.sCveUnidadMedica = solicitudDtoWS.Asegurado.sCveUnidadMedica;
                aseguradoDto.sCveParentesco = solicitudDtoWS.Asegurado.sCveParentesco;
                aseguradoDto.sCveDelegacion = solicitudDtoWS.Asegurado.sCveDelegacion;
                aseguradoDto.siCveMovimiento = 0;
                aseguradoDto.bPuedeDarBaja = solicitudDtoWS.Asegurado.bPuedeDarBaja;
                aseguradoDto.bBecario = solicitudDtoWS.Asegurado.bBecario;
                // Always requests a rights check for each downloaded insured person, and clears
                // the SINDO fields regardless of remote values.
                aseguradoDto.bVerificarDerecho = true;
                aseguradoDto.bAdaptacion = solicitudDtoWS.Asegurado.bAdaptacion;
                aseguradoDto.dFechaBajaSINDO = null;
                aseguradoDto.dFechaUltimaVerificacion = null;
                aseguradoDto.iEstatusSINDO = null;

                empAsegDto.sRazonSocial = solicitudDtoWS.Empresa.sRazonSocial;
                empAsegDto.sRegistroPatronal = solicitudDtoWS.Empresa.sRegistroPatronal;
                // Takes the two characters that end one before the last: for "ABCDEFGHIJK" (length
                // 11), Substring(8, 2) gives "IJ". A registro shorter than 3 characters throws
                // ArgumentOutOfRangeException.
                empAsegDto.sCveModalidad = solicitudDtoWS.Empresa.sRegistroPatronal.Substring(solicitudDtoWS.Empresa.sRegistroPatronal.Length - 3, 2).ToString();
                empAsegDto.sCalle = solicitudDtoWS.Empresa.sCalle;
                empAsegDto.sNumeroExterior = solicitudDtoWS.Empresa.sNumeroExterior;
                empAsegDto.sNumeroInterior = solicitudDtoWS.Empresa.sNumeroInterior;
                empAsegDto.sColonia = solicitudDtoWS.Empresa.sColonia;
                empAsegDto.sCodigoPostal = solicitudDtoWS.Empresa.sCodigoPostal;
                empAsegDto.sHorarioTrabajoInicio = solicitudDtoWS.Empresa.sHorarioTrabajoInicio;
                empAsegDto.sHorarioTrabajoFin = solicitudDtoWS.Empresa.sHorarioTrabajoFin;
                empAsegDto.sTelefono = solicitudDtoWS.Empresa.sTelefono;
                empAsegDto.sExts = solicitudDtoWS.Empresa.sExts;
                empAsegDto.sHorarioObservaciones = solicitudDtoWS.Empresa.sHorarioObservaciones;
                empAsegDto.sNSS = solicitudDtoWS.Asegurado.sNSS;
                empAsegDto.sPuesto = solicitudDtoWS.Empresa.sPuesto;
                empAsegDto.sMatricula = solicitudDtoWS.Empresa.sMatricula;
                empAsegDto.siCveEntidadFederativa = solicitudDtoWS.Empresa.siCveEntidadFederativa;
                empAsegDto.siCveMunicipio = solicitudDtoWS.Empresa.siCveMunicipio;
                
                #region busca si la solicitud existe en la tabla de solicitudesInternet
                // A request already present in the database is not saved again, but it is still
                // listed as correct so that its download gets confirmed.
                if (EvaluaSolDescargaExist(solDto))
                {
                    solicitudesCorrectas.Add(solicitudDtoWS);
                }
                else
                {
                    // Compares the remote Prioridad.iPrioridad with the constructor request's
                    // iPrioridad. Remote items with a lower value, or an equal value when they are
                    // not the last item, are saved before the constructor's request.
                    if ((solicitudDtoWS.Prioridad.iPrioridad < solicitudDto.iPrioridad)
                        || ((solicitudDtoWS.Prioridad.iPrioridad == solicitudDto.iPrioridad) && (i != lstSolicitudes.Length - 1)))
                    {
                        if (GuardaExpediente(solDto, aseguradoDto, empAsegDto, ninoDto))
                            solicitudesCorrectas.Add(solicitudDtoWS);
                        else
                            solicitudesIncorrectas.Add(solDto);
                    }
                    // At the first remote item with a higher value, the constructor's request is
                    // saved first, and the flag keeps it from being saved again. For local
                    // priority 2 and remote [1, 2, 3], the save order is remote 1, remote 2,
                    // local, remote 3. Only on this path does a failed local save go into the
                    // error list.
                    if ((solicitudDtoWS.Prioridad.iPrioridad > solicitudDto.iPrioridad) && (!precesaExpediente))
                    {
                        if (solicitudDto!=null)
                        {
                            if (!GuardaExpediente(solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto))
                                solicitudesIncorrectas.Add(solicitudDto);
                            precesaExpediente = true;
                        }
                    }
                    // Runs right after the block above on the same item, since the flag is now
                    // set, so that higher-priority remote item is saved after the local one.
                    if ((solicitudDtoWS.Prioridad.iPrioridad > solicitudDto.iPrioridad) & precesaExpediente)
                    {
                        if (GuardaExpediente(solDto, aseguradoDto, empAsegDto, ninoDto))
                            solicitudesCorrectas.Add(solicitudDtoWS);
                        else
                            solicitudesIncorrectas.Add(solDto); 
                    }
                    // When the last item has the same priority, the remote one is saved first and
                    // then the local one, if still pending. For local 2 and remote [1, 2], the
                    // order is remote 1, remote 2, local.
                    if ((solicitudDtoWS.Prioridad.iPrioridad == solicitudDto.iPrioridad) && (i == lstSolicitudes.Length - 1))
                    {
                        if (GuardaExpediente(solDto, aseguradoDto, empAsegDto, ninoDto))
                            solicitudesCorrectas.Add(solicitudDtoWS);
                        else
                            solicitudesIncorrectas.Add(solDto); 
                        // The outcome of this local save is not recorded in either list.
                        if (!precesaExpediente)
                            GuardaExpediente(solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto);
                        precesaExpediente = true;
                    }
                }
                // This fallback runs even when the last item already existed or every remote value
                // was lower, so the constructor's request is saved exactly once when the array is
                // not empty.
                if ((!precesaExpediente) && (i == lstSolicitudes.Length - 1))
                {
                    GuardaExpediente(solicitudDto, this.aseguradoDto, this.empAsegDto, this.ninoDto);
                    precesaExpediente = true;
                }
                #endregion
            }
            // This is the same list object as the field solicitudesIncorrectas.
            return solicitudesIncorrectas;
        }
        /// <summary>
        /// Metodo que guarda el expediente
        /// </summary>
        /// <param name="solicitud"></param>
        /// <param name="asegurado"></param>
        /// <param name="empresa"></param>
        /// <param name="nino"></param>
        /// <returns></returns>
        private bool GuardaExpediente(SolicitudDto solicitud, AseguradoDto asegurado, EmpresaAseguradoDto empresa, NinoDto nino)
        {
            // Inserts the expediente first; the central update runs only when the insert reports
            // no errors.
            InscripcionAceptarAgregarCmd command = new InscripcionAceptarAgregarCmd(asegurado, nino, empresa, solicitud);
            // The inherited exceptionList is overwritten by each command's result, so after this
            // method it holds only the errors of the last command run.
            exceptionList = command.Execute();
            if (exceptionList.Count > 0)
            {
                return false;
            }
            else
            {
                // Updates the child's expediente on the sync server for this request. Its errors
                // also make the save count as failed, even though the insert above had no errors.
                ActualizaExpedienteNinoCentralCmd cmdActExpediente = new ActualizaExpedienteNinoCentralCmd(solicitud, Constants.gsServerBELDETORSync);
                exceptionList = cmdActExpediente.Execute();
                if (exceptionList.Count > 0)
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
        }
        /// <summary>
        /// Metodo que comprueba si la solicitud existe en la BD central
        /// </summary>
        /// <param name="SolDto"></param>
        /// <returns></returns>
        private bool EvaluaSolDescargaExist(SolicitudDto SolDto)
        {
            // Uses the command's own connection and transaction, so rows saved earlier in this
            // pass by this command's connection are visible to the lookup.
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            if (solicitudDao.SEARCH_SOLICITUD_INTERNETEXIST(SolDto))
            {
                return true;
            }
            else
            {                
                return false;
            }
        }
        /// <summary>
        /// Metodo que notifica al WS la recepcion correcta de las solicitudes
        /// </summary>
        /// <param name="lstSolicitudes"></param>
        /// <returns></returns>
        private bool ConfirmaRecibiSolicitudes(List<wsInscripcion.SolicitudDto> lstSolicitudes)
        {
            // Sends the same confirmation that PerformOperation sends directly, using the same
            // server constant, and returns the result of ConfirmaDescarga.
            DescargaSol descargaSol = DescargaSol.Instancia;
            return descargaSol.ConfirmaDescarga(Constants.gsServerInscripcion, lstSolicitudes);
        }
        #endregion
    }
}
