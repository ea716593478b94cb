/*
 * Downloads enrollment requests from the inscription server, stores each one locally as a file of
 * request, child, insured person and employer records, then confirms back to the server which
 * requests were received. PerformOperation drives it in a fixed order: read the server date,
 * download, save each request through GuardaSolicitudes, then confirm with the accumulated list of
 * successful requests. GuardaSolicitudes either skips a request already present locally or saves
 * it through GuardaExpediente, sorting each into the correct or failed list. A WebException is
 * turned into a Spanish validation message by ObtieneError. Callers read the date and both lists
 * through the public getters after execution.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Net;
using BELDETOR.Command;
using BELDETOR.Command.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class DescargaSolicitudesInfoGuarderiaCmd : AbstractCmd
    {
        #region Constructores, Propiedades y Metodos Abstractos
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private NinoDto ninoDto = new NinoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        /// <summary>
        /// Server DTOs that were either saved now or already stored earlier; this exact list is
        /// what ConfirmaDescarga sends back to the server, so a request missing from it is not
        /// confirmed.
        /// </summary>
        private List<wsInscripcion.SolicitudDto> solicitudesCorrectas = new List<wsInscripcion.SolicitudDto>();
        private ExceptionList listException = new ExceptionList();
        /// <summary>
        /// Local DTOs whose save returned exceptions; these are never added to the confirmation
        /// list.
        /// </summary>
        private List<SolicitudDto> solicitudesIncorrectas = new List<SolicitudDto>();
        /// <summary>
        /// Stays DateTime.MinValue until PerformOperation fetches the server date, so
        /// GetFechaServidor before execution returns MinValue.
        /// </summary>
        private DateTime dFechaServidor = DateTime.MinValue;

        public DescargaSolicitudesInfoGuarderiaCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DescargaSolicitudesInfoGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            return string.Empty;
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// The confirmation runs only after every downloaded request has been processed, so it
        /// reports the final correct list. Only WebException is caught here; other exceptions
        /// raised while saving, such as a parse or substring error, leave this method uncaught.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool result = false;
            try
            {
                DescargaSol descargaSol = DescargaSol.Instancia;
                // Fetched first so the server date is available through GetFechaServidor even if
                // the download later fails.
                dFechaServidor = descargaSol.ObtieneFechaServidor(Constants.gsServerInscripcion);

                solicitudesIncorrectas = GuardaSolicitudes(
                        descargaSol.Descarga(Constants.gsServerInscripcion)
                        );

                // The method's result comes from the server's confirmation answer, not from
                // whether every request saved; a run with failed requests can still return true.
                result = descargaSol.ConfirmaDescarga(Constants.gsServerInscripcion, solicitudesCorrectas);
            }
            catch (WebException ex)
            {
                // Converts the network failure into a validation error on the command before
                // reporting false.
                ObtieneError(ex);
                result = false;

            }
            return result;
        }

        #region metodos
        /// <summary>
        /// Maps the exception status to one Spanish message per listed case; a status not listed in
        /// the switch adds no validation error, so the command returns false without a message.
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
        /// Valid only after PerformOperation has run.
        /// </summary>
        public DateTime GetFechaServidor()
        {
            return dFechaServidor;
        }
        /// <summary>
        /// Returns the field itself, so the caller sees and shares the same list instance.
        /// </summary>
        public List<SolicitudDto> GetListaErroneas()
        {
            return solicitudesIncorrectas;
        }
        /// <summary>
        /// Same list that was passed to ConfirmaDescarga, returned by reference.
        /// </summary>
        public List<wsInscripcion.SolicitudDto> GetListaCorrectas()
        {
            return solicitudesCorrectas;
        }
        /// <summary>
        /// Builds local DTOs from each server request, then decides per request whether to save it.
        /// With an empty array the loop does not run and the returned list is whatever
        /// solicitudesIncorrectas already held.
        /// </summary>
        private List<SolicitudDto> GuardaSolicitudes(wsInscripcion.SolicitudDto[] lstSolicitudes)
        {
            NinoDto dtoNino;
            AseguradoDto dtoAsegurado;
            // Created once outside the loop and reused for every request; each iteration
            // overwrites its fields before it is passed to GuardaExpediente.
            EmpresaAseguradoDto empresaDto = new EmpresaAseguradoDto();
            SolicitudDto soli;

            for (int i = 0; i <= lstSolicitudes.Length - 1; i++)
            {
                soli = new SolicitudDto();
                soli.StartNullDto();

                wsInscripcion.SolicitudDto oSolicitud = lstSolicitudes[i];
                dtoNino = new NinoDto();
                dtoAsegurado = new AseguradoDto();

                soli.iIdInternet = oSolicitud.iIdInternet;
                soli.iPrioridad = oSolicitud.Prioridad.iIdPrioridad;
                soli.siAnio = oSolicitud.siAnio;
                soli.dcFolio = oSolicitud.dcFolio;
                soli.sCURPNino = oSolicitud.Menor.sCURPNino;
                soli.sFolioInternet = oSolicitud.sFolioInternet;
                // Parses through the string form so the server value fits a short; a value outside
                // the short range throws OverflowException.
                soli.iCveEstatus = short.Parse(oSolicitud.iCveEstatus.ToString());
                soli.dFechaEmision = oSolicitud.dFechaEmision;
                soli.dFechaInscripcion = default(DateTime?); //Hasta la inscripcion se guarda el campo
                soli.dFechaOrientacionInicial = default(DateTime?); //Hasta la orientacion se guarda el campo
                soli.dFechaProbableInscripcion = default(DateTime?); /*Se debe calcular cada vez que se modifique la prioridad*/
                soli.dFechaCancelacion = oSolicitud.dFechaCancelacion;

                // Status remapping happens before the tramite-date decision; for example a server
                // status of 12 becomes 1 here and then clears dFechaTramite, while 11 becomes 2
                // and takes dFechaEmision as its tramite date.
                if (soli.iCveEstatus == 12 /*(Inscrito)*/ )
                {
                    soli.iCveEstatus = 1;
                }
                if (soli.iCveEstatus == 11 /*(EnTramiteCancelado)*/ )
                {
                    soli.iCveEstatus = 2;
                }
                // Any status other than 1 or 2 after remapping leaves dFechaTramite untouched by
                // this block.
                if (soli.iCveEstatus == 1 || soli.iCveEstatus == 12)
                {
                    soli.dFechaTramite = default(DateTime?);
                }
                else if (soli.iCveEstatus == 2)
                {
                    soli.dFechaTramite = oSolicitud.dFechaEmision;
                }
                soli.sObservaciones = oSolicitud.sObservaciones;
                soli.iRedictaminacion = 0;

                // The server sends -1 to mean no value; each of these three checks turns -1 into
                // null on the local DTO and copies any other number.
                if (oSolicitud.MedioCancelacionDto.iIdMedioCancelacion == -1)
                {
                    soli.iIdMedioCancelacion = null;
                }
                else
                {
                    soli.iIdMedioCancelacion = oSolicitud.MedioCancelacionDto.iIdMedioCancelacion;
                }
                if (oSolicitud.MotivoCancelacionDto.iIdMotivoCancelacion == -1)
                {
                    soli.iIdMotivoCancelacion = null;
                }
                else
                {
                    soli.iIdMotivoCancelacion = oSolicitud.MotivoCancelacionDto.iIdMotivoCancelacion;
                }
                if (oSolicitud.iCveEstatusAlCancelar == -1)
                {
                    soli.iCveEstatusAlCancelar = null;
                }
                else
                {
                    soli.iCveEstatusAlCancelar = oSolicitud.iCveEstatusAlCancelar;
                }

                dtoNino.sApellidoPaterno = oSolicitud.Menor.sApellidoPaterno;
                dtoNino.sApellidoMaterno = oSolicitud.Menor.sApellidoMaterno;
                dtoNino.sNombre = oSolicitud.Menor.sNombre;
                dtoNino.dFechaNacimiento = oSolicitud.Menor.dFechaNacimiento;
                dtoNino.sCURPNino = oSolicitud.Menor.sCURPNino;
                // Child and insured person take the raw server status, not the remapped one, so a
                // server 12 stays 12 here while the request holds 1.
                dtoNino.siCveEstatus = short.Parse(oSolicitud.iCveEstatus.ToString());
                dtoNino.sNSS = oSolicitud.Asegurado.sNSS;
                dtoNino.dFechaInscripcion = default(DateTime?); //Hasta la inscripcion se guarda el campo
                dtoNino.sGenero = oSolicitud.Menor.sGenero;

                dtoAsegurado.sApellidoPaterno = oSolicitud.Asegurado.sApellidoPaterno;
                dtoAsegurado.sApellidoMaterno = oSolicitud.Asegurado.sApellidoMaterno;
                dtoAsegurado.sNombre = oSolicitud.Asegurado.sNombre;
                dtoAsegurado.siCveEstatus = short.Parse(oSolicitud.iCveEstatus.ToString());
                dtoAsegurado.sCalle = oSolicitud.Asegurado.sCalle;
                dtoAsegurado.sNumeroExterior = oSolicitud.Asegurado.sNumeroExterior;
                dtoAsegurado.sNumeroInterior = oSolicitud.Asegurado.sNumeroInterior;
                dtoAsegurado.sColonia = oSolicitud.Asegurado.sColonia;
                dtoAsegurado.siCveMunicipio = oSolicitud.Asegurado.siCveMunicipio;
                dtoAsegurado.siCveEntidadFederativa = oSolicitud.Asegurado.siCveEntidadFederativa;
                dtoAsegurado.sCodigoPostal = oSolicitud.Asegurado.sCodigoPostal;
                dtoAsegurado.sTelefono = oSolicitud.Asegurado.sTelefono;
                dtoAsegurado.sGenero = oSolicitud.Asegurado.sGenero;
                dtoAsegurado.sAdscripcion = oSolicitud.Asegurado.sAdscripcion;
                dtoAsegurado.sCorreoElectronico = oSolicitud.Asegurado.sCorreoElectronico;
                dtoAsegurado.sCveEstadoCivil = oSolicitud.Asegurado.sCveEstadoCivil;
                dtoAsegurado.sCveParentesco = oSolicitud.Asegurado.sCveParentesco;
                dtoAsegurado.sCURP = oSolicitud.Asegurado.sCURP;
                dtoAsegurado.sNSS = oSolicitud.Asegurado.sNSS;
                dtoAsegurado.sCveUnidadMedica = oSolicitud.Asegurado.sCveUnidadMedica;
                dtoAsegurado.sCveParentesco = oSolicitud.Asegurado.sCveParentesco;
                dtoAsegurado.sCveDelegacion = oSolicitud.Asegurado.sCveDelegacion;
                dtoAsegurado.siCveMovimiento = 0;

                dtoAsegurado.bPuedeDarBaja = oSolicitud.Asegurado.bPuedeDarBaja;
                dtoAsegurado.bBecario = oSolicitud.Asegurado.bBecario;
                // Forced to true for every downloaded insured person, regardless of the server
                // value.
                dtoAsegurado.bVerificarDerecho = true;
                dtoAsegurado.bAdaptacion = oSolicitud.Asegurado.bAdaptacion;
                // SINDO-related fields start empty for every download instead of being copied from
                // the server.
                dtoAsegurado.dFechaBajaSINDO = default(DateTime?);
                dtoAsegurado.dFechaUltimaVerificacion = default(DateTime?);
                dtoAsegurado.iEstatusSINDO = null;

                empresaDto.sRazonSocial = oSolicitud.Empresa.sRazonSocial;
                empresaDto.sRegistroPatronal = oSolicitud.Empresa.sRegistroPatronal;
                // Takes the two characters just before the last one of the employer registration;
                // for an 11-character value the start index is 8 and characters 8 and 9 are kept.
                // A value shorter than 3 characters makes Substring throw
                // ArgumentOutOfRangeException.
                empresaDto.sCveModalidad = oSolicitud.Empresa.sRegistroPatronal.Substring(oSolicitud.Empresa.sRegistroPatronal.Length - 3, 2).ToString();
                empresaDto.sCalle = oSolicitud.Empresa.sCalle;
                empresaDto.sNumeroExterior = oSolicitud.Empresa.sNumeroExterior;
                empresaDto.sNumeroInterior = oSolicitud.Empresa.sNumeroInterior;
                empresaDto.sColonia = oSolicitud.Empresa.sColonia;
                empresaDto.sCodigoPostal = oSolicitud.Empresa.sCodigoPostal;
                empresaDto.sHorarioTrabajoInicio = oSolicitud.Empresa.sHorarioTrabajoInicio;
                empresaDto.sHorarioTrabajoFin = oSolicitud.Empresa.sHorarioTrabajoFin;
                empresaDto.sTelefono = oSolicitud.Empresa.sTelefono;
                empresaDto.sExts = oSolicitud.Empresa.sExts;
                empresaDto.sHorarioObservaciones = oSolicitud.Empresa.sHorarioObservaciones;
                empresaDto.sNSS = oSolicitud.Asegurado.sNSS;
                empresaDto.sPuesto = oSolicitud.Empresa.sPuesto;
                empresaDto.sMatricula = oSolicitud.Empresa.sMatricula;
                empresaDto.siCveEntidadFederativa = oSolicitud.Empresa.siCveEntidadFederativa;
                empresaDto.siCveMunicipio = oSolicitud.Empresa.siCveMunicipio;

                // The single & evaluates both sides, so EvaluaSolDescargaExist always runs and may
                // update a cancelled request's status even on this path. Requests already stored
                // are confirmed again without a second insert.
                if (EvaluaSolDescargaExist(soli) & lstSolicitudes.Length != 0)
                {
                    // Esta solicitud ya había sido descargada, no se guarda solo se agrega a la lista de correctas
                    solicitudesCorrectas.Add(oSolicitud);
                }
                else
                {
                    // A failed save keeps the local DTO for reporting, while success keeps the
                    // server DTO for confirmation.
                    if (GuardaExpediente(soli, dtoAsegurado, empresaDto, dtoNino))
                        solicitudesCorrectas.Add(oSolicitud);
                    else
                        solicitudesIncorrectas.Add(soli);
                }
            }

            return solicitudesIncorrectas;
        }

        /// <summary>
        /// Runs the enrollment command with the four DTOs and treats any returned exception as
        /// failure. The field listException is overwritten on each call, so after the loop it holds
        /// only the last request's exceptions.
        /// </summary>
        private bool GuardaExpediente(SolicitudDto solicitud, AseguradoDto asegurado,
                                      EmpresaAseguradoDto empresa, NinoDto nino)
        {
            InscripcionAceptarAgregarCmd insercionCMD = new InscripcionAceptarAgregarCmd(asegurado, nino, empresa, solicitud);
            // Execute returns the collected errors; an empty list means the whole record set was
            // accepted.
            listException = insercionCMD.Execute();
            if (listException.Count > 0)
                return false;
            else
                return true;
        }

        /// <summary>
        /// Uses the inherited connection and transaction, so the lookup and any status update take
        /// part in this command's transaction. Returns true whenever the internet request already
        /// exists locally, whether or not it was cancelled.
        /// </summary>
        private bool EvaluaSolDescargaExist(SolicitudDto SolDto)
        {
            SolicitudDao operSolicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            if (operSolicitudDao.SEARCH_SOLICITUD_INTERNETEXIST(SolDto))
            {
                // Only an existing request that is also found as cancelled gets its child status
                // updated.
                if (operSolicitudDao.SEARCH_SOLICITUD_CANCELADA(SolDto))
                {
                    operSolicitudDao.UPDATE_ESTATUS_SOLICITUD_NINO(SolDto);
                }
                return true;
            }
            else
            {
                return false;
            }

        }
        /// <summary>
        /// Sends the given list as the received confirmation, the same server call PerformOperation
        /// makes directly.
        /// </summary>
        private bool ConfirmaRecibiSolicitudes(List<wsInscripcion.SolicitudDto> lstSolicitudes)
        {
            DescargaSol descargaSol = DescargaSol.Instancia;
            return descargaSol.ConfirmaDescarga(Constants.gsServerInscripcion, lstSolicitudes);
        }

        #endregion metodos

        #endregion

    }
}
