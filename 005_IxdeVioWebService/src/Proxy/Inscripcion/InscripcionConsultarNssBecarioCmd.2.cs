/*
 * Asks the central inscription service for the NSS of a scholarship holder, given an
 * insured-person record and an employer record, and writes the result back into the caller's
 * AseguradoDto. The constructor reads the facility keys from InformacionGuarderia. It builds the
 * authorization header on the proxy only when that read produced no exceptions. PerformOperation
 * sets the URL and a timeout, maps both BELDETOR DTOs to the service's own DTO types, and calls
 * ConsultaBecario. It stores a non-empty NSS on the input DTO and turns an empty one into a
 * validation error. GetResult returns that same DTO, so it is only updated once PerformOperation
 * has run.
 */
using System;
using System.Net;
using System.Windows.Forms;
using BELDETOR.Command;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Clase que para Consultar el Nss de un Becario en Central
    /// </summary>
    public class InscripcionConsultarNssBecarioCmd : AbstractCmd
    {
        /// <summary>
        /// One proxy per command instance. Its URL and timeout are set in PerformOperation, not
        /// here.
        /// </summary>
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        /// <summary>
        /// The caller's DTO, held by reference: PerformOperation writes sNSS into it and GetResult
        /// hands the same object back.
        /// </summary>
        private BELDETOR.Dto.AseguradoDto aseguradoDto = null;
        private BELDETOR.Dto.EmpresaAseguradoDto empresaAseguradoDto = null;
        /// <summary>
        /// Constructor para la Clase de Consulta de Becarios
        /// </summary>
        /// <param name="asegDto">AseguradoDto</param>
        /// <param name="empDto">EmpresaAseguradoDto</param>
        public InscripcionConsultarNssBecarioCmd(BELDETOR.Dto.AseguradoDto asegDto, BELDETOR.Dto.EmpresaAseguradoDto empDto)
        {
            this.aseguradoDto = asegDto;
            this.empresaAseguradoDto = empDto;

            // Replaces the inherited exceptionList with the list from InformacionGuarderia. When
            // that list is not empty, the header block below is skipped and the proxy has no
            // AutorizacionHeaderValue.
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            exceptionList = infGuarderia.GetListException();
            if (exceptionList.Count == 0)
            {
                wService.AutorizacionHeaderValue = new AutorizacionHeader();
                wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
                wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
                wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
                wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
                wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
            }

        }
        #region ICmd Members
        protected override string GetName()
        {
            return "InscripcionConsultarNssBecarioCmd";
        }
        /// <summary>
        /// Calls ToString directly on both DTOs, so neither may be null when the name and arguments
        /// are built.
        /// </summary>
        protected override string GetArgumentString()
        {
            return "Asegurado: " + this.aseguradoDto.ToString() + "| EmpresaAsegurado: " + this.empresaAseguradoDto.ToString();
        }
        /// <summary>
        /// A read-only query, so it is not marked transactional.
        /// </summary>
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
            bool resultado = false;
            // The empty string is the not-found value tested after the call.
            string NSS = "";
            bool bEsAdaptado = false;
            wService.Url = BELDETOR.Framework.Util.Constants.gsServerInscripcion;
            // 180000 ms is 3 minutes. The value is set again on every run, together with the URL.
            wService.Timeout = 180000;
            try
            {
                // The returned flag and the NSS are handled separately: an empty NSS adds a
                // validation error, but resultado still carries the service's value.
                resultado = wService.ConsultaBecario(GetAsegurado(aseguradoDto), GetEmpresaAsegurado(empresaAseguradoDto), out NSS, out bEsAdaptado);
                // Only an exact empty string counts as not found. A null NSS is not equal to
                // string.Empty, so it would be written to sNSS.
                if (NSS != string.Empty)
                    aseguradoDto.sNSS = NSS;
                else
                    base.AddValidationError("No se encuentra registrada la matricula del becario en Nivel Central");
            }
            catch (WebException exWeb)
            {
                // Only WebException is caught. In that case resultado keeps its initial false.
                ObtieneError(exWeb);
            }
            return resultado;
        }
        /// <summary>
        /// Returns the object passed to the constructor, with sNSS updated only when the query
        /// returned a non-empty value.
        /// </summary>
        public BELDETOR.Dto.AseguradoDto GetResult()
        {
            return aseguradoDto;
        }
        #endregion

        #region "Metodos Privados"
        /// <summary>
        /// Copies each field by hand into the service's DTO type. A field added on either side is
        /// not sent until it is also copied here.
        /// </summary>
        private IxdeVio.Web.Service.wsInscripcion.AseguradoDto GetAsegurado(BELDETOR.Dto.AseguradoDto dto)
        {
            IxdeVio.Web.Service.wsInscripcion.AseguradoDto _dto = new IxdeVio.Web.Service.wsInscripcion.AseguradoDto();
            _dto.bAdaptacion = dto.bAdaptacion;
            _dto.iIdCatTipoTutor = dto.iIdCatTipoTutor;
            // Reads .Value with no HasValue check, unlike the two dates below, so an empty
            // bPuedeDarBaja would throw at this point.
            _dto.bPuedeDarBaja = dto.bPuedeDarBaja.Value;
            _dto.bVerificarDerecho = dto.bVerificarDerecho;
            // A missing date is sent as DateTime.MinValue instead of being left empty. The same
            // applies to dFechaUltimaVerificacion on the next line.
            _dto.dFechaBajaSINDO = (!dto.dFechaBajaSINDO.HasValue) ? DateTime.MinValue : dto.dFechaBajaSINDO;
            _dto.dFechaUltimaVerificacion = (!dto.dFechaUltimaVerificacion.HasValue) ? DateTime.MinValue : dto.dFechaUltimaVerificacion;
            _dto.iEstatusSINDO = dto.iEstatusSINDO;
            _dto.sAdscripcion = dto.sAdscripcion;
            _dto.sApellidoMaterno = dto.sApellidoMaterno;
            _dto.sApellidoPaterno = dto.sApellidoPaterno;
            _dto.sCalle = dto.sCalle;
            _dto.sCodigoPostal = dto.sCodigoPostal;
            _dto.sColonia = dto.sColonia;
            _dto.sCorreoElectronico = dto.sCorreoElectronico;
            _dto.sCURP = dto.sCURP;
            _dto.sCveDelegacion = dto.sCveDelegacion;
            _dto.sCveEstadoCivil = dto.sCveEstadoCivil;
            _dto.sCveParentesco = dto.sCveParentesco;
            _dto.sCveUnidadMedica = dto.sCveUnidadMedica;
            _dto.sGenero = dto.sGenero;
            _dto.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            _dto.siCveEstatus = dto.siCveEstatus;
            _dto.siCveMovimiento = dto.siCveMovimiento;
            _dto.siCveMunicipio = dto.siCveMunicipio;
            _dto.sNombre = dto.sNombre;
            _dto.sNSS = dto.sNSS;
            _dto.sNumeroExterior = dto.sNumeroExterior;
            _dto.sNumeroInterior = dto.sNumeroInterior;
            _dto.sTelefono = dto.sTelefono;
            return _dto;
        }
        /// <summary>
        /// A straight field copy of the employer record, with no defaults or conversions.
        /// </summary>
        private IxdeVio.Web.Service.wsInscripcion.EmpresaAseguradoDto GetEmpresaAsegurado(BELDETOR.Dto.EmpresaAseguradoDto dto)
        {
            IxdeVio.Web.Service.wsInscripcion.EmpresaAseguradoDto _dto = new IxdeVio.Web.Service.wsInscripcion.EmpresaAseguradoDto();
            _dto.sCalle = dto.sCalle;
            _dto.sCodigoPostal = dto.sCodigoPostal;
            _dto.sColonia = dto.sColonia;
            _dto.sCveModalidad = dto.sCveModalidad;
            _dto.sExts = dto.sExts;
            _dto.sHorarioObservaciones = dto.sHorarioObservaciones;
            _dto.sHorarioTrabajoFin = dto.sHorarioTrabajoFin;
            _dto.sHorarioTrabajoInicio = dto.sHorarioTrabajoInicio;
            _dto.siCveEntidadFederativa = dto.siCveEntidadFederativa;
            _dto.siCveMunicipio = dto.siCveMunicipio;
            _dto.sMatricula = dto.sMatricula;
            _dto.sNSS = dto.sNSS;
            _dto.sNumeroExterior = dto.sNumeroExterior;
            _dto.sNumeroInterior = dto.sNumeroInterior;
            _dto.sPuesto = dto.sPuesto;
            _dto.sRazonSocial = dto.sRazonSocial;
            _dto.sRegistroPatronal = dto.sRegistroPatronal;
            _dto.sTelefono = dto.sTelefono;
            return _dto;
        }
        /// <summary>
        /// The same status-to-message mapping as in EnviaDisponibilidadACentralCmd. A status with
        /// no case adds no message.
        /// </summary>
        private void ObtieneError(System.Net.WebException exWeb)
        {
            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    base.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case System.Net.WebExceptionStatus.ConnectionClosed:
                    base.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    base.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    base.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    base.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case System.Net.WebExceptionStatus.Pending:
                    base.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case System.Net.WebExceptionStatus.PipelineFailure:
                    base.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case System.Net.WebExceptionStatus.ProtocolError:
                    base.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    base.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case System.Net.WebExceptionStatus.ReceiveFailure:
                    base.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.RequestCanceled:
                    base.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    base.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case System.Net.WebExceptionStatus.SendFailure:
                    base.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    base.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                case System.Net.WebExceptionStatus.Success:
                    base.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case System.Net.WebExceptionStatus.Timeout:
                    base.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case System.Net.WebExceptionStatus.TrustFailure:
                    base.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case System.Net.WebExceptionStatus.UnknownError:
                    base.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            }
        }
        #endregion
    }
}
