/*
 * Sends a daycare's monthly statistical report to remote SOAP services in batches, keeping the
 * data sets, the process folio and id, and a completion flag in one shared instance.
 * EnvioReporteEstadistico runs first: it signs a file, opens a process on the server, uploads the
 * statistic rows and sets envioCompletoEst. Room availability, staff indicators and attendance
 * uploads check that flag, and only the attendance upload closes the process with TerminarProceso.
 * A failure inside any batching loop cancels the server process through Cancelar before the error
 * propagates. Every uploaded row raises AvanceProgreso with a running count.
 */
using System;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Cryptography;
using BELDETOR.Dto.FirmaElectronica;
using BELDETOR.Framework.Util;
using System.Net;
 
namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
    public class EnvioEstadistico
    {
        /// <summary>
        /// Shared instance created on first access to Instancia, so the folio, process id, data
        /// sets and flag carry over from one call to the next.
        /// </summary>
        private static EnvioEstadistico _EnvioEstadistico = null;
        private string folio;
        /// <summary>
        /// Process id returned by ObtieneIdProceso; every later upload sends it, and Cancelar
        /// cancels it.
        /// </summary>
        private string idProceso;
        private int mes;
        private int anio;
        private Int16 isuspension;
        /// <summary>
        /// Gate for the follow-up uploads: cleared at the start of EnvioReporteEstadistico and set
        /// only after all its statistic rows are sent, so a failed or empty statistic run blocks
        /// the later steps.
        /// </summary>
        private Boolean envioCompletoEst;
        public ExceptionList GetListException() { return listException;}
        /// <summary>
        /// Replaced in the constructor by the exceptions collected while reading the daycare
        /// information.
        /// </summary>
        private ExceptionList listException = new ExceptionList();

        private ListaAsistenciaRows datosListaAsistencia = new ListaAsistenciaRows();
        private ListaSalasDisponibilidadRows datosListaSalaDisponibilidad = new ListaSalasDisponibilidadRows();
        private ReporteEstadisticoRows datosEstadisticos = new ReporteEstadisticoRows();
        private IndicadorPersonalRows datosIndicadorPersonal = new IndicadorPersonalRows();
        private AsistenciaPersonalRows asistenciasPersonal = new AsistenciaPersonalRows();
        
        /// <summary>
        /// Running progress count; reset only in EnvioReporteEstadistico, so it keeps growing
        /// through the later uploads of the same run.
        /// </summary>
        private long registroActual = 0;
        /// <summary>
        /// One client shared by every method; each call sets its Url and Timeout again, so those
        /// values stay from whichever call ran last.
        /// </summary>
        private wsRecepcionEstadistico.RecepcionEstadistico wService = new wsRecepcionEstadistico.RecepcionEstadistico();
        private wsInscripcion.Inscripcion wServiceIns = new wsInscripcion.Inscripcion();

        /// <summary>
        /// Fills the statistics client's authorization header with the daycare keys only when
        /// reading them raised no exceptions; otherwise the header stays unset and GetListException
        /// reports why.
        /// </summary>
        private EnvioEstadistico()
        {
            InformacionGuarderia info = new InformacionGuarderia();
            listException = info.GetListException();
            if (listException.Count == 0)
            {
                wService.AutorizacionHeaderValue = new wsRecepcionEstadistico.AutorizacionHeader();
                wService.AutorizacionHeaderValue.ClaveDelegacion = info.ClaveDelegacion;
                wService.AutorizacionHeaderValue.ClaveEsquema = info.ClaveEsquema;
                wService.AutorizacionHeaderValue.ClaveLocalidad = info.ClaveLocalidad;
                wService.AutorizacionHeaderValue.ClaveNumUnidad = info.ClaveNumUnidad;
                wService.AutorizacionHeaderValue.IdApp = info.IdApp;
            }
        }

        public static EnvioEstadistico Instancia
        {
            get {  return getInstance(); }
        }

        private static EnvioEstadistico getInstance()
        {
            if (_EnvioEstadistico == null)
            {
                _EnvioEstadistico = new EnvioEstadistico();
            }

            return _EnvioEstadistico;
        }


        /// <summary>
        /// Setters replace whole collections; the upload loops read them at the time they run.
        /// </summary>
        public ListaAsistenciaRows DatosListaAsistencia { get { return datosListaAsistencia; } set { datosListaAsistencia = value; } }
        public ListaSalasDisponibilidadRows DatosListaSalaDisponibilidad { get { return datosListaSalaDisponibilidad; } set { datosListaSalaDisponibilidad = value; } }
        public ReporteEstadisticoRows DatosEstadisticos { get { return datosEstadisticos; } set { datosEstadisticos = value; } }
        public IndicadorPersonalRows DatosIndicadorPersonal { get { return datosIndicadorPersonal; } set { datosIndicadorPersonal = value; } }
        public AsistenciaPersonalRows AsistenciasPersonal { get { return asistenciasPersonal; } set { asistenciasPersonal = value; } }

        private long GetTotalRegistros()
        {
            // Denominator for progress; asistenciasPersonal is not part of the sum.
            return datosEstadisticos.Count + datosIndicadorPersonal.Count + datosListaSalaDisponibilidad.Count + datosListaAsistencia.Count;
        }
 
        public event ProgressEnvio AvanceProgreso;

        /// <summary>
        /// Called once per row after it is queued, so with 10 statistic rows and 5 attendance rows
        /// the handler gets (1,15)…(15,15), assuming the other sets are empty.
        /// </summary>
        private void changeProgress()
        {
            registroActual++;
            if (AvanceProgreso != null) AvanceProgreso(registroActual, GetTotalRegistros());
        }

        public string Folio { get { return folio; } }
        public string IdProceso { get { return idProceso; } }
        public int Mes { get { return mes; } set { mes = value; } }
        public int Anio { get { return anio; } set { anio = value; } }
        public Int16 iSuspension { get { return isuspension; } set { isuspension = value; } }     
        
       /// <summary>
       /// Returns true only when the validation service reports the certificate's state as
       /// "ACTIVO", compared after trimming and upper-casing.
       /// </summary>
       public Boolean VerificaCertificadoDigital(string sRFC, string sPathCer, string sServerSeguriData)
        {
            bool retorno = false;

            try
            {
                BELDETOR.Framework.Cryptography.Cryptography firma = new BELDETOR.Framework.Cryptography.Cryptography();
                string signedResponse;
                string respuesta;
                string cerBase64String;
                System.Web.Script.Serialization.JavaScriptSerializer jSearializer;
                ValidaCertificadoRequestDto datosSerializacion;
                ValidaCertificadoResponseDto response;

                try
                {
                    // Reading or encoding failures are rethrown with the invalid-certificate
                    // message and the original error as inner exception.
                    cerBase64String = firma.CertificateToBase64(sPathCer);
                }
                catch (Exception ex)
                {
                    throw new Exception("Certificado Digital o Contraseña del certificado inválida.", ex);// Error al leer el certificado.
                }

                if (cerBase64String.Equals(string.Empty))
                    throw new Exception("Certificado Digital o Contraseña del certificado inválida.");// Error al leer el certificado.

                jSearializer = new System.Web.Script.Serialization.JavaScriptSerializer();
                datosSerializacion = new ValidaCertificadoRequestDto();
                response = new ValidaCertificadoResponseDto();

                datosSerializacion.certificado = cerBase64String;
                datosSerializacion.idUsuario = sRFC;

                signedResponse = jSearializer.Serialize(datosSerializacion);

                // Points the shared client at the validation server; later calls set their own Url
                // before using it.
                wService.Url = sServerSeguriData;

                respuesta = wService.ValidaCertificado(signedResponse);

                response = jSearializer.Deserialize<ValidaCertificadoResponseDto>(respuesta);


                if (response.estado.Trim().ToUpper() == "ACTIVO") retorno = true;
                else retorno = false;
            }
            catch (Exception Ex)
            {
                // Rewraps with the message only, so the caller loses the inner exception and the
                // original exception type.
                throw new Exception(Ex.Message);
            }

            return retorno;
             

        }

        /// <summary>
        /// Cancels the process in idProceso on the given server and turns failures into exception
        /// types the callers can tell apart.
        /// </summary>
        public void Cancelar(string causa, string sServerReporteEstadistico)
        {
            wService.Url = sServerReporteEstadistico;
            try
            {
                wService.CancelaProceso(idProceso, causa);
            }
            catch (System.Web.Services.Protocols.SoapException exws)
            {
                // A "messageExpired" SOAP fault becomes a timeout WebException whose message says
                // the server and terminal clocks differ.
                if (exws.Code.Name.Equals("messageExpired"))
                    throw new WebException("Hora diferente entre servidor y terminal", System.Net.WebExceptionStatus.Timeout);
                else
                    throw new System.Web.Services.Protocols.SoapException(exws.ToString(), exws.Code, exws.Actor);
            }
            catch (WebException Ex)
            {
                throw new WebException(Ex.Message, Ex.Status);
            }
            catch (Exception Ex)
            {
                // Errors that are neither SOAP nor web errors get a communication-error prefix and
                // keep the original as inner exception.
                throw new Exception("Error de Comunicación. " + Ex.Message, Ex);
            }
        }

        
        /// <summary>
        /// Uploads room availability through the inscription service, which takes no process id;
        /// with an empty list it sends nothing and returns true.
        /// </summary>
        public Boolean EnvioListaDisponibilidadSalas(string sServerReporteEstadistico, string sServerInscripcion, int iTimeout)
        {
            InformacionGuarderia info = new InformacionGuarderia();
            // Header and URL are set up again on each call, before the completion check, from
            // freshly read daycare information.
            wServiceIns.AutorizacionHeaderValue = new wsInscripcion.AutorizacionHeader();
            wServiceIns.AutorizacionHeaderValue.ClaveDelegacion = info.ClaveDelegacion;
            wServiceIns.AutorizacionHeaderValue.ClaveEsquema = info.ClaveEsquema;
            wServiceIns.AutorizacionHeaderValue.ClaveLocalidad = info.ClaveLocalidad;
            wServiceIns.AutorizacionHeaderValue.ClaveNumUnidad = info.ClaveNumUnidad;
            wServiceIns.AutorizacionHeaderValue.IdApp = info.IdApp;

            wServiceIns.Url = sServerInscripcion;
            // Timeout is given in seconds; 60 becomes 60000 milliseconds.
            wServiceIns.Timeout = iTimeout * 1000;

            if (!envioCompletoEst)
                throw new Exception("Error: debera reiniciar la operación nuevamente.");

            try
            {
                ListaSalasDisponibilidadRows newArreglo = new ListaSalasDisponibilidadRows();

                foreach (wsInscripcion.ListaSalaDisponibilidadDto DatosListaSalaDisponibilidad1 in DatosListaSalaDisponibilidad)
                {
                    // A batch is sent once it reaches 21 rows: rows 1–20 fill it, and the 21st is
                    // added and the batch is sent. For 50 rows that is 21, 21, then 8 after the
                    // loop.
                    if (newArreglo.Count < 20)
                        newArreglo.Add(DatosListaSalaDisponibilidad1);
                    else
                    {
                        newArreglo.Add(DatosListaSalaDisponibilidad1);
                        wServiceIns.RecibirDisponibilidadSalas(newArreglo.Arreglo());
                        newArreglo = new ListaSalasDisponibilidadRows();
                    }

                    changeProgress();
                }

                if (newArreglo.Count != 0)
                    wServiceIns.RecibirDisponibilidadSalas(newArreglo.Arreglo());

                return true;
            }
            catch (Exception Ex)
            {
                // If Cancelar itself throws, its exception propagates in place of the original
                // one.
                Cancelar(Ex.Message, sServerReporteEstadistico);
                throw Ex;
            }
        }

        /// <summary>
        /// Opens the process and uploads the statistic rows; returns the folio, or an empty string
        /// without contacting the server when there are no statistic rows.
        /// </summary>
        public string EnvioReporteEstadistico(string sPath, string sPathCer, string PwdCertificado, string sServerReporteEstadistico, int iTimeOut,string sPathKey,string sRFC)
        {
            envioCompletoEst = false;
            InformacionGuarderia info = new InformacionGuarderia();
            // A new header is built on each call, so a signature from an earlier run is dropped
            // before signing again.
            wService.AutorizacionHeaderValue = new wsRecepcionEstadistico.AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = info.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = info.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = info.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = info.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = info.IdApp;

            wService.Url = sServerReporteEstadistico;
            wService.Timeout = iTimeOut * 1000;

            if (datosEstadisticos.Count == 0)
                return string.Empty;

            registroActual = 0;

            string signedResponse;
            System.Web.Script.Serialization.JavaScriptSerializer jSearializer;
            ValidaCMSRequestDto datosSerializacion;

            try
            {
                BELDETOR.Framework.Cryptography.Cryptography firma =
                    new BELDETOR.Framework.Cryptography.Cryptography();

                // An empty signature, or any signing error, stops the run with only the message
                // kept; envioCompletoEst stays false.
                string sFirma = firma.SignFile(sPath, sPathCer, sPathKey, PwdCertificado);


                if (sFirma.Equals(string.Empty))
                    throw new Exception("Certificado Digital o Contraseña del certificado inválida.");

                // Stored in the header, so every later call on this client carries the signature.
                wService.AutorizacionHeaderValue.CCapiCom_Firma = sFirma;
            }
            catch (Exception Ex)
            {
                throw new Exception(Ex.Message);
            }


            jSearializer = new System.Web.Script.Serialization.JavaScriptSerializer();
            datosSerializacion = new ValidaCMSRequestDto();


            datosSerializacion.idUsuario = sRFC;
            // The request JSON carries only the user id.
            signedResponse = jSearializer.Serialize(datosSerializacion);


            wsRecepcionEstadistico.ConfirmacionInicioProceso conf;
            // Runs outside the cancelling try block, so a failure here propagates without calling
            // Cancelar.
            conf = wService.ObtieneIdProceso(Mes, Anio, iSuspension, Convert.ToBoolean(Constants.eTipoEnvioLineaCaptura.Guarderia), signedResponse);


            // Kept for the follow-up uploads, for Cancelar and as the return value of both report
            // methods.
            folio = conf.Folio;
            idProceso = conf.IdProceso;

            try
            {
                if (DatosEstadisticos.Count == 0)
                    throw new Exception("No existen registros para enviar información Estadistica.");

                ReporteEstadisticoRows newArreglo = new ReporteEstadisticoRows();

                foreach (wsRecepcionEstadistico.ReporteEstadisticoDto DatosEstadisticos1 in DatosEstadisticos)
                {
                    // Same 21-row batching as the room upload; each batch is tagged with
                    // idProceso.
                    if (newArreglo.Count < 20)
                        newArreglo.Add(DatosEstadisticos1);
                    else
                    {
                        newArreglo.Add(DatosEstadisticos1);
                        wService.RecibirReporteEstadistico(newArreglo.Arreglo(), idProceso);
                        newArreglo = new ReporteEstadisticoRows();
                    }

                    changeProgress();
                }

                if (newArreglo.Count != 0)
                    wService.RecibirReporteEstadistico(newArreglo.Arreglo(), idProceso);

                // Set only after the last partial batch is accepted, which unlocks the follow-up
                // uploads.
                envioCompletoEst = true;

                return folio;
            }
            catch (Exception Ex)
            {
                Cancelar(Ex.Message, sServerReporteEstadistico);
                throw Ex;
            }
        }

        /// <summary>
        /// Uploads attendance rows and then closes the process. An empty list throws inside the try
        /// block, so it also cancels the process.
        /// </summary>
        public string EnvioReporteListaAsistencia(string sPath, string sPathCer, string PwdCertificado, string sServerListaAsistencia, int iTimeOutAsistencia, int iTimeOutCierre)
        {
            wService.Url = sServerListaAsistencia;
            wService.Timeout = iTimeOutAsistencia * 1000;

            if (!envioCompletoEst)
                throw new Exception("Error: debera reiniciar la operación nuevamente.");

            try
            {
                if (DatosListaAsistencia.Count == 0)
                    throw new Exception("No existen registros para enviar información Estadistica.");

                ListaAsistenciaRows newArreglo = new ListaAsistenciaRows();

                foreach (wsRecepcionEstadistico.ListaAsistenciaDto datosListaAsistencia1 in DatosListaAsistencia)
                {
                    if (newArreglo.Count < 20)
                        newArreglo.Add(datosListaAsistencia1);
                    else
                    {
                        newArreglo.Add(datosListaAsistencia1);
                        wService.RecibirReporteListaAsistencia(newArreglo.Arreglo(), idProceso);
                        newArreglo = new ListaAsistenciaRows();
                      
                    }

                    changeProgress();
                }

                if (newArreglo.Count != 0)
                    wService.RecibirReporteListaAsistencia(newArreglo.Arreglo(), idProceso);

                // The closing call gets its own timeout, in seconds like the others.
                wService.Timeout = iTimeOutCierre*1000;
                // The only place that calls TerminarProceso.
                wService.TerminarProceso(idProceso);

                return folio;
            }
            catch (Exception Ex)
            {
                Cancelar(Ex.Message, sServerListaAsistencia);
                throw Ex;
            }
        }

        /// <summary>
        /// Uploads staff indicators under the current process; an empty list sends nothing and
        /// returns true.
        /// </summary>
        public Boolean EnvioReporteIndicadorPersonal(string sServerIndicadorPersonal, int iTimeOut)
        {
            wService.Url = sServerIndicadorPersonal;
            wService.Timeout = iTimeOut * 1000;

            if (!envioCompletoEst)
                throw new Exception("Error: debera reiniciar la operación nuevamente.");

            try
            {
                IndicadorPersonalRows newArreglo = new IndicadorPersonalRows();

                foreach (wsRecepcionEstadistico.IndicadorPersonalDto DatosIndicadorPersonal1 in DatosIndicadorPersonal)
                {
                    // Smaller batches here: a batch is sent once it reaches 6 rows, so 14 rows go
                    // as 6, 6, then 2 after the loop.
                    if (newArreglo.Count < 5)
                        newArreglo.Add(DatosIndicadorPersonal1);
                    else
                    {
                        newArreglo.Add(DatosIndicadorPersonal1);
                        wService.RecibirReporteIndicadorPersonal(newArreglo.Arreglo(), idProceso);
                        newArreglo = new IndicadorPersonalRows();
                    }

                    changeProgress();
                }

                if (newArreglo.Count != 0)
                    wService.RecibirReporteIndicadorPersonal(newArreglo.Arreglo(), idProceso);

                return true;
            }
            catch (Exception Ex)
            {
                Cancelar(Ex.Message, sServerIndicadorPersonal);
                throw Ex;
            }
        }

        /// <summary>
        /// Treats the machine as connected when the first address its host name resolves to is not
        /// the loopback address; any resolution error gives false.
        /// </summary>
        public static bool isConnected()
        {
            try
            {
                string myHost = System.Net.Dns.GetHostName();
                System.Net.IPHostEntry myIPs = System.Net.Dns.GetHostEntry(myHost);
                return myIPs.AddressList[0].ToString() != System.Net.IPAddress.Loopback.ToString();
            } 
            catch
            { return false; }
        }
    }
}
