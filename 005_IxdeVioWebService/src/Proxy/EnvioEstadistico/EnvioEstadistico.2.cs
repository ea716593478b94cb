/*
 * Sends a childcare unit's statistical report, staff indicators, attendance list and room
 * availability to remote SOAP services, all through one shared instance. EnvioReporteEstadistico
 * has to run first: it signs a file, opens a remote process that returns a folio and process id,
 * and sends the statistical rows. Only its success sets the flag that the other send methods
 * check. Each send method splits its rows into batches, raises a progress event per row, and on
 * any failure cancels the remote process before rethrowing. EnvioReporteListaAsistencia closes the
 * process with TerminarProceso.
 */
using System;
using IxdeVio.Web.Service.wsRecepcionEstadistico;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;
using BELDETOR.Framework.Cryptography;
using BELDETOR.Dto.FirmaElectronica;
using BELDETOR.Dto.Guarderia;
using System.Web.Script.Serialization;
using BELDETOR.Framework.Util;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
    public class EnvioEstadistico
    {
        /// <summary>
        /// Created on first access to Instancia and reused afterwards, so every field below carries
        /// over from one call to the next.
        /// </summary>
        private static EnvioEstadistico _EnvioEstadistico;
        /// <summary>
        /// Folio and process id both come from the ObtieneIdProceso response in
        /// EnvioReporteEstadistico. Every later batch send and Cancelar uses that process id.
        /// </summary>
        private string folio;
        private string idProceso;
        /// <summary>
        /// Mes, Anio and iSuspension are read only when the remote process is opened; set them
        /// before calling EnvioReporteEstadistico.
        /// </summary>
        private int mes;
        private int anio;
        private short isuspension;
        /// <summary>
        /// Gate for the follow-up sends: reset to false at the start of EnvioReporteEstadistico and
        /// set to true only after all its batches went through.
        /// </summary>
        private bool envioCompletoEst;

        /// <summary>
        /// Holds the errors from InformacionGuarderia when the constructor could not read the
        /// unit's data. When it is not empty, the constructor left the statistics service without
        /// an authorization header.
        /// </summary>
        public ExceptionList GetListException()
        {
            return listException;
        }

        private ExceptionList listException = new ExceptionList();

        //Datos Para Envio

        private ListaAsistenciaRows datosListaAsistencia = new ListaAsistenciaRows();
        private ListaSalasDisponibilidadRows datosListaSalaDisponibilidad = new ListaSalasDisponibilidadRows();
        private ReporteEstadisticoRows datosEstadisticos = new ReporteEstadisticoRows();
        private IndicadorPersonalRows datosIndicadorPersonal = new IndicadorPersonalRows();
        private AsistenciaPersonalRows asistenciasPersonal = new AsistenciaPersonalRows();
        /// <summary>
        /// Progress counter. It is reset only in EnvioReporteEstadistico, so it keeps counting
        /// across the later send methods of the same operation.
        /// </summary>
        private long registroActual = 0;

        /// <summary>
        /// One proxy is shared by the statistics, attendance, indicator, cancel and certificate
        /// calls. Each of those calls sets Url itself, because a previous call may have pointed it
        /// at another server.
        /// </summary>
        wsRecepcionEstadistico.RecepcionEstadistico wService = new IxdeVio.Web.Service.wsRecepcionEstadistico.RecepcionEstadistico();
        /// <summary>
        /// Used only for room availability. Its header is rebuilt on every call to
        /// EnvioListaDisponibilidadSalas.
        /// </summary>
        wsInscripcion.Inscripcion wServiceIns = new IxdeVio.Web.Service.wsInscripcion.Inscripcion();
        
        /// <summary>
        /// Private so that the only way to get an instance is Instancia. The field initializer's
        /// exception list is replaced by the one from InformacionGuarderia, and the header fields
        /// are copied only when that list is empty.
        /// </summary>
        private EnvioEstadistico()
        {
            InformacionGuarderia ig = new InformacionGuarderia();
            this.listException = ig.GetListException();
            if (this.listException.Count == 0)
            {
                this.wService.AutorizacionHeaderValue = new IxdeVio.Web.Service.wsRecepcionEstadistico.AutorizacionHeader();
                this.wService.AutorizacionHeaderValue.ClaveDelegacion = ig.ClaveDelegacion;
                this.wService.AutorizacionHeaderValue.ClaveEsquema = ig.ClaveEsquema;
                this.wService.AutorizacionHeaderValue.ClaveLocalidad = ig.ClaveLocalidad;
                this.wService.AutorizacionHeaderValue.ClaveNumUnidad = ig.ClaveNumUnidad;
                this.wService.AutorizacionHeaderValue.IdApp = ig.IdApp;
            }
        }
        public static EnvioEstadistico Instancia
        {
            get
            {
                return getInstance();
            }
        }

        /// <summary>
        /// Lazy creation: the constructor, and therefore the initial header setup, runs once for
        /// the life of the process.
        /// </summary>
        private static EnvioEstadistico getInstance()
        {
            if (EnvioEstadistico._EnvioEstadistico == null)
            {
                EnvioEstadistico._EnvioEstadistico = new EnvioEstadistico();
            }

            return EnvioEstadistico._EnvioEstadistico;
        }
       
        #region Propiedades Para Envio
        public ListaAsistenciaRows DatosListaAsistencia
        {
            get { return this.datosListaAsistencia; }
            set { this.datosListaAsistencia = value; }
        }

        public ListaSalasDisponibilidadRows DatosListaSalaDisponibilidad
        {
            get { return this.datosListaSalaDisponibilidad; }
            set { this.datosListaSalaDisponibilidad = value; }
        }

        public ReporteEstadisticoRows DatosEstadisticos
        {
            get { return this.datosEstadisticos; }
            set { this.datosEstadisticos = value; }
        }

        public IndicadorPersonalRows DatosIndicadorPersonal
        {
            get { return this.datosIndicadorPersonal; }
            set { this.datosIndicadorPersonal = value; }
        }

        public AsistenciaPersonalRows AsistenciasPersonal
        {
            get { return this.asistenciasPersonal; }
            set { this.asistenciasPersonal = value; }
        }

        /// <summary>
        /// Recomputed on every progress tick, so replacing a collection mid-send changes the
        /// reported total. AsistenciasPersonal is not counted.
        /// </summary>
        private long GetTotalRegistros()
        {
            return this.datosEstadisticos.Count + this.datosIndicadorPersonal.Count + this.datosListaSalaDisponibilidad.Count + this.datosListaAsistencia.Count;
        }

        /// <summary>
        /// Handlers receive the running row count and the total from GetTotalRegistros, e.g. (21,
        /// 80) after the first full batch of an 80-row send.
        /// </summary>
        public event ProgressEnvio AvanceProgreso;

        /// <summary>
        /// Called once per row as it is queued, not when its batch is sent, so the count can run
        /// ahead of what the server has received.
        /// </summary>
        private void changeProgress()
        {
            this.registroActual++;
            if (this.AvanceProgreso != null)
                this.AvanceProgreso(this.registroActual, this.GetTotalRegistros());
        }

        #endregion

        public string Folio
        {
            get { return this.folio; }
        }

        public string IdProceso
        {
            get { return this.idProceso; }
        }

        public int Mes
        {
            get { return this.mes; }
            set { this.mes = value; }
        }

        public int Anio
        {
            get { return this.anio; }
            set { this.anio = value; }
        }

        public short iSuspension
        {
            get { return this.isuspension; }
            set { this.isuspension = value; }
        }       

        /// <summary>
        /// Returns true only when the service reports the certificate's state as ACTIVO, after
        /// trimming and upper-casing, so " activo " also passes. Any other state returns false.
        /// Every exception is rethrown as a new Exception that carries only the message.
        /// </summary>
        public bool VerificaCertificadoDigital(string sRFC, string sPathCer, string sServerSeguriData)
        {
            bool bResult = false;
            try {
                string base64String;
                Cryptography cryptoCer = new Cryptography();
                try
                {
                    // If the certificate cannot be read, or reads as an empty string, the caller
                    // gets the same invalid-certificate message either way.
                    base64String = cryptoCer.CertificateToBase64(sPathCer);
                }
                catch(Exception e)
                {
                    throw new Exception("Certificado Digital o Contraseña del certificado inválida.",e);
                }
                if (base64String.Equals(String.Empty))
                    throw new Exception("Certificado Digital o Contraseña del certificado inválida.");

                JavaScriptSerializer jsSerializer = new JavaScriptSerializer();

                ValidaCertificadoRequestDto validaCertificadoRequestDto = new ValidaCertificadoRequestDto();
                ValidaCertificadoResponseDto validaCertificadoResponseDto = new ValidaCertificadoResponseDto();

                validaCertificadoRequestDto.certificado = base64String;
                validaCertificadoRequestDto.idUsuario = sRFC;

                string jsonValidaCertificadoRequestDto = jsSerializer.Serialize(validaCertificadoRequestDto);
                // This points the shared proxy at the certificate server, and it stays that way
                // until the next call sets Url again.
                this.wService.Url = sServerSeguriData;
             
                string seraResponseValidaCertificadoResponseDto = this.wService.ValidaCertificado(jsonValidaCertificadoRequestDto);

                validaCertificadoResponseDto = jsSerializer.Deserialize<ValidaCertificadoResponseDto>(seraResponseValidaCertificadoResponseDto);

                if (validaCertificadoResponseDto.estado.Trim().ToUpper() == "ACTIVO") //ACTIVO
                    bResult = true;
                else //INACTIVO
                    bResult = false;
                    

            }
            catch (Exception e)
            {
                throw new Exception(e.Message);
            }
            return bResult;
        }

        /// <summary>
        /// Cancels the process id stored by EnvioReporteEstadistico, and the send methods call it
        /// from their catch blocks. A SOAP fault with code messageExpired becomes a WebException
        /// with Timeout status and a clock-mismatch message. Other SOAP faults are rethrown with
        /// the full fault text, WebExceptions keep their status, and anything else gets a
        /// communication-error prefix.
        /// </summary>
        public void Cancelar(string causa, string sServerReporteEstadistico)
        {
            wService.Url = sServerReporteEstadistico;

            try
            {
                this.wService.CancelaProceso(this.idProceso, causa);
            }
            catch (System.Web.Services.Protocols.SoapException e)
            {
                if (e.Code.Name.Equals("messageExpired"))
                    throw new System.Net.WebException("Hora diferente entre servidor y terminal", System.Net.WebExceptionStatus.Timeout);
                throw new System.Web.Services.Protocols.SoapException(e.ToString(), e.Code, e.Actor);
            }
            catch (System.Net.WebException e)
            {
                throw new System.Net.WebException(e.Message, e.Status);
            }
            catch (System.Exception e)
            {
                throw new System.Exception("Error de Comunicación. " + e.Message, e);
            }
        }

        public bool EnvioListaDisponibilidadSalas(string sServerReporteEstadistico, string sServerInscripcion, int iTimeout)
        {
            InformacionGuarderia ig = new InformacionGuarderia();


            // The header is filled from a fresh InformacionGuarderia on every call, and it is
            // filled before the gate check, so the proxy is configured even when the call is
            // refused.
            this.wServiceIns.AutorizacionHeaderValue = new IxdeVio.Web.Service.wsInscripcion.AutorizacionHeader();
            this.wServiceIns.AutorizacionHeaderValue.ClaveDelegacion = ig.ClaveDelegacion;
            this.wServiceIns.AutorizacionHeaderValue.ClaveEsquema = ig.ClaveEsquema;
            this.wServiceIns.AutorizacionHeaderValue.ClaveLocalidad = ig.ClaveLocalidad;
            this.wServiceIns.AutorizacionHeaderValue.ClaveNumUnidad = ig.ClaveNumUnidad;
            this.wServiceIns.AutorizacionHeaderValue.IdApp = ig.IdApp;

            this.wServiceIns.Url = sServerInscripcion;
            // Timeouts are given in seconds and the proxy expects milliseconds, e.g. 30 becomes
            // 30000.
            this.wServiceIns.Timeout = iTimeout * 1000;

            if(!this.envioCompletoEst)
                throw new Exception("Error: debera reiniciar la operación nuevamente.");

            try
            {
                ListaSalasDisponibilidadRows datosListaSalaDisponibilidadRest = new ListaSalasDisponibilidadRows(); 
                
                foreach (wsInscripcion.ListaSalaDisponibilidadDto lsddto in this.DatosListaSalaDisponibilidad)
                {
                    // A batch is sent only when a row arrives while 20 are already queued, so each
                    // full batch holds 21 rows. With 45 rows, sends happen at rows 21 and 42, and
                    // the remaining 3 go out after the loop.
                    if (datosListaSalaDisponibilidadRest.Count < 20)
                        datosListaSalaDisponibilidadRest.Add(lsddto);
                    else
                    {
                        datosListaSalaDisponibilidadRest.Add(lsddto);
                        this.wServiceIns.RecibirDisponibilidadSalas(datosListaSalaDisponibilidadRest.Arreglo());
                        datosListaSalaDisponibilidadRest = new ListaSalasDisponibilidadRows();
                    }
                    this.changeProgress();
                }
                
                // Sends the final partial batch. An empty collection makes no calls and still
                // returns true.
                if (datosListaSalaDisponibilidadRest.Count != 0)
                    this.wServiceIns.RecibirDisponibilidadSalas(datosListaSalaDisponibilidadRest.Arreglo());

                return true;
            }
            catch (System.Exception e)
            {
                // The remote process is cancelled through the statistics server, not the
                // enrollment server that failed.
                this.Cancelar(e.Message, sServerReporteEstadistico);
                throw e;
            }
        }

        public string EnvioReporteEstadistico(string sPath, string sPathCer, string PwdCertificado, 
                                              string sServerReporteEstadistico, int iTimeOut,
                                              string sPathKey,string sRFC
            )
        {
            // Cleared first so that any failure below leaves the attendance, indicator and room
            // sends blocked until this method succeeds again.
            this.envioCompletoEst = false;
            InformacionGuarderia ig = new InformacionGuarderia();

            this.wService.AutorizacionHeaderValue = new IxdeVio.Web.Service.wsRecepcionEstadistico.AutorizacionHeader();
            this.wService.AutorizacionHeaderValue.ClaveDelegacion = ig.ClaveDelegacion;
            this.wService.AutorizacionHeaderValue.ClaveEsquema = ig.ClaveEsquema;
            this.wService.AutorizacionHeaderValue.ClaveLocalidad = ig.ClaveLocalidad;
            this.wService.AutorizacionHeaderValue.ClaveNumUnidad = ig.ClaveNumUnidad;
            this.wService.AutorizacionHeaderValue.IdApp = ig.IdApp;

            wService.Url = sServerReporteEstadistico;
            wService.Timeout = iTimeOut * 1000;

            // With no statistical rows, the method returns an empty folio before signing or
            // contacting the server, and the gate stays closed.
            if (this.datosEstadisticos.Count == 0)
                return String.Empty;

            this.registroActual = 0;

            #region FirmaCMS

            try
            {
                Cryptography crypto = new Cryptography();
                // Signs the file at sPath with the certificate and key. The signature travels in
                // the authorization header of every later call on this proxy, so it has to be set
                // before ObtieneIdProceso.
                String firma = crypto.SignFile(sPath, sPathCer, sPathKey, PwdCertificado);
                if (firma.Equals(String.Empty))
                    throw new Exception("Certificado Digital o Contraseña del certificado inválida.");

                this.wService.AutorizacionHeaderValue.CCapiCom_Firma = firma; 

            }
            catch (Exception e)
            {
                // Errors from signing are rethrown with only their message. No process exists yet
                // at this point, so nothing is cancelled.
                throw new Exception(e.Message);
            }

            JavaScriptSerializer jsSerializer = new JavaScriptSerializer();

            ValidaCMSRequestDto validaRequestDto = new ValidaCMSRequestDto();

            validaRequestDto.idUsuario = sRFC;
            String validaRequestDtojson = jsSerializer.Serialize(validaRequestDto);

            #endregion

            // Opens the remote process for the stored month, year and suspension value. The JSON
            // body carries only the user id. A failure here is not followed by Cancelar.
            wsRecepcionEstadistico.ConfirmacionInicioProceso respuesta = this.wService.ObtieneIdProceso(this.Mes, this.Anio, this.iSuspension, Convert.ToBoolean(default(Constants.eTipoEnvioLineaCaptura)),validaRequestDtojson);

            this.folio = respuesta.Folio;
            
            this.idProceso = respuesta.IdProceso;

            try
            {
                if (this.DatosEstadisticos.Count == 0)
                    throw new Exception("No existen registros para enviar información Estadistica.");

                ReporteEstadisticoRows datosEstadisticosRest = new ReporteEstadisticoRows();
                
                foreach (wsRecepcionEstadistico.ReporteEstadisticoDto redto in this.DatosEstadisticos)
                {
                    // Same batching as the other lists: sends happen in groups of 21, with the
                    // remainder sent after the loop.
                    if (datosEstadisticosRest.Count < 20)
                        datosEstadisticosRest.Add(redto);
                    else
                    {
                        datosEstadisticosRest.Add(redto);
                        this.wService.RecibirReporteEstadistico(datosEstadisticosRest.Arreglo(), this.idProceso);
                        datosEstadisticosRest = new ReporteEstadisticoRows();
                    }
                    this.changeProgress();
                }
                
                if (datosEstadisticosRest.Count != 0)
                    this.wService.RecibirReporteEstadistico(datosEstadisticosRest.Arreglo(), this.idProceso);

                // The gate opens only after the last batch is accepted.
                this.envioCompletoEst = true;
                return this.folio;
            }
            catch (System.Exception e)
            {
                // Any batch failure cancels the process just opened and rethrows. The gate stays
                // false, so the follow-up sends will refuse to run.
                this.Cancelar(e.Message, sServerReporteEstadistico);
                throw e;
            }
        }

        public string EnvioReporteListaAsistencia(string sPath, string sPathCer, string PwdCertificado, 
                                                    string sServerListaAsistencia, 
                                                    int iTimeOutAsistencia, int iTimeOutCierre)
        {
            wService.Url = sServerListaAsistencia;
            wService.Timeout = iTimeOutAsistencia * 1000;

            if (!this.envioCompletoEst)
                throw new Exception("Error: debera reiniciar la operación nuevamente.");

            try
            {
                // Unlike the other follow-up sends, an empty attendance list is an error, and that
                // error also cancels the remote process.
                if (this.DatosListaAsistencia.Count == 0)
                    throw new Exception("No existen registros para enviar información Estadistica.");

                ListaAsistenciaRows datosListaAsistenciaRest = new ListaAsistenciaRows();
                
                foreach (wsRecepcionEstadistico.ListaAsistenciaDto ladto in this.DatosListaAsistencia)
                {
                    if (datosListaAsistenciaRest.Count < 20)
                        datosListaAsistenciaRest.Add(ladto);
                    else
                    {
                        datosListaAsistenciaRest.Add(ladto);
                        this.wService.RecibirReporteListaAsistencia(datosListaAsistenciaRest.Arreglo(), this.idProceso);
                        datosListaAsistenciaRest = new ListaAsistenciaRows();
                    }
                    this.changeProgress();
                }
                
                if (datosListaAsistenciaRest.Count != 0)
                    this.wService.RecibirReporteListaAsistencia(datosListaAsistenciaRest.Arreglo(), this.idProceso);

                // Closing the process gets its own timeout, separate from the batch sends.
                // TerminarProceso runs only after every attendance batch has been sent.
                wService.Timeout = iTimeOutCierre * 1000;
                this.wService.TerminarProceso(this.idProceso);

                // Returns the folio from the earlier EnvioReporteEstadistico call.
                return this.folio;
            }
            catch (System.Exception e)
            {
                this.Cancelar(e.Message, sServerListaAsistencia);
                throw e;
            }
        }

        public bool EnvioReporteIndicadorPersonal(string sServerIndicadorPersonal, int iTimeOut)
        {
            wService.Url = sServerIndicadorPersonal;
            wService.Timeout = iTimeOut * 1000;

            if (!this.envioCompletoEst)
                throw new Exception("Error: debera reiniciar la operación nuevamente.");

            try
            {
                IndicadorPersonalRows datosIndicadorPersonalRest = new IndicadorPersonalRows();
                
                foreach (wsRecepcionEstadistico.IndicadorPersonalDto ipDto in this.DatosIndicadorPersonal)
                {
                    // Indicator rows use a smaller batch: a send happens when a row arrives with 5
                    // already queued, so each full batch is 6 rows. For 14 rows, sends happen at
                    // rows 6 and 12, and the last 2 go out after the loop.
                    if (datosIndicadorPersonalRest.Count < 5)
                        datosIndicadorPersonalRest.Add(ipDto);
                    else
                    {
                        datosIndicadorPersonalRest.Add(ipDto);
                        this.wService.RecibirReporteIndicadorPersonal(datosIndicadorPersonalRest.Arreglo(), this.idProceso);
                        datosIndicadorPersonalRest = new IndicadorPersonalRows();
                    }
                    this.changeProgress();
                }
                
                if (datosIndicadorPersonalRest.Count != 0)
                    wService.RecibirReporteIndicadorPersonal(datosIndicadorPersonalRest.Arreglo(), this.idProceso);

                // An empty indicator collection makes no remote calls and returns true.
                return true;
            }
            catch (System.Exception e)
            {
                this.Cancelar(e.Message, sServerIndicadorPersonal);
                throw e;
            }
        }

        /// <summary>
        /// Resolves this machine's host name and compares only the first address found against the
        /// IPv4 loopback text. Any resolution error, including an empty address list, returns
        /// false.
        /// </summary>
        public static Boolean isConnected()
        {
            try
            {
                string host = System.Net.Dns.GetHostName();
                System.Net.IPHostEntry ip = System.Net.Dns.GetHostEntry(host);
                return ip.AddressList[0].ToString() != System.Net.IPAddress.Loopback.ToString();
            }
            catch (Exception)
            {
                return false;
            }
        }  
    }
}
