/*
 * Sends locally stored AseguradoDto, NinoDto, SolicitudDto and BajaDto records to a remote sync
 * service, then writes back locally each record the service returns as executed. PerformOperation
 * first sets the server address on EnvioInformacion.Instancia, then runs three steps per kind in a
 * fixed order. A Generar method reads pending rows through a DAO, clears the singleton's list and
 * refills it with web-service DTOs. An Enviar method sends that list. An Actualiza method converts
 * each returned entry flagged bEjecutado into a local DTO and stores it through the DAO. Most
 * failures are collected in ExceptionList or as validation errors instead of stopping the run.
 */
using BELDETOR.Command;
using BELDETOR.Command.Log;
using BELDETOR.Dao;
using BELDETOR.Dao.ACL;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.Proxy.Sincronizacion;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Collections.Generic;
using System.Net;

namespace IxdeVio.Web.Service.Command
{
    public class SincronizarBajasCmd : AbstractCmd
    {
        /// <summary>
        /// Copy of the last PerformOperation outcome, read by GetResult. It is false before the
        /// first run.
        /// </summary>
        private bool Resultado;
        private string strServer;

        /// <summary>
        /// AddressServBELDETORSync is the sync service address. It is applied to the shared singleton
        /// when the command runs, not here.
        /// </summary>
        public SincronizarBajasCmd(string AddressServBELDETORSync)
        {
            strServer = AddressServBELDETORSync;
            this.bIsEncrypted = true;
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

        /// <summary>
        /// Each kind is sent only when its Generar step left at least one entry in the singleton
        /// list, so an empty query skips the send and update for that kind alone. Later kinds still
        /// run because the Generar, Enviar and Actualiza methods catch their own errors. The result
        /// is false only when a WebException reaches the handler below.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResult = false;
            var instancia = EnvioInformacion.Instancia;
            // The Generar and Enviar steps each fetch EnvioInformacion.Instancia again and rely on
            // it being this same object, so the lists filled in one step are what the next one
            // sends. The address is set on it here, before any step.
            instancia.UrlServer = strServer;
            try
            {
                #region <-- Envio Asegurados -->
                GenerarListadoAsegurados();
                // Reads the list just filled by GenerarListadoAsegurados. That method's return
                // value is not checked, so the count is the only signal used.
                if (EnvioInformacion.Instancia.DatosAsegurado.Count > 0)
                {
                    // The update works from the list returned by the send, so entries absent from
                    // that returned list are neither updated nor reported here.
                    List<AseguradoDto> datosEnviados = this.EnviarAsegurados();
                    ActualizaStatusEnvioAsegurado(datosEnviados);
                }
                #endregion
                #region <-- Envio Ninos -->
                GenerarListadoNinos();
                if (EnvioInformacion.Instancia.DatosNinos.Count > 0)
                {
                    List<NinoDto> datosEnviados = this.EnviarNinos();
                    ActualizaStatusEnvioNinos(datosEnviados);
                }
                #endregion
                #region <-- Envio Solicitudes -->
                this.GenerarListadoSolicitudes();
                if (EnvioInformacion.Instancia.DatosSolicitud.Count > 0)
                {
                    List<SolicitudDto> datosEnviados = this.EnviarSolicitudes();
                    ActualizaStatusEnvioSolicitud(datosEnviados);
                }
                #endregion
                #region <-- Envio Bajas -->
                GenerarListadoBajas();
                if (EnvioInformacion.Instancia.DatosBaja.Count > 0)
                {
                    List<BajaDto> datosEnviados = this.EnviarBajas();
                    ActualizaStatusEnvioBajas(datosEnviados);
                }
                #endregion

                // Reached even when individual records failed to convert, send or update, because
                // the step methods record those failures themselves. Callers must inspect
                // ExceptionList and the validation errors to see partial failures.
                bResult = true;
            }
            catch (WebException webEx)
            {
                // The step methods already catch WebException inside their try blocks, so this
                // handler sees only one thrown outside them. It maps the status to a message and
                // makes the run report false.
                ObtieneError(webEx);
                bResult = false;
            }
            Resultado = bResult;
            return bResult;
        }

        /// <summary>
        /// Returns the flag saved at the end of PerformOperation. That flag is true whenever no
        /// WebException reached its handler, even if single records failed.
        /// </summary>
        public bool GetResult()
        {
            return this.Resultado;
        }
        /// <summary>
        /// bPuedeDarBaja is read with .Value, so a row with null there throws
        /// InvalidOperationException. The catch records the message and ends the loop, leaving the
        /// rows already copied in the list to be sent. The method returns true in every case.
        /// </summary>
        private bool GenerarListadoAsegurados()
        {
            bool bResult = true;
            AseguradoDto aseguradoDto = null;
            try
            {
                var dao = new AseguradoDao(sqlConnection, sqlTransaction);
                var datosLocales = dao.SEARCH_ASEGURADOS_SYNC();
                // The list is cleared only after the query succeeds. If SEARCH_ASEGURADOS_SYNC
                // throws, the list keeps whatever an earlier run left in it, and that content is
                // what the count check in PerformOperation sees.
                EnvioInformacion.Instancia.DatosAsegurado.Clear();
                foreach (var aseguradolocal in datosLocales)
                {
                    aseguradoDto = new global::IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AseguradoDto();
                    aseguradoDto.sApellidoPaterno = aseguradolocal.sApellidoPaterno;
                    aseguradoDto.sNSS = aseguradolocal.sNSS;
                    aseguradoDto.sApellidoMaterno = aseguradolocal.sApellidoMaterno;
                    aseguradoDto.sNombre = aseguradolocal.sNombre;
                    aseguradoDto.sCalle = aseguradolocal.sCalle;
                    aseguradoDto.sNumeroExterior = aseguradolocal.sNumeroExterior;
                    aseguradoDto.sNumeroInterior = aseguradolocal.sNumeroInterior;
                    aseguradoDto.sColonia = aseguradolocal.sColonia;
                    aseguradoDto.sCodigoPostal = aseguradolocal.sCodigoPostal;
                    aseguradoDto.sCURP = aseguradolocal.sCURP;
                    aseguradoDto.sTelefono = aseguradolocal.sTelefono;
                    aseguradoDto.sGenero = aseguradolocal.sGenero;
                    aseguradoDto.dFechaBajaSINDO = aseguradolocal.dFechaBajaSINDO;
                    aseguradoDto.bPuedeDarBaja = aseguradolocal.bPuedeDarBaja.Value;
                    aseguradoDto.sAdscripcion = aseguradolocal.sAdscripcion;
                    aseguradoDto.sCorreoElectronico = aseguradolocal.sCorreoElectronico;
                    aseguradoDto.sCveEstadoCivil = aseguradolocal.sCveEstadoCivil;
                    aseguradoDto.sCveUnidadMedica = aseguradolocal.sCveUnidadMedica;
                    aseguradoDto.sCveParentesco = aseguradolocal.sCveParentesco;
                    aseguradoDto.sCveDelegacion = aseguradolocal.sCveDelegacion;
                    aseguradoDto.siCveEstatus = aseguradolocal.siCveEstatus;
                    aseguradoDto.siCveMovimiento = aseguradolocal.siCveMovimiento;
                    aseguradoDto.siCveMunicipio = aseguradolocal.siCveMunicipio;
                    aseguradoDto.siCveEntidadFederativa = aseguradolocal.siCveEntidadFederativa;
                    aseguradoDto.iIdCatTipoTutor = aseguradolocal.iIdCatTipoTutor;
                    EnvioInformacion.Instancia.DatosAsegurado.Add(aseguradoDto);
                }
            }
            catch (System.Exception ex)
            {
                this.ExceptionList.Add(new AbstractException(ex.Message));
            }
            return bResult;
        }

        /// <summary>
        /// Sends the whole DatosAsegurado list through the singleton and returns whatever
        /// EnvioAsegurados gives back. On a WebException, the status message is added and the empty
        /// list created above is returned, so no local rows are updated.
        /// </summary>
        private List<AseguradoDto> EnviarAsegurados()
        {
            List<AseguradoDto> listSend = new List<AseguradoDto>();
            var instancia = EnvioInformacion.Instancia;
            try
            {                
                listSend = instancia.EnvioAsegurados();
                // Any entry in the singleton's sync exception list adds one general message that
                // points to the log. The entries themselves are not copied into this command's
                // errors.
                if (instancia.GetListExceptionSinc().Count > 0)
                {
                    this.AddValidationError("No se sincronizó la información de algunos Asegurados, favor de verificar el archivo Log.");
                }
            }
            catch (WebException webEx)
            {
                ObtieneError(webEx);
            }
            return listSend;
        }
        /// <summary>
        /// Only entries whose bEjecutado is true are written through UPDATE_ASEGURADO_SYNC; for the
        /// others, sMensaje becomes an ExceptionList entry. A failed update is recorded and the
        /// loop goes on with the next entry. The DAO is built outside the try, so an error there
        /// leaves the method. The return value is always true.
        /// </summary>
        private bool ActualizaStatusEnvioAsegurado(List<AseguradoDto> listAsegurados)
        {
            bool bResult = true;
            var dao = new AseguradoDao(sqlConnection, sqlTransaction);

            foreach (AseguradoDto dto in listAsegurados)
            {
                if (dto.bEjecutado)
                {
                    try
                    {
                        dao.UPDATE_ASEGURADO_SYNC(ConvertToAseguradoDto(dto));
                    }
                    catch (System.Exception ex)
                    {
                        this.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    this.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }
        /// <summary>
        /// Copies the returned fields into a local DTO for the update. iIdCatTipoTutor is sent by
        /// GenerarListadoAsegurados but is not copied back here.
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

        /// <summary>
        /// Follows the same order as GenerarListadoAsegurados, but for DatosNinos: query first,
        /// then clear, then refill. dFechaNacimiento, dFechaInscripcion, siCveEstatus and
        /// iNumeroModificacion are read with .Value. A null in any of them ends the loop at that
        /// row, records the message and keeps the earlier rows.
        /// </summary>
        private bool GenerarListadoNinos()
        {
            bool bResult = true;
            NinoDto ninoDto = null;
            try
            {
                var dao = new NinoDao(sqlConnection, sqlTransaction);
                var datosLocales = dao.SEARCH_NINO_SYNC();
                EnvioInformacion.Instancia.DatosNinos.Clear();
                foreach (var ninolocal in datosLocales)
                {
                    ninoDto = new NinoDto();
                    ninoDto.sApellidoPaterno = ninolocal.sApellidoPaterno;
                    ninoDto.sCURPNino = ninolocal.sCURPNino;
                    ninoDto.sApellidoMaterno = ninolocal.sApellidoMaterno;
                    ninoDto.sNombre = ninolocal.sNombre;
                    ninoDto.dFechaNacimiento = ninolocal.dFechaNacimiento.Value;
                    ninoDto.dFechaInscripcion = ninolocal.dFechaInscripcion.Value;
                    ninoDto.sNSS = ninolocal.sNSS;
                    ninoDto.sGenero = ninolocal.sGenero;
                    ninoDto.siCveEstatus = ninolocal.siCveEstatus.Value;
                    ninoDto.iNumeroModificacion = ninolocal.iNumeroModificacion.Value;
                    EnvioInformacion.Instancia.DatosNinos.Add(ninoDto);
                }
            }
            catch (System.Exception ex)
            {
                this.ExceptionList.Add(new AbstractException(ex.Message));
            }
            return bResult;
        }
        /// <summary>
        /// Works like EnviarAsegurados but uses EnvioNinos. On a WebException the empty list means
        /// no NinoDto rows are updated.
        /// </summary>
        private List<NinoDto> EnviarNinos()
        {
            List<NinoDto> listSend = new List<NinoDto>();
            var instancia = EnvioInformacion.Instancia;
            try
            {
                listSend = instancia.EnvioNinos();
                if (instancia.GetListExceptionSinc().Count > 0)
                {
                    this.AddValidationError("No se sincronizó la información de algunos Niños, favor de verificar el archivo Log.");
                }
            }
            catch (WebException webEx)
            {
                ObtieneError(webEx);
            }
            return listSend;
        }
        /// <summary>
        /// Updates each returned entry flagged bEjecutado through UPDATE_NINO_SYNC and records
        /// sMensaje for the others. A failure on one entry does not stop the loop. The return value
        /// is always true.
        /// </summary>
        private bool ActualizaStatusEnvioNinos(List<NinoDto> listNinos)
        {
            bool bResult = true;
            var dao = new NinoDao(sqlConnection, sqlTransaction);

            foreach (NinoDto dto in listNinos)
            {
                if (dto.bEjecutado)
                {
                    try
                    {
                        dao.UPDATE_NINO_SYNC(ConvertToNinoDto(dto));
                    }
                    catch (System.Exception ex)
                    {
                        this.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    this.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }
        /// <summary>
        /// Copies back all ten fields that GenerarListadoNinos sets.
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
        /// Fills DatosSolicitud from SEARCH_SOLICITUD_SYNC in the same query, clear, refill order.
        /// siAnio, dcFolio, iCveEstatus, bEnviar and most date fields are read with .Value. A null
        /// in one of them ends the loop with the message recorded, keeping the earlier rows.
        /// </summary>
        private bool GenerarListadoSolicitudes()
        {
            bool bResult = true;
            SolicitudDao dao;
            SolicitudDto solicitudDto = null;
            try
            {
                dao = new SolicitudDao(sqlConnection, sqlTransaction);
                var datosLocales = dao.SEARCH_SOLICITUD_SYNC();
                EnvioInformacion.Instancia.DatosSolicitud.Clear();
                foreach (BELDETOR.Dto.SolicitudDto solicitudlocal in datosLocales)
                {
                    solicitudDto = new SolicitudDto();
                    solicitudDto.siAnio = solicitudlocal.siAnio.Value;
                    solicitudDto.dcFolio = solicitudlocal.dcFolio.Value;
                    solicitudDto.sCURPNino = solicitudlocal.sCURPNino;
                    solicitudDto.dFechaEmision = solicitudlocal.dFechaEmision.Value;
                    solicitudDto.dFechaProbableInscripcion = solicitudlocal.dFechaProbableInscripcion.Value;
                    solicitudDto.dFechaOrientacionInicial = solicitudlocal.dFechaOrientacionInicial.Value;
                    solicitudDto.sObservaciones = solicitudlocal.sObservaciones;
                    solicitudDto.iCveEstatus = solicitudlocal.iCveEstatus.Value;
                    solicitudDto.dFechaInscripcion = solicitudlocal.dFechaInscripcion.Value;
                    solicitudDto.dFechaTramite = solicitudlocal.dFechaTramite.Value;
                    // bEjecutado starts out as the local bEnviar value. After sending, the update
                    // step reads bEjecutado from the returned list, and ConvertToSolicitudDto
                    // writes it back into bEnviar.
                    solicitudDto.bEjecutado = solicitudlocal.bEnviar.Value;
                    solicitudDto.iIdInternet = solicitudlocal.iIdInternet;
                    solicitudDto.iRedictaminacion = solicitudlocal.iRedictaminacion;
                    solicitudDto.iIdPrioridad = solicitudlocal.iPrioridad;
                    // The cancellation date is set only when present; otherwise the DTO keeps its
                    // own default for that field. The other cancellation and continuity fields are
                    // copied whether or not they are null.
                    if (solicitudlocal.dFechaCancelacion.HasValue)
                    {
                        solicitudDto.dFechaCancelacion = solicitudlocal.dFechaCancelacion.Value;
                    }
                    solicitudDto.iIdMedioCancelacion = solicitudlocal.iIdMedioCancelacion;
                    solicitudDto.iIdMotivoCancelacion = solicitudlocal.iIdMotivoCancelacion;
                    solicitudDto.iCveEstatusAlCancelar = solicitudlocal.iCveEstatusAlCancelar;
                    solicitudDto.bContinuidad = solicitudlocal.bContinuidad;
                    solicitudDto.dFechaContinuidad = solicitudlocal.dFechaContinuidad;
                    solicitudDto.iAnioReferenciaContinuidad = solicitudlocal.siAnioReferenciaContinuidad;
                    // Explicit cast from the nullable decimal to float?, so a null reference folio
                    // stays null.
                    solicitudDto.iFolioReferenciaContinuidad = (float?)solicitudlocal.dcFolioReferenciaContinuidad;
                    solicitudDto.bDiscapacidad = solicitudlocal.bDiscapacidad;
                    solicitudDto.cCveNumeroSalaDiscapacidad = solicitudlocal.sCveNumeroSalaDiscapacidad;

                    EnvioInformacion.Instancia.DatosSolicitud.Add(solicitudDto);
                }
            }
            catch (System.Exception ex)
            {
                this.ExceptionList.Add(new AbstractException(ex.Message));
            }
            return bResult;
        }
        /// <summary>
        /// Works like EnviarAsegurados but uses EnvioSolicitudes. On a WebException it returns an
        /// empty list.
        /// </summary>
        private List<SolicitudDto> EnviarSolicitudes()
        {
            List<SolicitudDto> listSend = new List<SolicitudDto>();
            var instancia = EnvioInformacion.Instancia;
            try
            {
                listSend = instancia.EnvioSolicitudes();
                if (instancia.GetListExceptionSinc().Count > 0)
                {
                    this.AddValidationError("No se sincronizó la información de algunas Solicitudes, favor de verificar el archivo Log.");
                }
            }
            catch (WebException webEx)
            {
                ObtieneError(webEx);
            }
            return listSend;
        }
        /// <summary>
        /// Writes back each returned request flagged bEjecutado through UPDATE_SOLICITUD_SYNC; the
        /// others add their sMensaje to ExceptionList. Per-entry failures do not stop the loop.
        /// </summary>
        private bool ActualizaStatusEnvioSolicitud(List<SolicitudDto> listSolicitudes)
        {
            bool bResult = true;
            var dao = new SolicitudDao(sqlConnection, sqlTransaction);

            foreach (SolicitudDto dto in listSolicitudes)
            {
                if (dto.bEjecutado)
                {
                    try
                    {
                        dao.UPDATE_SOLICITUD_SYNC(ConvertToSolicitudDto(dto));
                    }
                    catch (System.Exception ex)
                    {
                        this.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    this.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }
        /// <summary>
        /// Copies back only the fields up to iRedictaminacion. The priority, cancellation,
        /// continuity and disability values sent by GenerarListadoSolicitudes do not reach
        /// UPDATE_SOLICITUD_SYNC.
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
        /// Fills DatosBaja from SEARCH_BAJAS_SYNC with the same clear-then-copy order.
        /// iConsecutivo, dFechaReingreso, dFechaBaja and bEnviar are read with .Value, so a null
        /// there ends the loop at that row.
        /// </summary>
        private bool GenerarListadoBajas()
        {
            bool bResult = true;
            BajasDao dao;
            BajaDto bajaDto = null;
            try
            {
                dao = new BajasDao(sqlConnection, sqlTransaction);
                var datosLocales = dao.SEARCH_BAJAS_SYNC();
                EnvioInformacion.Instancia.DatosBaja.Clear();
                foreach (BELDETOR.Dto.BajaDto bajalocal in datosLocales)
                {
                    bajaDto = new BajaDto();
                    bajaDto.iConsecutivo = bajalocal.iConsecutivo.Value;
                    bajaDto.sCURPNino = bajalocal.sCURPNino;
                    bajaDto.dFechaReingreso = bajalocal.dFechaReingreso.Value;
                    bajaDto.dFechaBaja = bajalocal.dFechaBaja.Value;
                    bajaDto.sCveTipoBaja = bajalocal.sCveTipoBaja;
                    bajaDto.sCveMotivoBaja = bajalocal.sCveMotivoBaja;
                    bajaDto.sObservaciones = bajalocal.sObservaciones;
                    // As with requests, the local bEnviar flag travels in bEjecutado, and
                    // ConvertToBajaDto maps it back.
                    bajaDto.bEjecutado = bajalocal.bEnviar.Value;
                    EnvioInformacion.Instancia.DatosBaja.Add(bajaDto);
                }
            }
            catch (System.Exception ex)
            {
                this.ExceptionList.Add(new AbstractException(ex.Message));
            }
            return bResult;
        }
        /// <summary>
        /// Works like EnviarAsegurados but uses EnvioBaja. On a WebException it returns an empty
        /// list.
        /// </summary>
        private List<BajaDto> EnviarBajas()
        {
            List<BajaDto> listSend = new List<BajaDto>();
            var instancia = EnvioInformacion.Instancia;
            try
            {
                listSend = instancia.EnvioBaja();
                if (instancia.GetListExceptionSinc().Count > 0)
                {
                    this.AddValidationError("No se sincronizó la información de algunas Bajas, favor de verificar el archivo Log.");
                }
            }
            catch (WebException webEx)
            {
                ObtieneError(webEx);
            }
            return listSend;
        }
        /// <summary>
        /// Writes back each returned entry flagged bEjecutado through UPDATE_BAJA_SYNC and records
        /// sMensaje for the others. Errors on single entries are collected and the loop continues.
        /// </summary>
        private bool ActualizaStatusEnvioBajas(List<BajaDto> listBajas)
        {
            bool bResult = true;
            var dao = new BajasDao(sqlConnection, sqlTransaction);

            foreach (BajaDto dto in listBajas)
            {
                if (dto.bEjecutado)
                {
                    try
                    {
                        dao.UPDATE_BAJA_SYNC(ConvertToBajaDto(dto));
                    }
                    catch (System.Exception ex)
                    {
                        this.ExceptionList.Add(new AbstractException(ex.Message));
                    }
                }
                else
                {
                    this.ExceptionList.Add(new AbstractException(dto.sMensaje));
                }
            }
            return bResult;
        }
        /// <summary>
        /// Copies back all eight fields set by GenerarListadoBajas, mapping bEjecutado back into
        /// bEnviar.
        /// </summary>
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
            dto.bEnviar = dtows.bEjecutado;
            return dto;
        }

        /// <summary>
        /// Adds one Spanish validation message for each listed WebExceptionStatus and nothing for
        /// statuses not listed. It can run once from each Enviar method that catches a WebException
        /// and again from PerformOperation, so one run may collect several such messages.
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

    }
}
