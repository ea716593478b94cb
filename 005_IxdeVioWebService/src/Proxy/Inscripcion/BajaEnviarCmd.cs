/*
 * Records a child's withdrawal and reports it to the inscription server. IsValidInput runs
 * database checks in a fixed order and stops at the first one that fails, adding a single
 * validation message. PerformOperation updates statuses, inserts the withdrawal row, removes later
 * room rows, gathers insured and employer data, and copies all of it into the shared Baja instance
 * to send it. The checks and the writes share the base class's sqlConnection and sqlTransaction. A
 * network failure during the send becomes a validation message through ObtieneError, and the
 * method then returns false.
 */
using System;
using BELDETOR.Command;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Framework.Exceptions;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
	public class BajaEnviarCmd : AbstractCmd
	{
		#region Atributos

		/// <summary>
		/// The withdrawal request. PerformOperation overwrites its sCveMotivoBaja and iConsecutivo
		/// before inserting it, so the row that is inserted and sent can differ from what the
		/// caller passed in.
		/// </summary>
		private BajaDto bajasDto;
		/// <summary>
		/// Child data supplied by the caller, used only to fill the outgoing NinoDto. Its nullable
		/// dates, modification number and status are read with .Value, so they must be set before a
		/// send happens.
		/// </summary>
		private NinoDto ninoDtoGb;
        /// <summary>
        /// Filled by PerformOperation from the room lookup that follows the deletion, and read only
        /// for sCveNumeroSala in the outgoing message.
        /// </summary>
        private SalaNinoDto salaninoDtoGb;
        /// <summary>
        /// Set only on the branch that gathers send data. It is re-read by NSS there, so it
        /// replaces any earlier value.
        /// </summary>
        private AseguradoDto aseguradoDto;
        private EmpresaAseguradoDto empresaDto;

		#endregion

		#region Constructores

		/// <summary>
		/// Both DTOs are stored as given, without copying or null checks. bajasDto must carry a
		/// date, because IsValidInput dereferences dFechaBaja.Value at its first check.
		/// </summary>
		public BajaEnviarCmd( BajaDto dto, NinoDto ndto ) 
		{
			bajasDto = dto;
            ninoDtoGb = ndto;
            bIsEncrypted = true;
		}

		#endregion

		#region Implementación métodos abstractos

		protected override string GetName()
		{
			return "BajaEnviarCmd";
		}

		/// <summary>
		/// The request's ToString text serves as the argument description for this command.
		/// </summary>
		protected override string GetArgumentString()
		{
			return bajasDto.ToString();
		}

		/// <summary>
		/// True because the nino, credential, request, insured, withdrawal and room writes all
		/// share sqlTransaction and are meant to succeed or fail together.
		/// </summary>
		protected override bool IsTransactional()
		{
			return true;
		}

		/// <summary>
		/// The checks run in this order: closed month, enrollment date, existing definitive
		/// withdrawal, overlap with a temporary withdrawal, later attendances, later
		/// justifications, the motive "01" room and type rule, and finally the last enrolled month.
		/// The first check that fails adds its message and returns false, so the checks after it
		/// never run.
		/// </summary>
		protected override bool IsValidInput()
		{
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            // The month key is the four-digit year followed by a two-digit month. For example,
            // month 3 is padded to "03" and appended after the year.
            BitacoraEnviosDto bDto = new BitacoraEnviosDto() { sMesInfo = bajasDto.dFechaBaja.Value.Year.ToString() + bajasDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0') };
            if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bDto))
            {
                AddValidationError("No puede aplicar una  baja de un mes ya cerrado, modifique la fecha.");
                return false;
            }

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto nDto = new NinoDto();
            nDto.sCURPNino = bajasDto.sCURPNino;
            // The stored child is looked up by CURP alone. If no row comes back, the request is
            // rejected, because there is no enrollment date to compare against.
            nDto = ninoDao.GET_NINO_BY_CURP(nDto);
            if ( nDto != null )
			{
                // Only a withdrawal date strictly earlier than the enrollment date is rejected, so
                // the same day passes. This is a lifted nullable comparison, so if either date is
                // null the test is false and the check passes.
                if (bajasDto.dFechaBaja < nDto.dFechaInscripcion)
                {
                    AddValidationError("No se puede dar de baja al niño, ya que su fecha de inscripción es igual o posterior a la fecha de baja.");
                    return false;
                }
			}
			else
			{
                AddValidationError("No puede se pudo obtener la fecha de inscripción del niño.");
				return false;
			}

            BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);

            if (bajasDao.COUNT_REVISA_BAJA_DEFINITIVA(bajasDto) > 0)
            {
                AddValidationError("El niño ya cuenta con una baja definitiva registrada.");
                return false;
            }

            if (bajasDao.COUNT_REVISA_INTERVALO_BAJA(bajasDto) > 0)
            {
                AddValidationError("No puede dar una baja definitiva si esta se da en el intervalo de una baja temporal.");
                return false;
            }

            if (bajasDao.COUNT_ASISTENCIAS(bajasDto) > 0)
            {
                AddValidationError("No se puede dar de baja al niño ya que tiene asistencias posteriores a la fecha de baja.");
                return false;
            }

            if (bajasDao.COUNT_JUSTIFICACIONES(bajasDto) > 0)
            {
                AddValidationError("No se puede dar de baja al niño ya que existen justificaciones registradas posteriores a la fecha de baja.");
                return false;
            }

            // The extra DAO check by room and withdrawal type runs only when the motive code is
            // exactly "01". Every other code skips it.
            if (bajasDto.sCveMotivoBaja == "01")
            {
                if (!bajasDao.VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(bajasDto))
                {
                    AddValidationError("No se puede dar de baja al niño con el motivo (Limite de Edad) ya que no se encuentra inscrito en la ultima sala  o la edad que tiene aun esta dentro del limite permitido.");
                    return false;
                }
            }

            String sMesNino = "";
            int iMesNino = 0, iMesBaja = 0;
            SalaNinoDao salaninoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoDto salaninoDto = new SalaNinoDto();
            salaninoDto.sCURPNino = bajasDto.sCURPNino;
            // The last enrolled month comes back as text in the same year-plus-two-digit-month
            // form. Convert.ToInt32 turns a null string into 0, which then fails the comparison
            // below, and it throws on text that is not numeric.
            sMesNino = salaninoDao.GET_ULTIMO_MES_INSCRITO(salaninoDto);
            iMesNino = Convert.ToInt32(sMesNino);
            iMesBaja = Convert.ToInt32(bajasDto.dFechaBaja.Value.Year.ToString() + bajasDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0'));

            // Both values are a year followed by a two-digit month, so numeric order matches
            // calendar order. For example, a December value ending in 12 is smaller than the next
            // year's January value, because the year digits dominate. A withdrawal in a month
            // after the child's last room month is rejected.
            if (iMesNino < iMesBaja)
            {
                AddValidationError("Dede de realizar el cambio de sala del niño antes de darlo de baja.");
                return false;
            }

			return true;
		}

		/// <summary>
		/// bRealizada holds the result of the most recent DAO call, not the combined result of all
		/// of them. When the withdrawal date is not earlier than now, the whole write block is
		/// skipped and the method returns false without writing anything.
		/// </summary>
		protected override bool PerformOperation()
		{
            Boolean bRealizada = false;

            // A later rights-validity period blocks the withdrawal. A message is added and false
            // is returned without touching the database.
            if (VigenciaPosteriorFechaBaja())
            {
                this.AddValidationError("No se puede realizar la Baja debido a que ya se realizó Vigencia de Derechos en un periodo posterior al de la Baja, Comuníquese a Nivel Central, para reportar este caso.");
            }
            else
            {
                long lConsecutivo = 0;
                BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
                // The consecutive number is read before any writes, and it is assigned to the
                // request only when the insert below actually happens.
                lConsecutivo = bajasDao.GET_CONSECUTIVO_BAJA(bajasDto);

                // Everything below, including the insert and the send, happens only for a
                // withdrawal date that is already in the past.
                if (bajasDto.dFechaBaja < DateTime.Now)
                {
                    NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
                    NinoDto ninoDto = new NinoDto();
                    ninoDto.StartNullDto();
                    ninoDto.sCURPNino = bajasDto.sCURPNino;
                    ninoDto.siCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
                    // The child, credential and request status updates each overwrite bRealizada,
                    // so a failure in an earlier update is hidden by a later success.
                    bRealizada = ninoDao.UPDATE_NINO(ninoDto);

                    CredencialDao credencialDao = new CredencialDao(sqlConnection, sqlTransaction);
                    CredencialDto credencialDto = new CredencialDto();
                    credencialDto.StartNullDto();
                    credencialDto.sCURPNino = bajasDto.sCURPNino;
                    credencialDto.iCveEstatus = (short)BELDETOR.Framework.Util.Constants.ECredencial.BAJA;
                    bRealizada = credencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDto);

                    SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
                    SolicitudDto solicitudDto = new SolicitudDto();
                    solicitudDto.StartNullDto();
                    solicitudDto.sCURPNino = bajasDto.sCURPNino;
                    solicitudDto.iCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
                    bRealizada = solicitudDao.UPDATE_ESTATUS_SOLICITUD(solicitudDto);

                    NinoDto ninoDto2 = new NinoDto();
                    // The child is re-read with the CURP set above in order to obtain its NSS. If
                    // no row is found, the insured update is skipped and ninoDto.sNSS stays unset
                    // for the lookups further down.
                    ninoDto2 = ninoDao.GET_NINO_BY_CURP(ninoDto);
                    if (ninoDto2 != null)
                    {
                        ninoDto.sNSS = ninoDto2.sNSS;
                        long count = 0;
                        // The insured person is marked withdrawn only when this NSS count returns
                        // zero.
                        count = ninoDao.COUNT_NINOS_X_NSS(ninoDto);
                        if (count == 0)
                        {
                            if (bajasDto.dFechaBaja.Value <= DateTime.Now)
                            {
                                AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                                AseguradoDto aseguradoDto = new AseguradoDto();
                                aseguradoDto.StartNullDto();
                                aseguradoDto.sNSS = ninoDto2.sNSS;
                                aseguradoDto.siCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
                                bRealizada = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
                            }
                        }
                    }

                    String sCveMotivoBaja = "";
                    // The motive stored and sent is the one returned by VALIDA_MOTIVO_BAJA, not
                    // the one the caller supplied.
                    sCveMotivoBaja = bajasDao.VALIDA_MOTIVO_BAJA(bajasDto);

                    bajasDto.sCveMotivoBaja = sCveMotivoBaja;
                    bool bInsertada = false, bDatosEnvio = false;
                    // The row is inserted only if no later withdrawal exists for the request. When
                    // the insert is skipped, bInsertada stays false and the send below does not
                    // happen.
                    if (bajasDao.COUNT_EXISTE_BAJA_POSTERIOR(bajasDto) < 1)
                    {
                        bajasDto.iConsecutivo = (Int32)lConsecutivo;
                        bRealizada = bajasDao.INSERT_BAJA(bajasDto);
                        bInsertada = bRealizada;
                    }

                    // Here bRealizada is the insert result if an insert ran, or otherwise the
                    // result of the last status update.
                    if (bajasDto.dFechaBaja < DateTime.Now && bRealizada)
                    {

                        BajaDto baja = new BajaDto();
                        SalaNinoDao ninoSalaDao = new SalaNinoDao(sqlConnection, sqlTransaction);
                        AseguradoDao aseguradoBajaDao = new AseguradoDao(sqlConnection, sqlTransaction);
                        EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
                        SalaNinoDto ninoSala = new SalaNinoDto();
                        // The room rows removed are those after the month of the latest recorded
                        // withdrawal, which can differ from this request's date.
                        baja = bajasDao.GET_MAX_FECHA_BAJA(bajasDto);
                        ninoSala.sCURPNino = bajasDto.sCURPNino;
                        // The room month is built from the latest withdrawal date in the same
                        // four-digit-year plus two-digit-month form.
                        ninoSala.sMesIngreso = baja.dFechaBaja.Value.Year.ToString() + baja.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');
                        bRealizada = ninoSalaDao.DELETE_SALA_NINO(ninoSala);
                        
                        // This lookup runs after the deletion, with the same CURP and month, and
                        // its room number is what gets sent.
                        salaninoDtoGb = ninoSalaDao.GET_SALA_BY_CURP_MESING(ninoSala);
                        aseguradoDto = new AseguradoDto();
                        // The NSS comes from the re-read child. If that re-read found nothing, the
                        // NSS is null here and both lookups run with a null key.
                        aseguradoDto.sNSS = ninoDto.sNSS;
                        aseguradoDto = aseguradoBajaDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
                        empresaDto = new EmpresaAseguradoDto();
                        empresaDto.sNSS = ninoDto.sNSS;
                        empresaDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaDto);
                        bDatosEnvio = true;
                    }

                    // The send needs both a new row and the gathered data. Otherwise the current
                    // bRealizada is returned as is.
                    if (!bInsertada || !bDatosEnvio)
                        return bRealizada;
                    // Baja.Instancia is one shared object, and the lock makes concurrent commands
                    // fill and send it one at a time. Without the lock, one command's fields could
                    // mix with another's.
                    Baja enviarBajaDto = Baja.Instancia;
                    lock (enviarBajaDto)
                    try
                    {
                        // The .Value reads throw InvalidOperationException when a field is null.
                        // Only WebException is caught below, so that exception leaves the method.
                        enviarBajaDto.BajaDto.iConsecutivo = bajasDto.iConsecutivo.Value;
                        enviarBajaDto.BajaDto.dFechaBaja = bajasDto.dFechaBaja.Value;
                        // The re-entry date is optional. Without one, DateTime.MinValue is sent.
                        enviarBajaDto.BajaDto.dFechaReingreso = bajasDto.dFechaReingreso.GetValueOrDefault();
                        enviarBajaDto.BajaDto.sCURPNino = bajasDto.sCURPNino;
                        enviarBajaDto.BajaDto.sCveMotivoBaja = bajasDto.sCveMotivoBaja;
                        enviarBajaDto.BajaDto.sCveTipoBaja = bajasDto.sCveTipoBaja;
                        enviarBajaDto.BajaDto.sObservaciones = bajasDto.sObservaciones;

                        enviarBajaDto.NinoDto.dFechaInscripcion = ninoDtoGb.dFechaInscripcion.Value;
                        enviarBajaDto.NinoDto.dFechaNacimiento = ninoDtoGb.dFechaNacimiento.Value;
                        enviarBajaDto.NinoDto.iNumeroModificacion = ninoDtoGb.iNumeroModificacion.Value;
                        enviarBajaDto.NinoDto.sApellidoMaterno = ninoDtoGb.sApellidoMaterno;
                        enviarBajaDto.NinoDto.sApellidoPaterno = ninoDtoGb.sApellidoPaterno;
                        enviarBajaDto.NinoDto.sCURPNino = ninoDtoGb.sCURPNino;
                        enviarBajaDto.NinoDto.sGenero = ninoDtoGb.sGenero;
                        enviarBajaDto.NinoDto.siCveEstatus = ninoDtoGb.siCveEstatus.Value;
                        enviarBajaDto.NinoDto.sNombre = ninoDtoGb.sNombre;
                        enviarBajaDto.NinoDto.sNSS = ninoDtoGb.sNSS;

                        enviarBajaDto.SalaDto.sCveNumeroSala = salaninoDtoGb.sCveNumeroSala;

                        enviarBajaDto.AseguradoDto.sApellidoPaterno = aseguradoDto.sApellidoPaterno;
                        enviarBajaDto.AseguradoDto.sApellidoMaterno = aseguradoDto.sApellidoMaterno;
                        enviarBajaDto.AseguradoDto.sNombre = aseguradoDto.sNombre;
                        enviarBajaDto.AseguradoDto.sNSS = aseguradoDto.sNSS;
                        enviarBajaDto.AseguradoDto.sCalle = aseguradoDto.sCalle;
                        enviarBajaDto.AseguradoDto.sNumeroExterior = aseguradoDto.sNumeroExterior;
                        enviarBajaDto.AseguradoDto.sNumeroInterior = aseguradoDto.sNumeroInterior;
                        enviarBajaDto.AseguradoDto.sColonia = aseguradoDto.sColonia;
                        enviarBajaDto.AseguradoDto.sCodigoPostal = aseguradoDto.sCodigoPostal;
                        enviarBajaDto.AseguradoDto.sCURP = aseguradoDto.sCURP;
                        enviarBajaDto.AseguradoDto.sTelefono = aseguradoDto.sTelefono;
                        enviarBajaDto.AseguradoDto.sGenero = aseguradoDto.sGenero;

                        enviarBajaDto.AseguradoDto.dFechaBajaSINDO = aseguradoDto.dFechaBajaSINDO.Value;
                        enviarBajaDto.AseguradoDto.bPuedeDarBaja = aseguradoDto.bPuedeDarBaja.Value;
                        enviarBajaDto.AseguradoDto.sAdscripcion = aseguradoDto.sAdscripcion;
                        enviarBajaDto.AseguradoDto.sCorreoElectronico = aseguradoDto.sCorreoElectronico;
                        enviarBajaDto.AseguradoDto.sCveEstadoCivil = aseguradoDto.sCveEstadoCivil;
                        enviarBajaDto.AseguradoDto.sCveUnidadMedica = aseguradoDto.sCveUnidadMedica;
                        enviarBajaDto.AseguradoDto.sCveParentesco = aseguradoDto.sCveParentesco;
                        enviarBajaDto.AseguradoDto.sCveDelegacion = aseguradoDto.sCveDelegacion;
                        enviarBajaDto.AseguradoDto.siCveEstatus = aseguradoDto.siCveEstatus.Value;
                        enviarBajaDto.AseguradoDto.siCveMovimiento = aseguradoDto.siCveMovimiento.Value;
                        enviarBajaDto.AseguradoDto.siCveMunicipio = aseguradoDto.siCveMunicipio.Value;
                        enviarBajaDto.AseguradoDto.siCveEntidadFederativa = aseguradoDto.siCveEntidadFederativa.Value;

                        enviarBajaDto.EmpresaDto.sNSS = empresaDto.sNSS;
                        enviarBajaDto.EmpresaDto.sRegistroPatronal = empresaDto.sRegistroPatronal;
                        enviarBajaDto.EmpresaDto.sPuesto = empresaDto.sPuesto; 
                        enviarBajaDto.EmpresaDto.sRazonSocial = empresaDto.sRazonSocial;
                        enviarBajaDto.EmpresaDto.sCalle = empresaDto.sCalle;
                        enviarBajaDto.EmpresaDto.sNumeroExterior = empresaDto.sNumeroExterior;  
                        enviarBajaDto.EmpresaDto.sNumeroInterior = empresaDto.sNumeroInterior;  
                        enviarBajaDto.EmpresaDto.sColonia = empresaDto.sColonia;    
                        enviarBajaDto.EmpresaDto.sCodigoPostal = empresaDto.sCodigoPostal;
                        enviarBajaDto.EmpresaDto.sHorarioTrabajoInicio = empresaDto.sHorarioTrabajoInicio;
                        enviarBajaDto.EmpresaDto.sHorarioTrabajoFin = empresaDto.sHorarioTrabajoFin;
                        enviarBajaDto.EmpresaDto.sTelefono = empresaDto.sTelefono; 
                        enviarBajaDto.EmpresaDto.sExts = empresaDto.sExts; 
                        enviarBajaDto.EmpresaDto.sMatricula = empresaDto.sMatricula; 
                        enviarBajaDto.EmpresaDto.sCveModalidad = empresaDto.sCveModalidad; 
                        enviarBajaDto.EmpresaDto.siCveMunicipio = empresaDto.siCveMunicipio.Value; 
                        enviarBajaDto.EmpresaDto.siCveEntidadFederativa = empresaDto.siCveEntidadFederativa.Value;
                        enviarBajaDto.EmpresaDto.sHorarioObservaciones = empresaDto.sHorarioObservaciones;
                        // This sends the populated data using the application path and the
                        // inscription server address.
                        enviarBajaDto.EnvioBaja(BELDETOR.Framework.Util.Constants.gsAppPath, BELDETOR.Framework.Util.Constants.gsServerInscripcion);
                    }
                    catch (System.Net.WebException exWeb)
                    {
                        ObtieneError(exWeb);
                        bRealizada = false;
                    }
                }
            }
			return bRealizada;
		}

        /// <summary>
        /// The request is checked against the rights-validity closures. The withdrawal date is
        /// split into year, month and a half-month period. For example, day 15 gives period 1 and
        /// day 16 gives period 2.
        /// </summary>
        private bool VigenciaPosteriorFechaBaja()
        {
            Boolean bRegreso = false;
            // Convert.ToDateTime of a null boxed value returns DateTime.MinValue, so a missing
            // date is checked as year 1, month 1, period 1.
            DateTime dFechaTemp = Convert.ToDateTime(bajasDto.dFechaBaja);
            BELDETOR.Dto.WebServices.VigenciaDto vDto = new BELDETOR.Dto.WebServices.VigenciaDto();
            vDto.sCurp = bajasDto.sCURPNino;
            vDto.iAnio = dFechaTemp.Year;
            vDto.iMes = dFechaTemp.Month;

            if (dFechaTemp.Day > 15)
                vDto.iPeriodo = 2;
            else
                vDto.iPeriodo = 1;

            RRE_VigengiaDerechosCierresDao vigenciaDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            if (vigenciaDao.VERIFICA_PERIODO_POSTERIOR_FECHA_BAJA(vDto))
            {
                bRegreso = true;
            }

            return bRegreso;
        }

        /// <summary>
        /// Maps the WebException status to a Spanish validation message. A status without a
        /// matching case falls into default and adds no message, so the command fails with no
        /// explanation.
        /// </summary>
        private void ObtieneError(System.Net.WebException exWeb)
        {
            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case System.Net.WebExceptionStatus.ConnectionClosed:
                    AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case System.Net.WebExceptionStatus.Pending:
                    AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case System.Net.WebExceptionStatus.PipelineFailure:
                    AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case System.Net.WebExceptionStatus.ProtocolError:
                    AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case System.Net.WebExceptionStatus.ReceiveFailure:
                    AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.RequestCanceled:
                    AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case System.Net.WebExceptionStatus.SendFailure:
                    AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                // Even a Success status adds a message, because this method is reached only from
                // the catch block.
                case System.Net.WebExceptionStatus.Success:
                    AddValidationError("No se ha encontrado ningún error.");
                    break;
                case System.Net.WebExceptionStatus.Timeout:
                    AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case System.Net.WebExceptionStatus.TrustFailure:
                    AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case System.Net.WebExceptionStatus.UnknownError:
                    AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
                default:
                   
                    break;
            }
        }

		#endregion

	}
}
