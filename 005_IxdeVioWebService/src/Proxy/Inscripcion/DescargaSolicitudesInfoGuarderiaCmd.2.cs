/*
 * Downloads requests from the inscription server and turns each one into local request, child,
 * insured-person and employer DTOs. New requests are saved through InscripcionAceptarAgregarCmd,
 * and the server is then told which requests were handled. PerformOperation runs the steps in
 * order: read the server date, download, GuardaSolicitudes, and finally ConfirmaDescarga with
 * solicitudesCorrectas. Requests already in the database are not saved again but still count as
 * handled, and a cancelled one has its status updated. Failed saves go to solicitudesIncorrectas,
 * and a WebException becomes a validation message; callers read the results through the getters
 * afterwards.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Command;
using BELDETOR.Framework.BaseDeDatos;
using BELDETOR.Framework.Exceptions;
using System.Net;
using System.Threading;
using BELDETOR.Framework.Factory;
using BELDETOR.Framework.Properties;
using BELDETOR.Framework.Modelo;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Command.Inscripcion;
using BELDETOR.Dto;


namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class DescargaSolicitudesInfoGuarderiaCmd : AbstractCmd
    {
        /// <summary>
        /// Dtos utilizados para capturar Expediente
        /// </summary>
        AseguradoDto aseguradoDto = new AseguradoDto();
        NinoDto ninoDto = new NinoDto();
        EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();

        /// <summary>
        /// En esta lista se guardaran las Solicitudes de Internet Correctas para actualizar su estatus en el servidor de InternetNacional
        /// </summary>
        List<wsInscripcion.SolicitudDto> solicitudesCorrectas = new List<wsInscripcion.SolicitudDto>();

        /// <summary>
        /// Manejador de mensajes de excepciones generados durante la descarga de solicitudes
        /// </summary>
        ExceptionList listException = new ExceptionList();

        /// <summary>
        /// Lista que contiene las solicitudes que no se pudieron guardar en la BD.
        /// </summary>
        List<SolicitudDto> solicitudesIncorrectas = new List<SolicitudDto>();

        /// <summary>
        /// Variable que contendra la fecha del servidor de bases de datos
        /// </summary>
        DateTime dFechaServidor = DateTime.MinValue;

        public DescargaSolicitudesInfoGuarderiaCmd()
        {
            // Inidica que el método necesita usar el dao encriptador.
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "DescargaSolicitudesInfoGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            // The command takes no arguments, so it has nothing to describe.
            return string.Empty;
        }

        protected override bool IsTransactional()
        {
            // The saves and status updates made during GuardaSolicitudes share the command's
            // transaction, through sqlConnection and sqlTransaction.
            return true;
        }

        protected override bool IsValidInput()
        {
            // Nothing is validated, because the input comes from the download itself, not from the
            // caller.
            return true;
        }

        protected override bool PerformOperation()
        {
            // The result depends only on the server's answer to ConfirmaDescarga, so failed saves
            // in solicitudesIncorrectas do not by themselves make the command fail.
            bool bOk = false;

            try
            {
                DescargaSol DS = DescargaSol.Instancia;
                // The date is fetched before the download, so it is set even when a later step
                // throws.
                dFechaServidor = DS.ObtieneFechaServidor(BELDETOR.Framework.Util.Constants.gsServerInscripcion);
              
                // GuardaSolicitudes returns the same list object it filled, so this assignment
                // leaves the field pointing at that list.
                solicitudesIncorrectas = GuardaSolicitudes(DS.Descarga(BELDETOR.Framework.Util.Constants.gsServerInscripcion));
                // This runs only after every downloaded request has been processed, so the
                // confirmation lists both saved requests and ones that already existed.
                bOk = DS.ConfirmaDescarga(BELDETOR.Framework.Util.Constants.gsServerInscripcion, solicitudesCorrectas);
            }
            catch (WebException exWeb)
            {
                ObtieneError(exWeb);
                bOk = false;
            }

            return bOk;
        }

        private void ObtieneError(WebException exWeb)
        {
            // Maps the WebException status to a Spanish validation message. A status not listed
            // below adds no message, so the caller may see false with no error text.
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
                // Success is still reported as a message, so even this case leaves a validation
                // entry.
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
        /// Metodo para obtener la fecha del servidor de bases de datos
        /// </summary>
        /// <returns></returns>
        public DateTime GetFechaServidor()
        {
            return dFechaServidor;
        }

        /// <summary>
        /// Metodo que regresa la lista de Solicitudes que no se pudieron guardar en la BD.
        /// </summary>
        /// <returns></returns>
        public List<SolicitudDto> GetListaErroneas()
        {
            return solicitudesIncorrectas;
        }

        /// <summary>
        /// Returns the live list of server DTOs that was sent in the confirmation, including
        /// requests that already existed locally.
        /// </summary>
        public List<wsInscripcion.SolicitudDto> GetListaCorrectas()
        {
            return solicitudesCorrectas;
        }

        /// <summary>
        /// Metodo para procesar las Solicitudes descargadas del Servidor
        /// </summary>
        /// <param name="lstSolicitudes"></param>
        /// <returns></returns>
        private List<SolicitudDto> GuardaSolicitudes(wsInscripcion.SolicitudDto[] lstSolicitudes)
        {
            // A single employer DTO is created before the loop and passed to every
            // GuardaExpediente call, with its fields overwritten for each request.
            EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();

            // Walks the array from index 0 to Length - 1; an empty array adds nothing and returns
            // the current incorrect list, and a null array throws NullReferenceException.
            for (int i = 0; i <= lstSolicitudes.Length - 1; i++)
            {
                SolicitudDto SolicitudDto = new SolicitudDto();
                // Sets the request DTO's starting values before copying, so fields not assigned
                // below keep whatever StartNullDto set.
                SolicitudDto.StartNullDto();
                wsInscripcion.SolicitudDto SolFromJSON = lstSolicitudes[i];
                NinoDto NinoDto = new BELDETOR.Dto.NinoDto();
                AseguradoDto AseguradoDto = new BELDETOR.Dto.AseguradoDto();

                SolicitudDto.iIdInternet = SolFromJSON.iIdInternet;
                SolicitudDto.iPrioridad = SolFromJSON.Prioridad.iIdPrioridad;
                SolicitudDto.siAnio = SolFromJSON.siAnio;
                SolicitudDto.dcFolio = SolFromJSON.dcFolio;
                SolicitudDto.sCURPNino = SolFromJSON.Menor.sCURPNino;
                SolicitudDto.sFolioInternet = SolFromJSON.sFolioInternet;
                // The status is converted to short through its text, so a value outside the short
                // range, such as 40000, throws OverflowException.
                SolicitudDto.iCveEstatus = short.Parse(SolFromJSON.iCveEstatus.ToString());
                SolicitudDto.dFechaEmision = SolFromJSON.dFechaEmision;
                SolicitudDto.dFechaInscripcion = null;
                SolicitudDto.dFechaOrientacionInicial = null;
                SolicitudDto.dFechaProbableInscripcion = null;
                SolicitudDto.dFechaCancelacion = SolFromJSON.dFechaCancelacion;

                #region Asigno Estatus correspondiente a la Migracion
                // These remaps run before the date rules below, so a remapped status gets its
                // dates. For example, an incoming CLAVADASALA becomes MODIFICADO and takes
                // dFechaEmision as dFechaTramite.
                if (SolicitudDto.iCveEstatus == (int)EnumEstatusSolicitudNino.CONCLUIDA)
                {
                    SolicitudDto.iCveEstatus = (int)EnumEstatusSolicitudNino.ORIENTADAINI;
                }

                if (SolicitudDto.iCveEstatus == (int)EnumEstatusSolicitudNino.CLAVADASALA)
                {
                    SolicitudDto.iCveEstatus = (int)EnumEstatusSolicitudNino.MODIFICADO;
                }

                // CONCLUIDA was already remapped above, so in practice only ORIENTADAINI reaches
                // this branch.
                if (SolicitudDto.iCveEstatus == (int)EnumEstatusSolicitudNino.ORIENTADAINI || SolicitudDto.iCveEstatus == (int)EnumEstatusSolicitudNino.CONCLUIDA)
                {
                    SolicitudDto.dFechaTramite = null;
                }

                if (SolicitudDto.iCveEstatus == (int)EnumEstatusSolicitudNino.MODIFICADO)
                {
                    SolicitudDto.dFechaTramite = SolFromJSON.dFechaEmision;

                }
                #endregion

                SolicitudDto.sObservaciones = SolFromJSON.sObservaciones;
                SolicitudDto.iRedictaminacion = 0;
                SolicitudDto.bDiscapacidad = false;


                #region Motivos y Medios de Cancelacion.
                //Nulo debido a que se guardo como -1 en Internet.

                if (SolFromJSON.MedioCancelacionDto.iIdMedioCancelacion == -1)
                {
                    SolicitudDto.iIdMedioCancelacion = null;
                }
                else
                {
                    SolicitudDto.iIdMedioCancelacion = SolFromJSON.MedioCancelacionDto.iIdMedioCancelacion;
                }

                if (SolFromJSON.MotivoCancelacionDto.iIdMotivoCancelacion == -1)
                {
                    SolicitudDto.iIdMotivoCancelacion = null;
                }
                else
                {
                    SolicitudDto.iIdMotivoCancelacion = SolFromJSON.MotivoCancelacionDto.iIdMotivoCancelacion;
                }
                #endregion

                if (SolFromJSON.iCveEstatusAlCancelar == -1)
                {
                    SolicitudDto.iCveEstatusAlCancelar = null;
                }
                else
                {
                    SolicitudDto.iCveEstatusAlCancelar = SolFromJSON.iCveEstatusAlCancelar;
                }

                #region Datos del Niño
                NinoDto.sApellidoPaterno = SolFromJSON.Menor.sApellidoPaterno;
                NinoDto.sApellidoMaterno = SolFromJSON.Menor.sApellidoMaterno;
                NinoDto.sNombre = SolFromJSON.Menor.sNombre;
                NinoDto.dFechaNacimiento = SolFromJSON.Menor.dFechaNacimiento;
                NinoDto.sCURPNino = SolFromJSON.Menor.sCURPNino;
                // Takes the raw downloaded status, not the remapped one, so an incoming CONCLUIDA
                // leaves the request at ORIENTADAINI while the child keeps CONCLUIDA.
                NinoDto.siCveEstatus = short.Parse(SolFromJSON.iCveEstatus.ToString());
                NinoDto.sNSS = SolFromJSON.Asegurado.sNSS;
                NinoDto.dFechaInscripcion = null;
                NinoDto.sGenero = SolFromJSON.Menor.sGenero;
                #endregion

                #region Datos del Asegurado
                AseguradoDto.sApellidoPaterno = SolFromJSON.Asegurado.sApellidoPaterno;
                AseguradoDto.sApellidoMaterno = SolFromJSON.Asegurado.sApellidoMaterno;
                AseguradoDto.sNombre = SolFromJSON.Asegurado.sNombre;
                // Also uses the unmapped downloaded status, in the same way as the child.
                AseguradoDto.siCveEstatus = short.Parse(SolFromJSON.iCveEstatus.ToString()); // es un insert
                AseguradoDto.sCalle = SolFromJSON.Asegurado.sCalle;
                AseguradoDto.sNumeroExterior = SolFromJSON.Asegurado.sNumeroExterior;
                AseguradoDto.sNumeroInterior = SolFromJSON.Asegurado.sNumeroInterior;
                AseguradoDto.sColonia = SolFromJSON.Asegurado.sColonia;
                AseguradoDto.siCveMunicipio = SolFromJSON.Asegurado.siCveMunicipio;
                AseguradoDto.siCveEntidadFederativa = SolFromJSON.Asegurado.siCveEntidadFederativa; // Cambio de Nomenclatura
                AseguradoDto.sCodigoPostal = SolFromJSON.Asegurado.sCodigoPostal;
                AseguradoDto.sTelefono = SolFromJSON.Asegurado.sTelefono;
                AseguradoDto.sGenero = SolFromJSON.Asegurado.sGenero;
                AseguradoDto.sAdscripcion = SolFromJSON.Asegurado.sAdscripcion;
                AseguradoDto.sCorreoElectronico = SolFromJSON.Asegurado.sCorreoElectronico;
                AseguradoDto.sCveEstadoCivil = SolFromJSON.Asegurado.sCveEstadoCivil;
                AseguradoDto.sCveParentesco = SolFromJSON.Asegurado.sCveParentesco;
                AseguradoDto.sCURP = SolFromJSON.Asegurado.sCURP;
                AseguradoDto.sNSS = SolFromJSON.Asegurado.sNSS;
                AseguradoDto.sCveUnidadMedica = SolFromJSON.Asegurado.sCveUnidadMedica; // Campo Nuevo
                AseguradoDto.sCveParentesco = SolFromJSON.Asegurado.sCveParentesco; // nuevo
                AseguradoDto.sCveDelegacion = SolFromJSON.Asegurado.sCveDelegacion; // nuevo
                // The movement code is 0, and eligibility verification is switched on for every
                // downloaded insured person; the SINDO fields start out null.
                AseguradoDto.siCveMovimiento = 0;
                AseguradoDto.bPuedeDarBaja = SolFromJSON.Asegurado.bPuedeDarBaja;
                AseguradoDto.iIdCatTipoTutor = SolFromJSON.Asegurado.iIdCatTipoTutor;
                AseguradoDto.bVerificarDerecho = true;
                AseguradoDto.bAdaptacion = SolFromJSON.Asegurado.bAdaptacion;
                AseguradoDto.dFechaBajaSINDO = null;
                AseguradoDto.dFechaUltimaVerificacion = null;
                AseguradoDto.iEstatusSINDO = null;
                #endregion

                #region Datos Empresa
                empAsegDto.sRazonSocial = SolFromJSON.Empresa.sRazonSocial;
                empAsegDto.sRegistroPatronal = SolFromJSON.Empresa.sRegistroPatronal;
                // Takes the two characters before the last one of the employer register. With an
                // 11-character register, the start index is 8, so characters 8 and 9 are kept. A
                // register shorter than 3 characters throws ArgumentOutOfRangeException.
                empAsegDto.sCveModalidad = SolFromJSON.Empresa.sRegistroPatronal.Substring(SolFromJSON.Empresa.sRegistroPatronal.Length - 3, 2).ToString();
                empAsegDto.sCalle = SolFromJSON.Empresa.sCalle;
                empAsegDto.sNumeroExterior = SolFromJSON.Empresa.sNumeroExterior;
                empAsegDto.sNumeroInterior = SolFromJSON.Empresa.sNumeroInterior;
                empAsegDto.sColonia = SolFromJSON.Empresa.sColonia;
                empAsegDto.sCodigoPostal = SolFromJSON.Empresa.sCodigoPostal;
                empAsegDto.sHorarioTrabajoInicio = SolFromJSON.Empresa.sHorarioTrabajoInicio;
                empAsegDto.sHorarioTrabajoFin = SolFromJSON.Empresa.sHorarioTrabajoFin;
                empAsegDto.sTelefono = SolFromJSON.Empresa.sTelefono;
                empAsegDto.sExts = SolFromJSON.Empresa.sExts;
                empAsegDto.sHorarioObservaciones = SolFromJSON.Empresa.sHorarioObservaciones;
                // The employer record carries the insured person's NSS, which ties it to that
                // person.
                empAsegDto.sNSS = SolFromJSON.Asegurado.sNSS;
                empAsegDto.sPuesto = SolFromJSON.Empresa.sPuesto;
                empAsegDto.sMatricula = SolFromJSON.Empresa.sMatricula;
                empAsegDto.siCveEntidadFederativa = SolFromJSON.Empresa.siCveEntidadFederativa; // Cambio Nomenclatura
                empAsegDto.siCveMunicipio = SolFromJSON.Empresa.siCveMunicipio; 
                #endregion

                // A request already in the database is not saved again but still goes into the
                // confirmation list; the lookup may also update its status, as a side effect.
                if (EvaluaSolDescargaExist(SolicitudDto) && lstSolicitudes.Length != 0)
                {
                    solicitudesCorrectas.Add(SolFromJSON); // En caso de que exista y sea cancelada y deba de descargarse
                }
                else
                {
                    // A successful save puts the server DTO into the confirmation list, and a
                    // failed save keeps the converted local DTO for GetListaErroneas.
                    if (GuardaExpediente(SolicitudDto, AseguradoDto, empAsegDto, NinoDto)) solicitudesCorrectas.Add(SolFromJSON);
                    else solicitudesIncorrectas.Add(SolicitudDto);
                }
            }
            return solicitudesIncorrectas;
        }

        private bool GuardaExpediente(SolicitudDto solicitud, AseguradoDto asegurado, EmpresaAseguradoDto empresa, NinoDto nino)
        {
            // Saves the whole record (insured person, child, employer and request) through one
            // command; its Execute returns the collected exceptions.
            InscripcionAceptarAgregarCmd InscOriCmd = new InscripcionAceptarAgregarCmd(asegurado, nino, empresa, solicitud);
            listException = InscOriCmd.Execute();
            // Success means the returned exception list is empty; the list is kept in
            // listException, replacing the one from the previous request.
            if (listException.Count > 0) return false;
            else return true;
        }

        private bool EvaluaSolDescargaExist(SolicitudDto SolDto)
        {
            // Uses the command's connection and transaction, so the lookups and any update join
            // the same transaction as the saves.
            SolicitudDao SolDao = new SolicitudDao(sqlConnection, sqlTransaction);

            // Returns true whenever the Internet request already exists locally; the
            // cancelled-status check and update run only in that case.
            if (SolDao.SEARCH_SOLICITUD_INTERNETEXIST(SolDto))
            {
                if (SolDao.SEARCH_SOLICITUD_CANCELADA(SolDto))
                {
                    // Updates the stored request's status from SolDto, which already holds the
                    // downloaded and remapped status and cancellation data.
                    SolDao.UPDATE_ESTATUS_SOLICITUD_NINO(SolDto);
                }
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Sends the same confirmation as the last step of PerformOperation, but for a list the
        /// caller supplies, and returns the server's answer.
        /// </summary>
        private bool ConfirmaRecibiSolicitudes(List<wsInscripcion.SolicitudDto> lstSolicitudes)
        {
            DescargaSol DS = DescargaSol.Instancia;
            return DS.ConfirmaDescarga(BELDETOR.Framework.Util.Constants.gsServerInscripcion, lstSolicitudes);
        }
    }
}
