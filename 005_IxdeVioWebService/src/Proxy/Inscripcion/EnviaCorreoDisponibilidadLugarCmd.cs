/*
 * Reads each requested application from the database and converts it into the request shape of the
 * inscription web service. All converted applications then go out in one call that mails the
 * place-availability notice, and the result of that call is the command's result. For each
 * application found, it also sends the insured person, the child and the application itself, in
 * that order, to the synchronization service through the shared EnvioInformacion singleton.
 * Records that the service reports as executed are written back to the local database through
 * DAOs, which all use the command's sqlConnection and sqlTransaction. Web errors become Spanish
 * validation messages, and per-record sync failures are collected in ExceptionList without
 * stopping the loop.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using IxdeVio.Web.Service.Proxy.Sincronizacion;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Net;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Comando que envía el correo de disponibilidad de lugar
    /// de las solicitudes indicadas.
    /// </summary>
    public class EnviaCorreoDisponibilidadLugarCmd : AbstractCmd
    {
        /// <summary>
        /// Address of the synchronization server, given by the constructor and copied into
        /// EnvioSincro.UrlServer at the start of PerformOperation. The field stays empty until the
        /// constructor runs.
        /// </summary>
        private string strServer = "";
        #region Global Variables
        /// <summary>
        /// Lista Global que guadará los valores para la Solicitud.
        /// </summary>
        List<SolicitudDto> listSolicitudDto = new List<SolicitudDto>();
        #endregion

        /// <summary>
        /// Constructor de la clase.
        /// </summary>
        /// <param name="listdto">Lista de solicitudes</param>
        /// <param name="AddressServBELDETORSync">Dirección del servidor de sincronización</param>
        public EnviaCorreoDisponibilidadLugarCmd(List<BELDETOR.Dto.SolicitudDto> listdto,string AddressServBELDETORSync)
        {
            // Keeps the caller's list reference rather than a new list, so items the caller adds
            // or removes before execution are the ones PerformOperation walks.
            this.listSolicitudDto = listdto;
            bIsEncrypted = true;
            strServer = AddressServBELDETORSync;
        }
        
        #region Metodos Protegidos
        /// <summary>
        /// Implementa el método que regresa el nombre del comando.
        /// </summary>
        /// <returns>Nombre del Comando</returns>
        protected override string GetName()
        {
            // Fixed command name reported to the AbstractCmd framework. It matches the class name.
            return "EnviaCorreoDisponibilidadLugarCmd";
        }
        /// <summary>
        /// Implementa el método que regresa los argumentos del comando.
        /// </summary>
        /// <returns>Argumentos del Comando</returns>
        protected override string GetArgumentString()
        {
            // Reports no arguments, because the applications to process arrive through the
            // constructor's list and not through an argument string.
            return string.Empty;
        }

        /// <summary>
        /// Indica si es o no transaccional.
        /// </summary>
        /// <returns>Si o No</returns>
        protected override bool IsTransactional()
        {
            // Declares the command non-transactional. The DAOs built in PerformOperation and in
            // the ActualizaStatus methods still receive whatever sqlConnection and sqlTransaction
            // the base class holds.
            return false;
        }
        /// <summary>
        /// Realiza las validaciones del llamado al comando.
        /// </summary>
        /// <returns>Si es o no valido</returns>
        protected override bool IsValidInput()
        {
            // Accepts any input, including an empty list. In that case the loop adds nothing and
            // EnviaMailDisponibilidadLugar is still called with an empty list.
            return true;
        }

        /// <summary>
        /// Realiza la ejecución del Comando.
        /// </summary>
        /// <returns>Si se realizó el envío</returns>
        protected override bool PerformOperation()
        {
            // Stays false unless the final mail call returns true. A WebException from that call
            // also resets it to false before returning.
            bool bResultado = false;
            try
            {
                // DescargaSol and EnvioInformacion are reached through their Instancia singletons.
                // Any state set on them here is shared with the Genera methods, which read
                // EnvioInformacion.Instancia again.
                DescargaSol WS = DescargaSol.Instancia;
                SolicitudDto dtoSolicitud = new SolicitudDto();                
                // Created once and reused for every application. Each iteration overwrites the
                // four fields it sets before the room lookup, so no value carries over from the
                // previous child.
                SalaNinoExtendedDto salaDto = new SalaNinoExtendedDto();
                SalaNinoExtendedDto salaDtoCalculada = new SalaNinoExtendedDto();
                EnvioExamenMedicoSolicitudMailDto solMailDto = new EnvioExamenMedicoSolicitudMailDto();
                EnvioInformacion EnvioSincro = EnvioInformacion.Instancia;
                // Must be set before the loop, because GeneraAseguradoDto, GeneraNinoDto and
                // GeneraSolicitudDto send through this same singleton and rely on the address set
                // here.
                EnvioSincro.UrlServer = strServer;
                SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
                SalaNinoDao salaDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                //Nuevo listado con objetos modificados
                List<IxdeVio.Web.Service.wsInscripcion.SolicitudDto> listsol = new List<IxdeVio.Web.Service.wsInscripcion.SolicitudDto>();
                // Processes the applications in list order. The entries in listsol and the sync
                // calls follow that same order.
                foreach (BELDETOR.Dto.SolicitudDto dtPrevia in this.listSolicitudDto)
                {
                    // Loads the data the mail needs for one application. A null result skips that
                    // application completely: it gets no mail entry and no synchronization.
                    solMailDto = solDao.GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(dtPrevia);
                    if (solMailDto != null)
                    {
                        //Data Set del WS
                        IxdeVio.Web.Service.wsInscripcion.SolicitudDto sol = new IxdeVio.Web.Service.wsInscripcion.SolicitudDto();
                        sol.Asegurado = new IxdeVio.Web.Service.wsInscripcion.AseguradoDto();
                        sol.Asegurado.sApellidoPaterno = solMailDto.Asegurado.sApellidoPaterno;
                        sol.Asegurado.sNSS = solMailDto.Asegurado.sNSS;
                        sol.Asegurado.sApellidoMaterno = solMailDto.Asegurado.sApellidoMaterno;
                        sol.Asegurado.sNombre = solMailDto.Asegurado.sNombre;
                        sol.Asegurado.sCalle = solMailDto.Asegurado.sCalle;
                        sol.Asegurado.sNumeroExterior = solMailDto.Asegurado.sNumeroExterior;
                        sol.Asegurado.sNumeroInterior = solMailDto.Asegurado.sNumeroInterior;
                        sol.Asegurado.sColonia = solMailDto.Asegurado.sColonia;
                        sol.Asegurado.sCodigoPostal = solMailDto.Asegurado.sCodigoPostal;
                        sol.Asegurado.sCURP = solMailDto.Asegurado.sCURP;
                        sol.Asegurado.sTelefono = solMailDto.Asegurado.sTelefono;
                        sol.Asegurado.sGenero = solMailDto.Asegurado.sGenero;
                        sol.Asegurado.dFechaBajaSINDO = solMailDto.Asegurado.dFechaBajaSINDO;
                        // bPuedeDarBaja, bBecario and dFechaNacimiento are read with .Value. When
                        // the database leaves one of them empty, an InvalidOperationException is
                        // thrown, and it leaves PerformOperation because only WebException is
                        // caught there.
                        sol.Asegurado.bPuedeDarBaja = solMailDto.Asegurado.bPuedeDarBaja.Value;
                        sol.Asegurado.sAdscripcion = solMailDto.Asegurado.sAdscripcion;
                        sol.Asegurado.sCorreoElectronico = solMailDto.Asegurado.sCorreoElectronico;
                        sol.Asegurado.sCveEstadoCivil = solMailDto.Asegurado.sCveEstadoCivil;
                        sol.Asegurado.sCveUnidadMedica = solMailDto.Asegurado.sCveUnidadMedica;
                        sol.Asegurado.sCveParentesco = solMailDto.Asegurado.sCveParentesco;
                        sol.Asegurado.sCveDelegacion = solMailDto.Asegurado.sCveDelegacion;
                        sol.Asegurado.siCveEstatus = solMailDto.Asegurado.siCveEstatus;
                        sol.Asegurado.siCveMovimiento = solMailDto.Asegurado.siCveMovimiento;
                        sol.Asegurado.siCveMunicipio = solMailDto.Asegurado.siCveMunicipio;
                        sol.Asegurado.siCveEntidadFederativa = solMailDto.Asegurado.siCveEntidadFederativa;
                        sol.Asegurado.bBecario = solMailDto.Asegurado.bBecario.Value;
                        sol.sCiudadAsegurado = solMailDto.sCiudadAsegurado;
                        sol.sEntidadFederativaAsegurado = solMailDto.sEntidadFederativaAsegurado;
                        sol.Menor = new IxdeVio.Web.Service.wsInscripcion.NinoDto();
                        sol.Menor.sNombre = solMailDto.Nino.sNombre;
                        sol.Menor.sApellidoPaterno = solMailDto.Nino.sApellidoPaterno;
                        sol.Menor.sApellidoMaterno = solMailDto.Nino.sApellidoMaterno;
                        sol.Menor.sCURPNino = solMailDto.Nino.sCURPNino;
                        sol.Menor.dFechaNacimiento = solMailDto.Nino.dFechaNacimiento.Value;
                        sol.Menor.sGenero = solMailDto.Nino.sGenero;
                        // The birth date and today's date go in order into an ArrayList for
                        // CommonUtils.GetEdadNino with the argument 3. The first two elements of
                        // the result are joined with the suffixes "a. " and "m. ", so a result of
                        // 2 and 5 gives "2a. 5m. ".
                        ArrayList ArrayDateTimeNacimiento = new ArrayList();
                        ArrayList fecha = new ArrayList();
                        ArrayDateTimeNacimiento.Add(sol.Menor.dFechaNacimiento);
                        ArrayDateTimeNacimiento.Add(DateTime.Now.Date);
                        fecha = CommonUtils.GetEdadNino(3, ArrayDateTimeNacimiento);
                        sol.sEdadNino = fecha[0].ToString() + "a. " + fecha[1].ToString() + "m. ";

                        sol.Empresa = new IxdeVio.Web.Service.wsInscripcion.EmpresaAseguradoDto();
                        sol.Empresa.sRazonSocial = solMailDto.Empresa.sRazonSocial;
                        sol.Empresa.sRegistroPatronal = solMailDto.Empresa.sRegistroPatronal;
                        sol.Empresa.sCalle = solMailDto.Empresa.sCalle;
                        sol.Empresa.sColonia = solMailDto.Empresa.sColonia;
                        sol.Empresa.sNumeroExterior = solMailDto.Empresa.sNumeroExterior;
                        sol.Empresa.sNumeroInterior = solMailDto.Empresa.sNumeroInterior;
                        sol.Empresa.sCodigoPostal = solMailDto.Empresa.sCodigoPostal;
                        sol.Empresa.sTelefono = solMailDto.Empresa.sTelefono;
                        sol.Empresa.sExts = solMailDto.Empresa.sExts;                        
                        sol.Empresa.sMatricula = solMailDto.Empresa.sMatricula;
                        sol.sCiudadEmpresa = solMailDto.sCiudadEmpresa;
                        sol.sEntidadFederativaEmpresa = solMailDto.sEntidadFederativaEmpresa;
                        
                        // The room lookup combines the delegation and unit codes from Constants
                        // with the child's birth date and CURP. The returned dto supplies the room
                        // description and number shown in the mail.
                        salaDto.sCveDelegacion = Constants.gsCveDelegacion; 
                        salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        salaDto.dFechaNacimiento = solMailDto.Nino.dFechaNacimiento.Value;
                        salaDto.sCURPNino = solMailDto.Nino.sCURPNino;
                        // The result is dereferenced on the next lines, so a null from
                        // GET_CALCULA_SALA_NINO_SOLICITUD raises a NullReferenceException that the
                        // WebException handler does not catch.
                        salaDtoCalculada = salaDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaDto);
                        sol.sNombreSala = salaDtoCalculada.sDescripcion;
                        sol.sNumeroSala = salaDtoCalculada.sCveNumeroSala;

                        sol.UnidadDto = new IxdeVio.Web.Service.wsInscripcion.UnidadDto();                                                                                                       
                        sol.UnidadDto.sNombre = solMailDto.UnidadDto.sNombre;
                        // The unit's identifying codes come from Constants, while its name, email
                        // and phone come from the loaded record. sCveUnidadMedica is taken from
                        // the insured person rather than from the unit.
                        sol.UnidadDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        sol.UnidadDto.sCveDelegacion = Constants.gsCveDelegacion;
                        sol.UnidadDto.sCveLocalidad = Constants.gsCveLocalidad;
                        sol.UnidadDto.sCveEsquema = Constants.gsCveEsquema;
                        sol.UnidadDto.sCorreoElectronico = solMailDto.UnidadDto.sCorreoElectronico;
                        sol.UnidadDto.sCveUnidadMedica = solMailDto.Asegurado.sCveUnidadMedica;
                        sol.UnidadDto.sTelefonoD1 = solMailDto.UnidadDto.sTelefono;
                        sol.siAnio = solMailDto.siAnio;
                        sol.dFechaEmision = solMailDto.dFechaEmision;
                        sol.sFolioInternet = solMailDto.sFolioInternet;
                        // Only applications found in the database get an entry, so listsol can be
                        // shorter than the input list.
                        listsol.Add(sol);
                        // Synchronizes the insured person, then the child, then the application,
                        // one record per call. This runs inside the loop, before the mail is sent,
                        // so records are synchronized even if the final mail call later fails.
                        this.GeneraAseguradoDto(solMailDto);
                        this.GeneraNinoDto(solMailDto);
                        this.GeneraSolicitudDto(solMailDto);
                    }
                }
                // Sends every collected entry in a single call. It uses the server in
                // Constants.gsServerInscripcion rather than strServer, which only feeds the sync
                // singleton.
                bResultado = WS.EnviaMailDisponibilidadLugar(Constants.gsServerInscripcion, listsol);

            }
            catch(WebException ex)
            {
                // Reached by WebExceptions from the mail call or from code outside the Genera
                // methods. Those methods catch their own WebExceptions, so a sync failure never
                // ends the loop.
                this.ObtieneError(ex);
                bResultado = false;
            }
            return bResultado;
        }


        /// <summary>
        /// Maps a WebException status to a Spanish validation message through AddValidationError. A
        /// status not listed in the switch adds no message, and the Success status still adds one.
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

            }
        }

        /// <summary>
        /// Sends one application to the synchronization service and then records the outcome
        /// locally through ActualizaStatusEnvioSolicitud.
        /// </summary>
        private void GeneraSolicitudDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            // DatosSolicitud lives on the singleton and persists between calls. Clearing it first
            // makes each call send only the current application instead of every earlier one as
            // well.
            EnvioInformacion.Instancia.DatosSolicitud.Clear();
            EnvioInformacion EnvioSincro = EnvioInformacion.Instancia;
            List<wsBeldetorSyncSmartClient.SolicitudDto> LitsolWsDto = new List<wsBeldetorSyncSmartClient.SolicitudDto>();
            wsBeldetorSyncSmartClient.SolicitudDto solsyncdto = new wsBeldetorSyncSmartClient.SolicitudDto();            
            solsyncdto.siAnio = solDto.siAnio.Value;
            // siAnio, dcFolio, the dates and iCveEstatus are read with .Value. A missing value
            // throws InvalidOperationException, which the WebException handlers do not catch.
            solsyncdto.dcFolio = solDto.dcFolio.Value;
            solsyncdto.sCURPNino = solDto.sCURPNino;
            solsyncdto.dFechaEmision = solDto.dFechaEmision.Value;
            solsyncdto.dFechaProbableInscripcion = solDto.dFechaProbableInscripcion.Value;
            solsyncdto.dFechaOrientacionInicial = solDto.dFechaOrientacionInicial.Value;
            solsyncdto.sObservaciones = solDto.sObservaciones;
            solsyncdto.iCveEstatus = solDto.iCveEstatus.Value;
            solsyncdto.dFechaInscripcion = solDto.dFechaInscripcion.Value;
            solsyncdto.dFechaTramite = solDto.dFechaTramite.Value;
            solsyncdto.iIdInternet = solDto.iIdInternet;
            solsyncdto.iRedictaminacion = solDto.iRedictaminacion;
            // The local iPrioridad is sent as iIdPrioridad. The cancellation fields are passed
            // through as they are.
            solsyncdto.iIdPrioridad = solDto.iPrioridad;
            solsyncdto.iIdMedioCancelacion = solDto.iIdMedioCancelacion;
            solsyncdto.iIdMotivoCancelacion = solDto.iIdMotivoCancelacion;
            solsyncdto.iCveEstatusAlCancelar = solDto.iCveEstatusAlCancelar;

            EnvioInformacion.Instancia.DatosSolicitud.Add(solsyncdto);
            //Llamar el metodo del Envio de Informacion
            try
            {
                // If this throws, LitsolWsDto keeps the empty list created above. The status
                // update that follows then loops over nothing, and only the validation message
                // records the failure.
                LitsolWsDto = EnvioSincro.EnvioSolicitudes();
            }
            catch (WebException ex)
            {
                this.ObtieneError(ex);
            }
            //Actualizar los valores, pasando el objeto en especifico
            this.ActualizaStatusEnvioSolicitud(LitsolWsDto);
        }

        /// <summary>
        /// Sends the child of one application to the synchronization service and records the
        /// outcome locally through ActualizaStatusEnvioNino.
        /// </summary>
        private void GeneraNinoDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            // Cleared for the same reason as DatosSolicitud: the singleton's list would otherwise
            // resend children from earlier calls.
            EnvioInformacion.Instancia.DatosNinos.Clear();
            EnvioInformacion EnvioSincro = EnvioInformacion.Instancia;
            wsBeldetorSyncSmartClient.NinoDto NinowsDto = new wsBeldetorSyncSmartClient.NinoDto();
            List<wsBeldetorSyncSmartClient.NinoDto> LitNinowsDto = new List<wsBeldetorSyncSmartClient.NinoDto>();
            NinowsDto.sApellidoPaterno = solDto.Nino.sApellidoPaterno;
            NinowsDto.sCURPNino = solDto.Nino.sCURPNino;
            NinowsDto.sApellidoMaterno = solDto.Nino.sApellidoMaterno;
            NinowsDto.sNombre = solDto.Nino.sNombre;
            NinowsDto.dFechaNacimiento = solDto.Nino.dFechaNacimiento.Value;
            // dFechaInscripcion, siCveEstatus and iNumeroModificacion of the child are read with
            // .Value, so the child record must have them filled in.
            NinowsDto.dFechaInscripcion = solDto.Nino.dFechaInscripcion.Value;
            NinowsDto.sNSS = solDto.Nino.sNSS;
            NinowsDto.sGenero = solDto.Nino.sGenero;
            NinowsDto.siCveEstatus = solDto.Nino.siCveEstatus.Value;
            NinowsDto.iNumeroModificacion = solDto.Nino.iNumeroModificacion.Value;

            EnvioInformacion.Instancia.DatosNinos.Add(NinowsDto);

            //Llamar el metodo del Envio de Informacion
            try
            {
                // On a WebException, LitNinowsDto stays empty, so no child row is updated.
                LitNinowsDto = EnvioSincro.EnvioNinos();                
            }
            catch (WebException ex)
            {
                this.ObtieneError(ex);
            }
            //Actualizar los valores, pasando el objeto en especifico
            this.ActualizaStatusEnvioNino(LitNinowsDto);
        }

        /// <summary>
        /// Sends the insured person of one application to the synchronization service and records
        /// the outcome locally through ActualizaStatusEnvioAsegurado.
        /// </summary>
        private void GeneraAseguradoDto(EnvioExamenMedicoSolicitudMailDto solDto)
        {
            // Cleared first so that only the current insured person is sent, since DatosAsegurado
            // persists on the singleton.
            EnvioInformacion.Instancia.DatosAsegurado.Clear();
            EnvioInformacion EnvioSincro = EnvioInformacion.Instancia;
            wsBeldetorSyncSmartClient.AseguradoDto AseguradowsDto = new wsBeldetorSyncSmartClient.AseguradoDto();
            List<wsBeldetorSyncSmartClient.AseguradoDto> AseguradoListwsDto = new List<wsBeldetorSyncSmartClient.AseguradoDto>();
            AseguradowsDto.sApellidoPaterno = solDto.Asegurado.sApellidoPaterno;
            AseguradowsDto.sNSS = solDto.Asegurado.sNSS;
            AseguradowsDto.sApellidoMaterno = solDto.Asegurado.sApellidoMaterno;
            AseguradowsDto.sNombre = solDto.Asegurado.sNombre;
            AseguradowsDto.sCalle = solDto.Asegurado.sCalle;
            AseguradowsDto.sNumeroExterior = solDto.Asegurado.sNumeroExterior;
            AseguradowsDto.sNumeroInterior = solDto.Asegurado.sNumeroInterior;
            AseguradowsDto.sColonia = solDto.Asegurado.sColonia;
            AseguradowsDto.sCodigoPostal = solDto.Asegurado.sCodigoPostal;
            AseguradowsDto.sCURP = solDto.Asegurado.sCURP;
            AseguradowsDto.sTelefono = solDto.Asegurado.sTelefono;
            AseguradowsDto.sGenero = solDto.Asegurado.sGenero;
            AseguradowsDto.dFechaBajaSINDO = solDto.Asegurado.dFechaBajaSINDO;
            AseguradowsDto.bPuedeDarBaja = solDto.Asegurado.bPuedeDarBaja.Value;
            AseguradowsDto.sAdscripcion = solDto.Asegurado.sAdscripcion;
            AseguradowsDto.sCorreoElectronico = solDto.Asegurado.sCorreoElectronico;
            AseguradowsDto.sCveEstadoCivil = solDto.Asegurado.sCveEstadoCivil;
            // Medical unit and relationship codes come from the record's Aux fields, not from the
            // Asegurado sub-object that the mail entry in PerformOperation uses.
            AseguradowsDto.sCveUnidadMedica = solDto.sCveUnidadMedicaAux;
            AseguradowsDto.sCveParentesco = solDto.sCveParentescoAux;
            AseguradowsDto.sCveDelegacion = solDto.Asegurado.sCveDelegacion;
            AseguradowsDto.siCveEstatus = solDto.Asegurado.siCveEstatus;
            AseguradowsDto.siCveMovimiento = solDto.Asegurado.siCveMovimiento;
            AseguradowsDto.siCveMunicipio = solDto.Asegurado.siCveMunicipio;
            AseguradowsDto.siCveEntidadFederativa = solDto.Asegurado.siCveEntidadFederativa;
            AseguradowsDto.bBecario = solDto.Asegurado.bBecario.Value;

            EnvioInformacion.Instancia.DatosAsegurado.Add(AseguradowsDto);

            //Llamar el metodo del Envio de Informacion
            try
            {
                // On a WebException, AseguradoListwsDto stays empty, so nothing is written back
                // for this person.
                AseguradoListwsDto = EnvioSincro.EnvioAsegurados();
            }
            catch (WebException ex)
            {
                this.ObtieneError(ex);
            }
            //Actualizar los valores, pasando el objeto en especifico
            this.ActualizaStatusEnvioAsegurado(AseguradoListwsDto);
        }

        /// <summary>
        /// For each application the service returns, writes it back through UPDATE_SOLICITUD_SYNC
        /// when bEjecutado is set. Otherwise it stores the service's sMensaje in ExceptionList.
        /// Failures are reported only through ExceptionList, not through the return value.
        /// </summary>
        private bool ActualizaStatusEnvioSolicitud(List<wsBeldetorSyncSmartClient.SolicitudDto> listSolicitudes)
        {
            bool bResult = true;
            // The DAO shares the command's connection and transaction, so its updates take part in
            // whatever transaction the base class holds.
            SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            //Actualizar los datos del BELDETORAfiliados
            foreach (wsBeldetorSyncSmartClient.SolicitudDto solws in listSolicitudes)
            {
                if (solws.bEjecutado)
                {
                    try
                    {
                        // Each update is wrapped separately, so one failing row adds its message
                        // and the remaining rows are still processed.
                        solDao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(solws));
                    }
                    catch (Exception ex)
                    {
                        base.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    // A record the service did not execute is not updated locally. Its sMensaje is
                    // kept as an exception.
                    base.ExceptionList.Add(new AbstractException(solws.sMensaje));
                }
            }
            return bResult;
        }

        /// <summary>
        /// Same pattern as ActualizaStatusEnvioSolicitud for children: executed records go to
        /// UPDATE_NINO_SYNC, and the others add their sMensaje to ExceptionList.
        /// </summary>
        private bool ActualizaStatusEnvioNino(List<wsBeldetorSyncSmartClient.NinoDto> listNinos)
        {
            bool bResult = true;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            //Actualizar los datos del BELDETORAfiliados
            foreach (wsBeldetorSyncSmartClient.NinoDto NinowsDto in listNinos)
            {
                if (NinowsDto.bEjecutado)
                {
                    try
                    {
                        // Converts the returned service dto before the update, so the values
                        // written are those the service sent back, not the ones originally sent.
                        ninoDao.UPDATE_NINO_SYNC(ConvertToNinoDto(NinowsDto));
                    }
                    catch (Exception ex)
                    {
                        base.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new AbstractException(NinowsDto.sMensaje));
                }
            }
            return bResult;
        }
        /// <summary>
        /// Same pattern for insured persons: executed records go to UPDATE_ASEGURADO_SYNC, and the
        /// others add their sMensaje to ExceptionList.
        /// </summary>
        private bool ActualizaStatusEnvioAsegurado(List<wsBeldetorSyncSmartClient.AseguradoDto> listAsegurados)
        {
            bool bResult = true;
            AseguradoDao AsegDao = new AseguradoDao(sqlConnection, sqlTransaction);
            //Actualizar los datos del BELDETORAfiliados
            foreach (wsBeldetorSyncSmartClient.AseguradoDto AseguradoDto in listAsegurados)
            {
                if (AseguradoDto.bEjecutado)
                {
                    try
                    {
                        // A database error on one person is caught and recorded, so later persons
                        // in the returned list are still written.
                        AsegDao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(AseguradoDto));
                    }
                    catch (Exception ex)
                    {
                        base.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    base.ExceptionList.Add(new AbstractException(AseguradoDto.sMensaje));
                }
            }
            return bResult;
        }

        /// <summary>
        /// Convierte el Dto del WebServices en Dto de la Clase
        /// </summary>
        /// <param name="dtows"></param> Dto del WS
        /// <returns></returns> Dto de la clase
        private SolicitudDto ConvertToSolicitudDto(wsBeldetorSyncSmartClient.SolicitudDto dtows)
        {
            // Builds a new local dto from the service reply. Fields not assigned here, such as
            // priority and the cancellation fields, keep the defaults of a new SolicitudDto.
            SolicitudDto solDto = new SolicitudDto();
            solDto.siAnio = dtows.siAnio;
            solDto.dcFolio = dtows.dcFolio;
            solDto.sCURPNino = dtows.sCURPNino;
            solDto.dFechaEmision = dtows.dFechaEmision;
            solDto.dFechaProbableInscripcion = dtows.dFechaProbableInscripcion;
            solDto.dFechaOrientacionInicial = dtows.dFechaOrientacionInicial;
            solDto.sObservaciones = dtows.sObservaciones;
            solDto.iCveEstatus = dtows.iCveEstatus;
            solDto.dFechaInscripcion = dtows.dFechaInscripcion;
            solDto.dFechaTramite = dtows.dFechaTramite;
            // bEnviar takes the service's bEjecutado flag. Because only executed records reach
            // this conversion, it is true for every update made here.
            solDto.bEnviar = dtows.bEjecutado;
            solDto.iIdInternet = dtows.iIdInternet;
            solDto.iRedictaminacion = dtows.iRedictaminacion;
            return solDto;
        }

        /// <summary>
        /// Copies the ten child fields that GeneraNinoDto sends back into a local NinoDto for
        /// UPDATE_NINO_SYNC.
        /// </summary>
        private BELDETOR.Dto.NinoDto ConvertToNinoDto(wsBeldetorSyncSmartClient.NinoDto dtows)
        {
            BELDETOR.Dto.NinoDto ninoDto = new BELDETOR.Dto.NinoDto();
            ninoDto.sApellidoPaterno = dtows.sApellidoPaterno;
            ninoDto.sCURPNino = dtows.sCURPNino;
            ninoDto.sApellidoMaterno = dtows.sApellidoMaterno;
            ninoDto.sNombre = dtows.sNombre;
            ninoDto.dFechaNacimiento = dtows.dFechaNacimiento;
            ninoDto.dFechaInscripcion = dtows.dFechaInscripcion;
            ninoDto.sNSS = dtows.sNSS;
            ninoDto.sGenero = dtows.sGenero;
            ninoDto.siCveEstatus = dtows.siCveEstatus;
            ninoDto.iNumeroModificacion = dtows.iNumeroModificacion;
            return ninoDto;
        }

        /// <summary>
        /// Copies the returned insured-person fields into a local AseguradoDto. sCveUnidadMedica
        /// and sCveParentesco here carry the values that were sent from the Aux fields.
        /// </summary>
        private AseguradoDto ConvertToAseguradoDto(wsBeldetorSyncSmartClient.AseguradoDto dtows)
        {
            AseguradoDto asegDto = new AseguradoDto();
            asegDto.sApellidoPaterno = dtows.sApellidoPaterno;
            asegDto.sNSS = dtows.sNSS;
            asegDto.sApellidoMaterno = dtows.sApellidoMaterno;
            asegDto.sNombre = dtows.sNombre;
            asegDto.sCalle = dtows.sCalle;
            asegDto.sNumeroExterior = dtows.sNumeroExterior;
            asegDto.sNumeroInterior = dtows.sNumeroInterior;
            asegDto.sColonia = dtows.sColonia;
            asegDto.sCodigoPostal = dtows.sCodigoPostal;
            asegDto.sCURP = dtows.sCURP;
            asegDto.sTelefono = dtows.sTelefono;
            asegDto.sGenero = dtows.sGenero;
            asegDto.dFechaBajaSINDO = dtows.dFechaBajaSINDO;
            asegDto.bPuedeDarBaja = dtows.bPuedeDarBaja;
            asegDto.sAdscripcion = dtows.sAdscripcion;
            asegDto.sCorreoElectronico = dtows.sCorreoElectronico;
            asegDto.sCveEstadoCivil = dtows.sCveEstadoCivil;
            asegDto.sCveUnidadMedica = dtows.sCveUnidadMedica;
            asegDto.sCveParentesco = dtows.sCveParentesco;
            asegDto.sCveDelegacion = dtows.sCveDelegacion;
            asegDto.siCveEstatus = dtows.siCveEstatus;
            asegDto.siCveMovimiento = dtows.siCveMovimiento;
            asegDto.siCveMunicipio = dtows.siCveMunicipio;
            asegDto.siCveEntidadFederativa = dtows.siCveEntidadFederativa;
            asegDto.bBecario = dtows.bBecario;
            return asegDto;
        }

        #endregion
    }
}
