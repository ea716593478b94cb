/*
 * Runs a scheduled withdrawal (baja) pass inside one database transaction. It takes the children
 * returned by the programmed-withdrawal query, adds those from the consecutive-absence query, and
 * merges the two lists by trimmed CURP. For each child it sets the child, credential and
 * application to withdrawn, and also the insured person when the count for the child's NSS is
 * zero. For each child that has a withdrawal record, it clears sala rows for the withdrawal month,
 * loads the current sala, insured and employer data into fields, copies them into the Baja
 * instance and calls EnvioBaja. ObtieneError turns a WebException from that step into a Spanish
 * validation message and makes the command return false, while the loop goes on with the remaining
 * children.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.Proxy.Inscripcion;
using System;
using System.Collections.Generic;
using System.Net;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class BajaEnviaProgramadasCmd : AbstractCmd
	{
		/// <summary>
		/// Read only by GetArgumentString to build the command's argument text.
		/// </summary>
		private BajaDto bajasDto;

        private NinoDto ninoDtoGb;
        /// <summary>
        /// These fields hold the sala, insured and employer data for the child currently being
        /// sent. Because they are fields rather than locals, each one keeps the previous child's
        /// value until the loop overwrites it.
        /// </summary>
        private SalaNinoDto salaninoDtoGb;
        private AseguradoDto aseguradoDto;
        private EmpresaAseguradoDto empresaDto;
        
		public BajaEnviaProgramadasCmd()
		{
			// Sets the base-class flag bIsEncrypted at construction, before any operation runs.
			this.bIsEncrypted = true;
		}

		/// <summary>
		/// The name reported to the base class is "BajaEnviarCmd", not the class name.
		/// </summary>
		protected override String GetName()
		{
            return "BajaEnviarCmd";
		}

		protected override String GetArgumentString()
		{
			return bajasDto.ToString();
		}

		/// <summary>
		/// Reports the command as transactional to AbstractCmd. Every DAO in PerformOperation is
		/// built on the same sqlConnection and sqlTransaction.
		/// </summary>
		protected override Boolean IsTransactional()
		{
			return true;
		}

		/// <summary>
		/// Performs no checks and always returns true. PerformOperation reads all of its work from
		/// the database, not from caller input.
		/// </summary>
		protected override Boolean IsValidInput()
		{
			Boolean success = true;

			return success;
		}

		protected override Boolean PerformOperation()
		{
			Boolean bPerformOperation = true;

            // All DAOs share this command's connection and transaction, so the status updates, the
            // sala delete and the lookups in the loop run as one unit of work.
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            SalaNinoDao salaninoDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);

            // The programmed withdrawals form the base list. This list is extended in place below
            // and becomes the full work list.
            List<NinoExtendedInscripcionDto> ninoEliminaSolicitudes = ninoDao.SEARCH_NINOS_BAJA_PROGRAMADA();

            List<NinoDto> ninosConsecutivos = ninoDao.SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS();

            Boolean bExisteEsteNino = false;
            // Each child from the consecutive-absence query is appended unless its trimmed CURP is
            // already in the work list. The inner loop runs over the list that is being extended,
            // so a CURP repeated in ninosConsecutivos is also added only once. Example: programmed
            // [A] and consecutive [A, B, B] give the work list [A, B].
            foreach (NinoDto nino1 in ninosConsecutivos)
            {
                bExisteEsteNino = false;
                foreach (NinoExtendedInscripcionDto nino2 in ninoEliminaSolicitudes)
                {
                    if (nino2.sCURPNino.Trim() == nino1.sCURPNino.Trim())
                    {
                        bExisteEsteNino = true;
                        break;
                    }
                }

                if (!bExisteEsteNino)
                {
                    // Only the trimmed CURP and the status are copied. That is enough, because the
                    // loop below reads nothing but sCURPNino from each entry.
                    NinoExtendedInscripcionDto ninoExtendedInscripcionDto = new NinoExtendedInscripcionDto();
                    ninoExtendedInscripcionDto.sCURPNino = nino1.sCURPNino.Trim();
                    ninoExtendedInscripcionDto.siCveEstatus = nino1.siCveEstatus;

                    ninoEliminaSolicitudes.Add(ninoExtendedInscripcionDto);
                }
            }
            
            

            // An empty work list skips every update and send, and the method returns true.
            if (ninoEliminaSolicitudes.Count != 0)
            {
                foreach (NinoExtendedInscripcionDto nino in ninoEliminaSolicitudes)
                {
                    // Each update DTO is reset with StartNullDto, and then only the status and
                    // CURP are set. The credential, application and insured updates follow the
                    // same pattern.
                    NinoDto ninoDtoUpdate = new NinoDto();
                    ninoDtoUpdate.StartNullDto();
                    ninoDtoUpdate.siCveEstatus = (short)Constants.EEstatus.Baja;
                    ninoDtoUpdate.sCURPNino = nino.sCURPNino.Trim();
                    ninoDao.UPDATE_NINO(ninoDtoUpdate);

                    CredencialDto credencialDtoUpdate = new CredencialDto();
                    credencialDtoUpdate.StartNullDto();
                    credencialDtoUpdate.sCURPNino = nino.sCURPNino.Trim();
                    credencialDtoUpdate.iCveEstatus = (short)Constants.ECredencial.BAJA;//baja
                    credencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDtoUpdate);//credencial baja

                    SolicitudDto solicitudDtoUpdate = new SolicitudDto();
                    solicitudDtoUpdate.StartNullDto();
                    solicitudDtoUpdate.iCveEstatus = (short)Constants.EEstatus.Baja;
                    // Unlike the neighbouring calls, this passes the CURP without Trim. Entries
                    // added from ninosConsecutivos were already trimmed, while entries from the
                    // programmed query are passed as read.
                    solicitudDtoUpdate.sCURPNino = nino.sCURPNino;
                    solicitudDao.UPDATE_ESTATUS_SOLICITUD(solicitudDtoUpdate);


                    // The child is re-read by CURP to get its NSS. The insured count below and the
                    // insured and employer lookups further down all use it.
                    ninoDtoUpdate = new NinoDto();
                    ninoDtoUpdate.sCURPNino = nino.sCURPNino.Trim();
                    ninoDtoUpdate = ninoDao.GET_NINO_BY_CURP(ninoDtoUpdate);

                    if (ninoDtoUpdate != null)
                    {
                        // The insured is marked withdrawn only when COUNT_NINOS_X_NSS returns 0
                        // for this NSS. The count is taken after this child's own status update
                        // above.
                        long pCount = ninoDao.COUNT_NINOS_X_NSS(ninoDtoUpdate);
                        if (pCount == 0)
                        {
                            aseguradoDto = new AseguradoDto();
                            aseguradoDto.StartNullDto();
                            aseguradoDto.siCveEstatus = (short)Constants.EEstatus.Baja;
                            aseguradoDto.sNSS = ninoDtoUpdate.sNSS;
                            aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                        }
                    }

                    //Obtener fecha de baja
                    BajaDto bajaDtoAux = new BajaDto();
                    bajaDtoAux.sCURPNino = nino.sCURPNino;
                    // The record from GET_MAX_FECHA_BAJA supplies both the month key built below
                    // and the withdrawal data that is sent. A null result means the child is not
                    // sent.
                    bajaDtoAux = bajasDao.GET_MAX_FECHA_BAJA(bajaDtoAux);

                    String year = "";
                    String month = "";

                    if (bajaDtoAux != null)
                    {
                        // The withdrawal date becomes a yyyyMM key. For example, month 3 is padded
                        // to "03", so the key is the four-digit year followed by 03.
                        year = bajaDtoAux.dFechaBaja.Value.Year.ToString();
                        month = bajaDtoAux.dFechaBaja.Value.Month.ToString();
                        if (month.Length == 1)
                        {
                            month = "0" + month;
                        }
                        
                        EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(this.sqlConnection, this.sqlTransaction);

                        /*BORRAMOS LOS REGISTROS DE SALA NIÑO QUE NO SE PROCESARON*/
                        SalaNinoDto salaninoPkDto = new SalaNinoDto();
                        // Two keys are built. salaninoDtoAux carries only the month and is passed
                        // to the delete, while salaninoPkDto carries the CURP and the month and is
                        // used for the lookup that follows.
                        SalaNinoDto salaninoDtoAux = new SalaNinoDto();
                        salaninoPkDto.sCURPNino = nino.sCURPNino.Trim();
                        salaninoPkDto.sMesIngreso = year + month;
                        salaninoDtoAux.sMesIngreso = year + month;
                        salaninoDao.DELETE_SALA_NINO(salaninoDtoAux);

                        /*SE OBTIENEN LOS DATOS ACTUALES DE SALA*/
                        salaninoDtoGb = salaninoDao.GET_SALA_BY_CURP_MESING(salaninoPkDto);

                        // aseguradoDto served above as the update DTO. Here it is replaced by the
                        // current insured record looked up by NSS, and empresaDto is loaded the
                        // same way just below.
                        aseguradoDto = new AseguradoDto();
                        aseguradoDto.sNSS = ninoDtoUpdate.sNSS;

                        /*SE OBTIENEN LOS DATOS ACTUALES DEL ASEGURADO*/
                        aseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);

                        empresaDto = new EmpresaAseguradoDto();
                        empresaDto.sNSS = ninoDtoUpdate.sNSS;

                        /*SE OBTIENEN LOS DATOS ACTUALES DE EMPRESA*/
                        empresaDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaDto);
                    }

                    // A child without a withdrawal record is skipped only after its status updates
                    // have already run. Nothing is sent for that child.
                    if (bajaDtoAux == null)
                    {
                        continue;
                    }

                    try
                    {
                        // The object from Baja.Instancia has its nested BajaDto, NinoDto, SalaDto,
                        // AseguradoDto and EmpresaDto filled field by field before EnvioBaja is
                        // called.
                        Baja baja = Baja.Instancia;
                        // The withdrawal data sent comes from the per-child record read above.
                        baja.BajaDto.iConsecutivo = bajaDtoAux.iConsecutivo.Value;
                        baja.BajaDto.dFechaBaja = bajaDtoAux.dFechaBaja.Value;
                        // Nullable values here and below are unwrapped with .Value, and an empty
                        // one throws InvalidOperationException. Only WebException is caught, so
                        // that exception leaves PerformOperation.
                        baja.BajaDto.dFechaReingreso = bajaDtoAux.dFechaReingreso.Value;
                        baja.BajaDto.sCURPNino = bajaDtoAux.sCURPNino;
                        baja.BajaDto.sCveMotivoBaja = bajaDtoAux.sCveMotivoBaja;
                        baja.BajaDto.sCveTipoBaja = bajaDtoAux.sCveTipoBaja;
                        baja.BajaDto.sObservaciones = bajaDtoAux.sObservaciones;

                        baja.NinoDto.dFechaInscripcion = this.ninoDtoGb.dFechaInscripcion.Value;
                        baja.NinoDto.dFechaNacimiento = this.ninoDtoGb.dFechaNacimiento.Value;
                        baja.NinoDto.iNumeroModificacion = this.ninoDtoGb.iNumeroModificacion.Value;
                        baja.NinoDto.sApellidoMaterno = this.ninoDtoGb.sApellidoMaterno;
                        baja.NinoDto.sApellidoPaterno = this.ninoDtoGb.sApellidoPaterno;
                        baja.NinoDto.sCURPNino = this.ninoDtoGb.sCURPNino;
                        baja.NinoDto.sGenero = this.ninoDtoGb.sGenero;
                        baja.NinoDto.siCveEstatus = this.ninoDtoGb.siCveEstatus.Value;
                        baja.NinoDto.sNombre = this.ninoDtoGb.sNombre;
                        baja.NinoDto.sNSS = this.ninoDtoGb.sNSS;
                        // The sala number comes from the row read by CURP and month after the
                        // delete above.
                        baja.SalaDto.sCveNumeroSala = this.salaninoDtoGb.sCveNumeroSala;

                        // Insured fields come from the record re-read by NSS, not from the short
                        // update DTO built earlier in the loop.
                        baja.AseguradoDto.sApellidoPaterno = this.aseguradoDto.sApellidoPaterno;
                        baja.AseguradoDto.sApellidoMaterno = this.aseguradoDto.sApellidoMaterno;
                        baja.AseguradoDto.sNombre = this.aseguradoDto.sNombre;
                        baja.AseguradoDto.sNSS = this.aseguradoDto.sNSS;
                        baja.AseguradoDto.sCalle = this.aseguradoDto.sCalle;
                        baja.AseguradoDto.sNumeroExterior = this.aseguradoDto.sNumeroExterior;
                        baja.AseguradoDto.sNumeroInterior = this.aseguradoDto.sNumeroInterior;
                        baja.AseguradoDto.sColonia = this.aseguradoDto.sColonia;
                        baja.AseguradoDto.sCodigoPostal = this.aseguradoDto.sCodigoPostal;
                        baja.AseguradoDto.sCURP = this.aseguradoDto.sCURP;
                        baja.AseguradoDto.sTelefono = this.aseguradoDto.sTelefono;
                        baja.AseguradoDto.sGenero = this.aseguradoDto.sGenero;
                        baja.AseguradoDto.dFechaBajaSINDO = this.aseguradoDto.dFechaBajaSINDO.Value;
                        baja.AseguradoDto.bPuedeDarBaja = this.aseguradoDto.bPuedeDarBaja.Value;
                        baja.AseguradoDto.sAdscripcion = this.aseguradoDto.sAdscripcion;
                        baja.AseguradoDto.sCorreoElectronico = this.aseguradoDto.sCorreoElectronico;
                        baja.AseguradoDto.sCveEstadoCivil = this.aseguradoDto.sCveEstadoCivil;
                        baja.AseguradoDto.sCveUnidadMedica = this.aseguradoDto.sCveUnidadMedica;
                        baja.AseguradoDto.sCveParentesco = this.aseguradoDto.sCveParentesco;
                        baja.AseguradoDto.sCveDelegacion = this.aseguradoDto.sCveDelegacion;
                        baja.AseguradoDto.siCveEstatus = this.aseguradoDto.siCveEstatus.Value;
                        baja.AseguradoDto.siCveMovimiento = this.aseguradoDto.siCveMovimiento.Value;
                        baja.AseguradoDto.siCveMunicipio = this.aseguradoDto.siCveMunicipio.Value;
                        baja.AseguradoDto.siCveEntidadFederativa = this.aseguradoDto.siCveEntidadFederativa.Value;

                        // Employer fields come from the record returned by
                        // GET_EMPRESA_ASEGURADO_BY_NSS for the child's NSS.
                        baja.EmpresaDto.sNSS = this.empresaDto.sNSS;
                        baja.EmpresaDto.sRegistroPatronal = this.empresaDto.sRegistroPatronal;
                        baja.EmpresaDto.sPuesto = this.empresaDto.sPuesto;
                        baja.EmpresaDto.sRazonSocial = this.empresaDto.sRazonSocial;
                        baja.EmpresaDto.sCalle = this.empresaDto.sCalle;
                        baja.EmpresaDto.sNumeroExterior = this.empresaDto.sNumeroExterior;
                        baja.EmpresaDto.sNumeroInterior = this.empresaDto.sNumeroInterior;
                        baja.EmpresaDto.sColonia = this.empresaDto.sColonia;
                        baja.EmpresaDto.sCodigoPostal = this.empresaDto.sCodigoPostal;
                        baja.EmpresaDto.sHorarioTrabajoInicio = this.empresaDto.sHorarioTrabajoInicio;
                        baja.EmpresaDto.sHorarioTrabajoFin = this.empresaDto.sHorarioTrabajoFin;
                        baja.EmpresaDto.sTelefono = this.empresaDto.sTelefono;
                        baja.EmpresaDto.sExts = this.empresaDto.sExts;
                        baja.EmpresaDto.sMatricula = this.empresaDto.sMatricula;
                        baja.EmpresaDto.sCveModalidad = this.empresaDto.sCveModalidad;
                        baja.EmpresaDto.siCveMunicipio = this.empresaDto.siCveMunicipio.Value;
                        baja.EmpresaDto.siCveEntidadFederativa = this.empresaDto.siCveEntidadFederativa.Value;
                        baja.EmpresaDto.sHorarioObservaciones = this.empresaDto.sHorarioObservaciones;

                        // The send receives the application path and the inscription server from
                        // Constants. A WebException raised here is the one error this try block
                        // handles.
                        baja.EnvioBaja(Constants.gsAppPath, Constants.gsServerInscripcion);
                      }
                      catch (WebException exWeb)
                      {
                          // The message is recorded and the flag is cleared, but the loop
                          // continues. Later children are still updated and sent, and a single
                          // failure makes the whole method return false.
                          this.ObtieneError(exWeb);
                          bPerformOperation = false;
                      }
                }
            }

            // The method returns true once the loop ends, unless a WebException was
            // recorded; callers see failures through the validation errors.

			return bPerformOperation;
		}

        /// <summary>
        /// Translates the exception's Status into one Spanish validation message through
        /// AddValidationError, so the caller can see why the send failed.
        /// </summary>
        private void ObtieneError(WebException exWeb)
        {
            // Statuses without a case here, such as the cache-policy or proxy-prohibition values,
            // add no message. The command then returns false with no validation error explaining
            // it.
            switch (exWeb.Status)
            {
                case WebExceptionStatus.ConnectFailure://Unable to connect to the remote server; for example, when a service point cannot be found at the specified address. 
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed://The connection was closed prematurely. 
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure://The connection for a request that specifies the Keep-alive header was closed unexpectedly. 
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded://A message was received that exceeded the specified limit when sending a request or receiving a response from the server. 
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case WebExceptionStatus.NameResolutionFailure://The name resolver service could not resolve the host name. 
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case WebExceptionStatus.Pending://An internal asynchronous request is pending. 
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case WebExceptionStatus.PipelineFailure://The request was a piplined request and the connection was closed before the response was received. 
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case WebExceptionStatus.ProtocolError://The response received from the server was complete but indicated a protocol-level error. For example, an HTTP protocol error such as '401 Access Denied' would use this status. 
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case WebExceptionStatus.ProxyNameResolutionFailure://The name resolver service could not resolve the proxy host name. 
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case WebExceptionStatus.ReceiveFailure://A complete response was not received from the remote server. 
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case WebExceptionStatus.RequestCanceled://The request was canceled, the System.Net.WebRequest.Abort method was called, or an unclassifiable error occurred. This is the default value for System.Net.WebException.Status. 
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case WebExceptionStatus.SecureChannelFailure://An error occurred while establishing a connection using SSL. 
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case WebExceptionStatus.SendFailure://A complete request could not be sent to the remote server. 
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case WebExceptionStatus.ServerProtocolViolation://The server response was not a valid HTTP response. 
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                // Even a Success status adds a validation message here, and the caller has already
                // set the result to false.
                case WebExceptionStatus.Success://No error was encountered. 
                    this.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case WebExceptionStatus.Timeout://No response was received during the time-out period for a request. 
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case WebExceptionStatus.TrustFailure://A server certificate could not be validated. 
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                // UnknownError is the last mapped status. Any status after it in the enumeration
                // falls through the switch silently.
                case WebExceptionStatus.UnknownError://An exception of unknown type has occurred.
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            }
        }
	}
}
