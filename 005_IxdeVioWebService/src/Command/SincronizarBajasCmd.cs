/*
 * Sends four kinds of locally pending records to a sync web service in a fixed order: insured
 * people, children, applications and withdrawals. Each stage reads pending rows through a DAO on
 * the command's sqlConnection and sqlTransaction, then clears the matching list on the
 * EnvioInformacion singleton and refills it with web-service DTOs. When that list is not empty,
 * the stage sends it and writes each returned item back to the database, but only items the
 * service marked bEjecutado. Errors do not stop the run: DAO and mapping exceptions, and the
 * messages of items that were not executed, go into ExceptionList. WebExceptions raised while
 * sending become validation errors through ObtieneError.
 */
using BELDETOR.Command;
using BELDETOR.Framework.Exceptions;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using System;
using System.Net;
using System.Windows.Forms;
using IxdeVio.Web.Service.Proxy.Sincronizacion;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;


namespace IxdeVio.Web.Service.Command
{
    public class SincronizarBajasCmd : AbstractCmd
    {
        /// <summary>
        /// Holds the result of the last PerformOperation, which GetResult exposes. It is false
        /// until the command runs.
        /// </summary>
        private Boolean Resultado = new Boolean();
        /// <summary>
        /// Copied into EnvioInformacion.Instancia.UrlServer at the start of every run. The
        /// singleton keeps that URL for any later use of the same instance.
        /// </summary>
        private string strServer;

        public SincronizarBajasCmd(string AddressServBELDETORSync)
        {
            strServer = AddressServBELDETORSync;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SincronizarBajasCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }
        
        protected override bool PerformOperation()
        {
            bool loResult = false;
            EnvioInformacion loSyncInfo = EnvioInformacion.Instancia;
            // EnvioInformacion.Instancia is one shared object, so the four Datos lists filled
            // below and the URL set here are the state that every stage's send uses.
            loSyncInfo.UrlServer = strServer;
            try
            {
                //ENVIO DE ASEGURADOS 
                GenerarListadoAsegurados();
                // An empty list skips both the web call and the status update for this stage. The
                // same happens when the DAO search threw before the list was refilled.
                if (loSyncInfo.DatosAsegurado.Count > 0)
                {
                    List<AseguradoDto> listAsegurados = EnviarAsegurados();
                    ActualizaStatusEnvioAsegurado(listAsegurados);
                }

                //ENVIO DE NIÑOS
                GenerarListadoNinos();
                if (loSyncInfo.DatosNinos.Count > 0)
                {
                    List<NinoDto> listNinos = EnviarNinos();
                    ActualizaStatusEnvioNinos(listNinos);
                }

                //ENVIO DE SOLICITUDES
                GenerarListadoSolicitudes();
                if (loSyncInfo.DatosSolicitud.Count > 0)
                {
                    List<SolicitudDto> listSolicitudes = EnviarSolicitudes();
                    ActualizaStatusEnvioSolicitud(listSolicitudes);
                }

                //ENVIO DE BAJAS
                GenerarListadoBajas();
                if (loSyncInfo.DatosBaja.Count > 0)
                {
                    List<BajaDto> listBajas = EnviarBajas();
                    ActualizaStatusEnvioBajas(listBajas);
                }

                // This is reached even when a send failed inside EnviarAsegurados, EnviarNinos,
                // EnviarSolicitudes or EnviarBajas, since each catches its own WebException. So
                // true does not mean that every record was synchronised; check ExceptionList and
                // the validation errors.
                loResult = true;
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                loResult = false;
            }
            // Stored before returning so that GetResult gives the same value as PerformOperation.
            Resultado = loResult;
            return Resultado;
        }
        public Boolean GetResult()
        {
            return Resultado;
        }

        #region '== ASEGURADOS =='
        /// <summary>
        /// Builds the outgoing insured-person list from the rows SEARCH_ASEGURADOS_SYNC returns.
        /// blResult is never changed, so every path returns true. PerformOperation ignores this
        /// value, so failures show only in ExceptionList.
        /// </summary>
        private bool GenerarListadoAsegurados()
        {
            bool blResult = true;
            try
            {
                AseguradoDao loDao = new AseguradoDao(sqlConnection, sqlTransaction);
                List<BELDETOR.Dto.AseguradoDto> listAsegurados = loDao.SEARCH_ASEGURADOS_SYNC();


                // The list is cleared only after the search has succeeded, then refilled row by
                // row.
                EnvioInformacion.Instancia.DatosAsegurado.Clear();
                AseguradoDto loWSAseg;
                foreach (BELDETOR.Dto.AseguradoDto Aseg in listAsegurados)
                {
                    loWSAseg = new AseguradoDto();
                    loWSAseg.sApellidoPaterno = Aseg.sApellidoPaterno;
                    loWSAseg.sNSS = Aseg.sNSS;
                    loWSAseg.sApellidoMaterno = Aseg.sApellidoMaterno;
                    loWSAseg.sNombre = Aseg.sNombre;
                    loWSAseg.sCalle = Aseg.sCalle;
                    loWSAseg.sNumeroExterior = Aseg.sNumeroExterior;
                    loWSAseg.sNumeroInterior = Aseg.sNumeroInterior;
                    loWSAseg.sColonia = Aseg.sColonia;
                    loWSAseg.sCodigoPostal = Aseg.sCodigoPostal;
                    loWSAseg.sCURP = Aseg.sCURP;
                    loWSAseg.sTelefono = Aseg.sTelefono;
                    loWSAseg.sGenero = Aseg.sGenero;
                    loWSAseg.dFechaBajaSINDO = Aseg.dFechaBajaSINDO;
                    // If the source value is null, this cast throws. The catch below records the
                    // message, and the rows after it are not added, so the list sent holds only
                    // the rows mapped before the failure.
                    loWSAseg.bPuedeDarBaja = (Boolean)Aseg.bPuedeDarBaja;
                    loWSAseg.sAdscripcion = Aseg.sAdscripcion;
                    loWSAseg.sCorreoElectronico = Aseg.sCorreoElectronico;
                    loWSAseg.sCveEstadoCivil = Aseg.sCveEstadoCivil;
                    loWSAseg.sCveUnidadMedica = Aseg.sCveUnidadMedica;
                    loWSAseg.sCveParentesco = Aseg.sCveParentesco;
                    loWSAseg.sCveDelegacion = Aseg.sCveDelegacion;
                    loWSAseg.siCveEstatus = Aseg.siCveEstatus;
                    loWSAseg.siCveMovimiento = Aseg.siCveMovimiento;
                    loWSAseg.siCveMunicipio = Aseg.siCveMunicipio;
                    loWSAseg.siCveEntidadFederativa = Aseg.siCveEntidadFederativa;
                    loWSAseg.bBecario = (bool)Aseg.bBecario;

                    EnvioInformacion.Instancia.DatosAsegurado.Add(loWSAseg);
                }

            }
            catch (Exception ex)
            {
                // The exception is recorded but not rethrown, so PerformOperation goes on and
                // sends whatever was added before the failure.
                ExceptionList.Add(new AbstractException(ex.Message));
            }
            return blResult;
        }

        /// <summary>
        /// Returns the list the service sends back, with per-item bEjecutado and sMensaje. On a
        /// WebException it returns the empty list made above, so the status update that follows
        /// does nothing.
        /// </summary>
        private List<AseguradoDto> EnviarAsegurados()
        {
            List<AseguradoDto> listAsegurados = new List<AseguradoDto>();
            EnvioInformacion info = EnvioInformacion.Instancia;
            try
            {
                listAsegurados = info.EnvioAsegurados();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            return listAsegurados;
        }

        /// <summary>
        /// Handles items one by one, so one failing update does not stop the rest. For example,
        /// with three returned items where the second has bEjecutado false, the first and third are
        /// updated and the second's sMensaje is added to ExceptionList. The return value is true on
        /// every path.
        /// </summary>
        private bool ActualizaStatusEnvioAsegurado(List<AseguradoDto> listAsegurados)
        {
            bool blResult = true;
            AseguradoDao loDao = new AseguradoDao(sqlConnection, sqlTransaction);
            foreach (AseguradoDto item in listAsegurados)
            {
                if (item.bEjecutado)
                {
                    try
                    {
                        loDao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(item));
                    }

                    catch (Exception ex)
                    {
                        ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    ExceptionList.Add(new AbstractException(item.sMensaje));
                }
            }
            return blResult;
        }

        /// <summary>
        /// Copies the same fields as the outgoing mapping except bBecario. That field is not set
        /// here, so the DAO update receives the value of a newly created BELDETOR.Dto.AseguradoDto.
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
            return dto;
        }

        #endregion

        #region '== NINOS =='
        /// <summary>
        /// Builds the outgoing child list from SEARCH_NINO_SYNC. It follows the same
        /// clear-then-fill and catch-and-record pattern as GenerarListadoAsegurados.
        /// </summary>
        private bool GenerarListadoNinos()
        {
            bool blResult = true;
            try
            {
                NinoDao loDao = new NinoDao(sqlConnection, sqlTransaction);
                List<BELDETOR.Dto.NinoDto> listNinos = loDao.SEARCH_NINO_SYNC();
                EnvioInformacion.Instancia.DatosNinos.Clear();
                NinoDto loWSNino;
                foreach (BELDETOR.Dto.NinoDto Ninos in listNinos)
                {
                    loWSNino = new NinoDto();
                    loWSNino.sApellidoPaterno = Ninos.sApellidoPaterno;
                    loWSNino.sCURPNino = Ninos.sCURPNino;
                    loWSNino.sApellidoMaterno = Ninos.sApellidoMaterno;
                    loWSNino.sNombre = Ninos.sNombre;
                    // This cast, the .Value on dFechaInscripcion and the two casts that follow
                    // throw when the source value is null. The catch then ends the mapping and
                    // keeps only the children already added.
                    loWSNino.dFechaNacimiento = (DateTime)Ninos.dFechaNacimiento;
                    loWSNino.dFechaInscripcion = Ninos.dFechaInscripcion.Value;
                    loWSNino.sNSS = Ninos.sNSS;
                    loWSNino.sGenero = Ninos.sGenero;
                    loWSNino.siCveEstatus = (short)Ninos.siCveEstatus;
                    loWSNino.iNumeroModificacion = (int)Ninos.iNumeroModificacion;
                    EnvioInformacion.Instancia.DatosNinos.Add(loWSNino);
                }

            }
            catch (Exception ex)
            {
                ExceptionList.Add(new AbstractException(ex.Message));
            }
            return blResult;
        }

        /// <summary>
        /// Sends DatosNinos through the singleton. A WebException becomes a validation error and
        /// the empty list is returned, so no child row is updated.
        /// </summary>
        private List<NinoDto> EnviarNinos()
        {
            bool blResult = false;
            List<NinoDto> listNinos = new List<NinoDto>();
            EnvioInformacion info = EnvioInformacion.Instancia;
            try
            {

                listNinos = info.EnvioNinos();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            return listNinos;
        }

        /// <summary>
        /// Writes back each child the service marked bEjecutado. The sMensaje of every other child
        /// goes into ExceptionList, and each update exception is caught on its own so the loop
        /// continues.
        /// </summary>
        private bool ActualizaStatusEnvioNinos(List<NinoDto> listNinos)
        {
            bool blResult = true;
            NinoDao loDao = new NinoDao(sqlConnection, sqlTransaction);
            foreach (NinoDto item in listNinos)
            {
                if (item.bEjecutado)
                {
                    try
                    {
                        loDao.UPDATE_NINO_SYNC(ConvertToNinoDto(item));
                    }

                    catch (Exception ex)
                    {
                        ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    ExceptionList.Add(new AbstractException(item.sMensaje));
                }
            }
            return blResult;
        }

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

        #endregion

        #region '== SOLICITUDES =='
        /// <summary>
        /// Builds the outgoing application list from SEARCH_SOLICITUD_SYNC with the same
        /// clear-then-fill pattern.
        /// </summary>
        private bool GenerarListadoSolicitudes()
        {
            bool blResult = true;
            SolicitudDao loDao;
            BELDETOR.Dto.SolicitudDto loDto = new BELDETOR.Dto.SolicitudDto();
            try
            {
                loDao = new SolicitudDao(sqlConnection, sqlTransaction);
                List<BELDETOR.Dto.SolicitudDto> listSolicitudes = loDao.SEARCH_SOLICITUD_SYNC();
                EnvioInformacion.Instancia.DatosSolicitud.Clear();

                SolicitudDto loWSSol;
                foreach (BELDETOR.Dto.SolicitudDto Sols in listSolicitudes)
                {
                    loWSSol = new SolicitudDto();
                    // Each of these casts on nullable source fields throws when the value is null.
                    // The rest of the list is then left unbuilt and the exception message is
                    // recorded.
                    loWSSol.siAnio = (short)Sols.siAnio;
                    loWSSol.dcFolio = (Decimal)Sols.dcFolio;
                    loWSSol.sCURPNino = Sols.sCURPNino;
                    loWSSol.dFechaEmision = (DateTime)Sols.dFechaEmision;
                    loWSSol.dFechaProbableInscripcion = (DateTime)Sols.dFechaProbableInscripcion;
                    loWSSol.dFechaOrientacionInicial = (DateTime)Sols.dFechaOrientacionInicial;
                    loWSSol.sObservaciones = Sols.sObservaciones;
                    loWSSol.iCveEstatus = (short)Sols.iCveEstatus;
                    loWSSol.dFechaInscripcion = (DateTime)Sols.dFechaInscripcion;
                    loWSSol.dFechaTramite = (DateTime)Sols.dFechaTramite;
                    // On the way out, bEjecutado carries the local bEnviar flag. On the way back,
                    // the service's value of bEjecutado decides whether the row is updated.
                    loWSSol.bEjecutado = (bool)Sols.bEnviar;
                    loWSSol.iIdInternet = Sols.iIdInternet;
                    loWSSol.iRedictaminacion = Sols.iRedictaminacion;
                    loWSSol.iIdPrioridad = Sols.iPrioridad;
                    // dFechaCancelacion is null for applications that were never cancelled, so it
                    // is copied only when it has a value.
                    if (Sols.dFechaCancelacion.HasValue)
                        loWSSol.dFechaCancelacion = Sols.dFechaCancelacion.Value;
                    loWSSol.iIdMedioCancelacion=  Sols.iIdMedioCancelacion;
                    loWSSol.iIdMotivoCancelacion= Sols.iIdMotivoCancelacion;
                    loWSSol.iCveEstatusAlCancelar = Sols.iCveEstatusAlCancelar;
                    EnvioInformacion.Instancia.DatosSolicitud.Add(loWSSol);
                }

            }
            catch (Exception ex)
            {
                ExceptionList.Add(new AbstractException(ex.Message));
            }
            return blResult;
        }

        private List<SolicitudDto> EnviarSolicitudes()
        {
            bool blResult = false;
            List<SolicitudDto> listSolicitudes = new List<SolicitudDto>();
            EnvioInformacion info = EnvioInformacion.Instancia;
            try
            {
                // As in the other stages, a WebException produces a validation error and an empty
                // list, so no application row is updated.
                listSolicitudes = info.EnvioSolicitudes();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            return listSolicitudes;
        }

        /// <summary>
        /// Updates only applications that the service returned with bEjecutado true. For the
        /// others, the service's sMensaje is recorded in ExceptionList.
        /// </summary>
        private bool ActualizaStatusEnvioSolicitud(List<SolicitudDto> listSolicitudes)
        {
            bool blResult = true;
            SolicitudDao loDao = new SolicitudDao(sqlConnection, sqlTransaction);
            foreach (SolicitudDto item in listSolicitudes)
            {
                if (item.bEjecutado)
                {
                    try
                    {

                        loDao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(item));
                    }

                    catch (Exception ex)
                    {
                        ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    ExceptionList.Add(new AbstractException(item.sMensaje));
                }
            }
            return blResult;
        }

        /// <summary>
        /// Only the fields set here reach the DAO update. The others keep the values of a newly
        /// created BELDETOR.Dto.SolicitudDto.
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
            // Only items with bEjecutado true reach this conversion, so bEnviar is set to true for
            // every row passed to UPDATE_SOLICITUD_SYNC.
            dto.bEnviar = dtows.bEjecutado;
            dto.iIdInternet = dtows.iIdInternet;
            dto.iRedictaminacion = dtows.iRedictaminacion;
            return dto;
        }
        #endregion

        #region '== BAJAS =='
        /// <summary>
        /// Builds the outgoing withdrawal list from SEARCH_BAJAS_SYNC. It clears DatosBaja only
        /// after the search succeeds.
        /// </summary>
        private bool GenerarListadoBajas()
        {
            bool blResult = true;
            BajasDao loDao;
            BELDETOR.Dto.BajaDto loDto = new BELDETOR.Dto.BajaDto();
            try
            {
                loDao = new BajasDao(sqlConnection, sqlTransaction);
                List<BELDETOR.Dto.BajaDto> listBajas = loDao.SEARCH_BAJAS_SYNC();
                EnvioInformacion.Instancia.DatosBaja.Clear();

                BajaDto loWSBaja;
                foreach (BELDETOR.Dto.BajaDto baja in listBajas)
                {
                    loWSBaja = new BajaDto();
                    // The casts on iConsecutivo and the two dates, and the bool cast on bEnviar,
                    // throw when the value is null. That stops the mapping with the withdrawals
                    // added so far.
                    loWSBaja.iConsecutivo = (int)baja.iConsecutivo;
                    loWSBaja.sCURPNino = baja.sCURPNino;
                    loWSBaja.dFechaReingreso = (DateTime)baja.dFechaReingreso;
                    loWSBaja.dFechaBaja = (DateTime)baja.dFechaBaja;
                    loWSBaja.sCveTipoBaja = baja.sCveTipoBaja;
                    loWSBaja.sCveMotivoBaja = baja.sCveMotivoBaja;
                    loWSBaja.sObservaciones = baja.sObservaciones;
                    // The local bEnviar flag is sent in bEjecutado. The service's returned
                    // bEjecutado then selects which rows ActualizaStatusEnvioBajas updates.
                    loWSBaja.bEjecutado = (bool)baja.bEnviar;
                    EnvioInformacion.Instancia.DatosBaja.Add(loWSBaja);
                }

            }
            catch (Exception ex)
            {
                ExceptionList.Add(new AbstractException(ex.Message));
            }
            return blResult;
        }

        /// <summary>
        /// Sends DatosBaja. On a WebException it records a validation error and returns an empty
        /// list, so no withdrawal is updated.
        /// </summary>
        private List<BajaDto> EnviarBajas()
        {
            bool blResult = false;
            List<BajaDto> listBajas = new List<BajaDto>();
            EnvioInformacion info = EnvioInformacion.Instancia;
            try
            {
                listBajas = info.EnvioBaja();
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
            }
            return listBajas;
        }

        /// <summary>
        /// Updates each withdrawal the service executed and records the sMensaje of each one it did
        /// not. Per-item exceptions are caught, so the loop always reaches the end of the list.
        /// </summary>
        private bool ActualizaStatusEnvioBajas(List<BajaDto> listBajas)
        {
            bool blResult = true;
            BajasDao loDao = new BajasDao(sqlConnection, sqlTransaction);
            foreach (BajaDto item in listBajas)
            {
                if (item.bEjecutado)
                {
                    try
                    {

                        loDao.UPDATE_BAJA_SYNC(ConvertToBajaDto(item));
                    }

                    catch (Exception ex)
                    {
                        ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    ExceptionList.Add(new AbstractException(item.sMensaje));
                }
            }
            return blResult;
        }

        private BELDETOR.Dto.BajaDto ConvertToBajaDto(BajaDto dtows)
        {
            BELDETOR.Dto.BajaDto dto = new BELDETOR.Dto.BajaDto();
            dto.iConsecutivo = dtows.iConsecutivo;
            dto.sCURPNino = dtows.sCURPNino;
            dto.dFechaReingreso = dtows.dFechaReingreso;
            dto.dFechaBaja = dtows.dFechaBaja;
            dto.sCveTipoBaja = dtows.sCveTipoBaja;
            dto.sCveMotivoBaja = dtows.sCveMotivoBaja;
            dto.sObservaciones = dtows.sObservaciones;
            // Only items with bEjecutado true are converted, so bEnviar is true in every update
            // sent to UPDATE_BAJA_SYNC.
            dto.bEnviar = dtows.bEjecutado;
            return dto;
        }
        #endregion

        #region "== OBTENER ERROR =="
        /// <summary>
        /// Turns a WebException status into one Spanish validation error, and statuses without a
        /// case add nothing. Each send method and PerformOperation can call it, so messages add up:
        /// for example, when the child and withdrawal sends both time out, two Timeout messages are
        /// added in one run.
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

                // A WebException with the Success status still adds a message, and that message
                // says no error was found.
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

                default:

                    break;

            }
        }
        #endregion

    }
}
