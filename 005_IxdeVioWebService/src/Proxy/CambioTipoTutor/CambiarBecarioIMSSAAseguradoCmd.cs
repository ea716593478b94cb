/*
 * Changes a child-care tutor from the BECARIOIMSS type to ASEGURADO under a new NSS, after
 * checking the new NSS's rights through the wsVigencia service. The constructor configures that
 * service from InformacionGuarderia. PerformOperation reads the current company record and asks
 * the service for the new NSS's status. It then checks the employer modality taken from the
 * returned registration, and only after that rewrites the NSS, the tutor type and the company data
 * and logs the change. The outcome is a Spanish message read through GetResult, and network
 * failures become validation errors through ObtieneError.
 */
using System;
using System.Data.SqlClient;
using System.Net;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Windows.Forms;
using IxdeVio.Web.Service.wsVigencia;
using System.Web.Services;

namespace IxdeVio.Web.Service.Proxy.CambioTipoTutor {
    public class CambiarBecarioIMSSAAseguradoCmd : AbstractCmd {

        private string _actualNssTutor;
        private string _nuevoNssTutor;
        private string _nuevoRegistroPatronal;
        private string _nuevaRazonSocial;
        /// <summary>
        /// Message for the caller; it stays null when a WebException interrupts the operation
        /// before any branch sets it.
        /// </summary>
        private string _mensajeResultado;

        /// <summary>
        /// Created with its generated defaults; the constructor sets its URL and authorization
        /// header only when the guardería settings load without exceptions.
        /// </summary>
        IxdeVio.Web.Service.wsVigencia.Vigencia wsVigencia = new IxdeVio.Web.Service.wsVigencia.Vigencia();
        
        public CambiarBecarioIMSSAAseguradoCmd(string actualNssTutor, string nuevoNssTutor, string registroPatronal, string razonSocial) {

            _actualNssTutor = actualNssTutor;
            _nuevoNssTutor = nuevoNssTutor;
            _nuevoRegistroPatronal = registroPatronal;
            _nuevaRazonSocial = razonSocial;

            InformacionGuarderia guarderia = new InformacionGuarderia();

            // exceptionList is inherited from the base. When GetListException returns entries, the
            // URL and header below are left unset, and ConsultarVigencia later calls the service
            // with its default URL and no header.
            exceptionList = guarderia.GetListException();
            if(exceptionList.Count == 0){
                wsVigencia.Url = BELDETOR.Framework.Util.Constants.gsServerSINDO;
                wsVigencia.AutorizacionHeaderValue = new AutorizacionHeader();
                wsVigencia.AutorizacionHeaderValue.ClaveDelegacion = guarderia.ClaveDelegacion;
                wsVigencia.AutorizacionHeaderValue.ClaveEsquema = guarderia.ClaveEsquema;
                wsVigencia.AutorizacionHeaderValue.ClaveLocalidad = guarderia.ClaveLocalidad;
                wsVigencia.AutorizacionHeaderValue.ClaveNumUnidad = guarderia.ClaveNumUnidad;
                wsVigencia.AutorizacionHeaderValue.IdApp = guarderia.IdApp;
            }
            
            bIsEncrypted = true;
        }
        
        protected override string GetName() {
            return "CambiarBecarioIMSSAAseguradoCmd";
        }
        
        protected override string GetArgumentString() {
            return "";
        }
        
        /// <summary>
        /// Returns true; the three DAOs are built on the same sqlConnection and sqlTransaction, so
        /// the NSS change, the tutor update, the company update and the log insert go through one
        /// transaction.
        /// </summary>
        protected override bool IsTransactional() {
            return true;
        }

        protected override bool IsValidInput() {
            return true;
        }
        
        protected override bool PerformOperation() {

            try{

                /********** Instancia de DAOS ***********/
                AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

                /******* Proceso para obtener los datos actuales de la empresa del becario ***********/
                EmpresaAseguradoDto empresaAseguradoEntradaDto = new EmpresaAseguradoDto();
                empresaAseguradoEntradaDto.sNSS = _actualNssTutor;
                // The result replaces the input DTO. If no record exists for the current NSS and
                // null comes back, reading sMatricula below throws a NullReferenceException, which
                // the WebException handler does not catch.
                empresaAseguradoEntradaDto = empresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(empresaAseguradoEntradaDto);

                /************ Se inicializa objeto bitacora de cambios de tipo de tutor *****************/
                BitacoraCambioTipoTutorDto bitacoraDto = new BitacoraCambioTipoTutorDto();
                // The log entry is prepared before the checks but inserted only on the success
                // path. The matrícula is taken from the current record for both the old and the
                // new columns, because the change keeps it.
                bitacoraDto.dFechaMovimiento = DateTime.Now;
                bitacoraDto.cMatriculaAnt = empresaAseguradoEntradaDto.sMatricula;
                bitacoraDto.cRazonSocialAnt = empresaAseguradoEntradaDto.sRazonSocial;
                bitacoraDto.cNSSAnt = _actualNssTutor;
                bitacoraDto.iIdCatTipoTutorAnt = (Int16)CATTIPOTUTOR.BECARIOIMSS;
                bitacoraDto.cMatriculaNva = empresaAseguradoEntradaDto.sMatricula;
                bitacoraDto.cRazonSocialNva = _nuevaRazonSocial;
                bitacoraDto.cNSSNvo = _nuevoNssTutor;
                bitacoraDto.iIdCatTipoTutorNvo = (Int16)CATTIPOTUTOR.ASEGURADO;

                /******** Se hace el request a SINDO para validar vigencia ****************/
                ResultadoVigencia vigenciaResult = this.ConsultarVigencia(_nuevoNssTutor, empresaAseguradoEntradaDto.sMatricula);

                // ConsultarVigencia has already run here, and if it threw a WebException none of
                // the code below executes. Each movement code picks a message without touching the
                // database: 2 or 3, 3333 or 4030, and 9999 each have their own text, and any other
                // code goes on to the modality check.
                if (vigenciaResult.TipoMovimiento == 2  || vigenciaResult.TipoMovimiento == 3) {
                    _mensajeResultado = "No tiene derecho al servicio de guardería, por no estar vigente en sus derechos, conforme a los artículos 201 y 207 de la Ley del Seguro Social.";
                } else if (vigenciaResult.TipoMovimiento == 3333 || vigenciaResult.TipoMovimiento == 4030) {
                    _mensajeResultado = "No se encontro el NSS del asegurado";
                } else if (vigenciaResult.TipoMovimiento == 9999) {
                    _mensajeResultado = "No se pudo verificar la vigencia de derechos.";
                } else {
                    // The modality must be 10, 13, 14, 17 or 45. For example, RegPatronal
                    // "12345678901" has length 11, so ObtieneModalidad takes Substring(8, 2) =
                    // "90" and the change is refused. A value that is not numeric at that position
                    // makes Convert.ToInt32 throw a FormatException.
                    if (Convert.ToInt32(this.ObtieneModalidad(vigenciaResult.RegPatronal)) == 10 || Convert.ToInt32(this.ObtieneModalidad(vigenciaResult.RegPatronal)) == 13 ||
                        Convert.ToInt32(this.ObtieneModalidad(vigenciaResult.RegPatronal)) == 14 || Convert.ToInt32(this.ObtieneModalidad(vigenciaResult.RegPatronal)) == 17 ||
                        Convert.ToInt32(this.ObtieneModalidad(vigenciaResult.RegPatronal)) == 45) {
                        // The NSS is rewritten first because the following steps refer to the
                        // tutor by the new NSS; a result of zero or less stops before any other
                        // write.
                        int resultUpdateNSS = aseguradoDao.CAMBIAR_NSS(_actualNssTutor, _nuevoNssTutor);

                        if (resultUpdateNSS > 0) {
                            /*******  Se actualiza el tipo de tutor a asegurado *********/
                            AseguradoDto aseguradoDto = new AseguradoDto();
                            // StartNullDto runs before the two assignments, so the DTO goes to
                            // UPDATE_ASEGURADO with only the new NSS and the ASEGURADO type set by
                            // this code.
                            aseguradoDto.StartNullDto();
                            aseguradoDto.sNSS = _nuevoNssTutor;
                            aseguradoDto.iIdCatTipoTutor = (Int16)CATTIPOTUTOR.ASEGURADO;
                            bool resultUpdate = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);

                            /******* Se actualizan datos de empresa *******/
                            EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
                            // The fetched record itself is reused, so the matrícula and other
                            // fields not reassigned here keep their current values, while the NSS,
                            // registro patronal and razón social change.
                            empresaAseguradoDto = empresaAseguradoEntradaDto;
                            empresaAseguradoDto.sNSS = _nuevoNssTutor;
                            empresaAseguradoDto.sRegistroPatronal = _nuevoRegistroPatronal;
                            empresaAseguradoDto.sRazonSocial = _nuevaRazonSocial;
                            empresaAseguradoDao.UPDATE_EMPRESA_ASEGURADO(empresaAseguradoDto);

                            /******* Modificación del asegurado SINDO *******/
                            AseguradoSINDODto aseguradoSINDODto = new AseguradoSINDODto();
                            aseguradoSINDODto.sNSS = _nuevoNssTutor;
                            aseguradoSINDODto.sDelegacionSINDO = vigenciaResult.Delegacion;
                            aseguradoSINDODto.sRegistroPatronalSINDO = vigenciaResult.RegPatronal;
                            aseguradoSINDODto.sNombreAseguradoSINDO = vigenciaResult.Nombre;

                            /******* Se registra en bitacora de cambios de tipo de tutor *******/
                            BitacoraCambioTipoTutorDao bitacoraCambioTipoTutorDao = new BitacoraCambioTipoTutorDao(sqlConnection, sqlTransaction);
                            // Inserts the log entry built before the vigencia check, with
                            // BECARIOIMSS as the old type and ASEGURADO as the new one.
                            bitacoraCambioTipoTutorDao.INSERT_BITACORA_CAMBIO_TIPO_TUTOR(bitacoraDto);

                            _mensajeResultado = "Se realiza el cambio de Becario DRARONO a Asegurado de manera correcta.";
                        } else{
                            _mensajeResultado = "No fue posible actualizar el NSS en la guardería debido a un error generado.";
                        }
                    }else{
                        _mensajeResultado = "No tiene derecho al servicio, porque la modalidad bajo la cual se encuentra registrado ante el DRARONO no le corresponde el servicio de guardería.";
                    }
                }
                
            }catch (WebException exWeb){
                // Only network failures are handled: a message is added for the status, and
                // _mensajeResultado keeps whatever it had, which is null if no branch ran.
                ObtieneError(exWeb);
            }
           
            // True is returned on every path that reaches this line; the actual outcome is carried
            // by GetResult and by any validation error.
            return true;
        }

        /// <summary>
        /// Null if no branch set a message, for example after a WebException.
        /// </summary>
        public string GetResult() {
            return _mensajeResultado;
        }

        /// <summary>
        /// Maps a WebException status to one Spanish message; statuses without a case add nothing,
        /// and Success still adds a message.
        /// </summary>
        private void ObtieneError(WebException exWeb){
            switch (exWeb.Status){
                case WebExceptionStatus.ConnectFailure:
                    AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case WebExceptionStatus.ConnectionClosed:
                    AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case WebExceptionStatus.KeepAliveFailure:
                    AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");                   
                    break;
                case WebExceptionStatus.MessageLengthLimitExceeded:
                    AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");                   
                    break;
                case WebExceptionStatus.NameResolutionFailure:
                    AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");                    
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
        /// Sends the new NSS with dFechaBaja set to DateTime.MinValue, the ASEGURADO tutor type and
        /// the current matrícula. The result is returned as received, so a null reply would make
        /// the caller's TipoMovimiento check throw.
        /// </summary>
        private ResultadoVigencia ConsultarVigencia(string nuevoNSS, string matricula){

            DatosAseguradoDto datosAseguradoEntradaDto = new DatosAseguradoDto();
            datosAseguradoEntradaDto.NSS = nuevoNSS;
            datosAseguradoEntradaDto.dFechaBaja = DateTime.MinValue;
            datosAseguradoEntradaDto.iIdCatTipoTutor = (Int16?)CATTIPOTUTOR.ASEGURADO;
            datosAseguradoEntradaDto.sMatricula = matricula;

            ResultadoVigencia vigenciaResult = wsVigencia.ConsultarVigenciaNSS(datosAseguradoEntradaDto);

            return vigenciaResult;
        }

        /// <summary>
        /// Takes two characters starting three from the end, so the last character is ignored;
        /// "1234" gives Substring(1, 2) = "23". Strings of three or fewer characters yield "10",
        /// which passes the modality check, and a null string throws on Length.
        /// </summary>
        private string ObtieneModalidad(string registroPatronal){

            string modalidad;

            if(registroPatronal.Length > 3){

                modalidad = registroPatronal.Substring(registroPatronal.Length - 3, 2);

            }else{

                modalidad = "10";
            }

            return modalidad;

        }

    }

}
