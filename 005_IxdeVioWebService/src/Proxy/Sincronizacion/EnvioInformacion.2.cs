/*
 * Sends locally held records of many tables to a central sync web service in batches of fifty and
 * collects what the service returns. One shared instance holds a row collection per table, a
 * service proxy whose authorization header the constructor fills from InformacionGuarderia, an
 * optional progress bar and a list of per-record failures. Callers set UrlServer and a Datos
 * collection, then call the matching Envio method, which returns a fresh list built by an
 * AgregaLista helper. Most Envio methods answer an HTTP protocol error on a full batch by
 * resending its records singly, logging and keeping those that still fail; other errors propagate.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Net;
using BELDETOR.Framework;
using System.Xml.XPath;
using System.Xml.Xsl;
using System.Xml.Serialization;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using ConteoTablasDto = IxdeVio.Web.Service.wsBeldetorSyncSmartClient.ConteoTablasDto;
using BELDETOR.Dto.BDSIAGSync;
using System.Web.Script.Serialization;
using Newtonsoft.Json;
using BELDETOR.Framework.Exceptions;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// Exactly one instance exists, reached through Instancia. All its Envio methods follow one
    /// pattern: point the shared proxy at UrlServer, reset the progress bar to the size of one
    /// Datos collection, walk that collection building fifty-row batches, send each full batch and
    /// then any remainder, and append each reply to a new result list. The first reply type group
    /// comes back as proxy-generated arrays copied as they are; the later tables come back as JSON
    /// strings that the helpers deserialize.
    /// </summary>
    public class EnvioInformacion
    {
        /// <summary>
        /// Advanced once per record by every batching Envio method. When nothing has been assigned
        /// through PrgBarSync, the first such method creates a ProgressBar that is attached to no
        /// form and stores it here, so the step calls always have a target and later calls reuse
        /// that same bar.
        /// </summary>
        private ProgressBar prgBarSync;
        /// <summary>
        /// Protocol-error exceptions for single records that were still rejected after a failed
        /// batch was resent one record at a time. Most Envio methods replace it with a new empty
        /// list on entry, so it reflects only the latest of those calls; the Pca and EncBaja
        /// senders without per-record retry leave it as the previous call left it.
        /// </summary>
        private List<Exception> listExceptionSinc;

        /// <summary>
        /// Lets a form hand in its own visible progress bar. Every batching Envio method overwrites
        /// its Maximum, Step and Value at the start, so a bar shared between tables shows only the
        /// table currently being sent.
        /// </summary>
        public ProgressBar PrgBarSync
        {
            get { return prgBarSync; }
            set { prgBarSync = value; }
        }
        /// <summary>
        /// Endpoint copied into the proxy's Url at the start of each Envio method, so a change
        /// takes effect on the next call rather than on a request already running. It starts as an
        /// empty string, so it must be set before the first send.
        /// </summary>
        public string UrlServer
        {
            get { return urlserver; }
            set { urlserver = value; }
        }

        /// <summary>
        /// Reports whether the machine's own host name resolves to a first address other than
        /// loopback. It compares only the first entry of AddressList, as text, with the IPv4
        /// loopback address and returns false on any exception, including an empty address list; it
        /// never contacts UrlServer or the web service, so true does not mean the server is
        /// reachable.
        /// </summary>
        public bool isConnected()
        {
            try
            {
                string hostname = Dns.GetHostName();
                IPHostEntry ipEntry = Dns.GetHostByName(hostname);

                if (ipEntry.AddressList[0].ToString() == IPAddress.Loopback.ToString())
                {
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the live list itself. Because most Envio methods assign a new list to the field
        /// on entry, a reference taken before such a call keeps the older failures and does not see
        /// the new ones.
        /// </summary>
        public List<Exception> GetListExceptionSinc()
        {
            return listExceptionSinc;
        }

        /// <summary>
        /// Exposes the errors InformacionGuarderia reported while the instance was being built. A
        /// non-empty list means the constructor skipped the authorization header, so callers can
        /// check it before starting any send.
        /// </summary>
        public BELDETOR.Framework.Exceptions.ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// The constructor always replaces this initial list with the one returned by
        /// InformacionGuarderia.GetListException, so its own contents are never what
        /// GetListException returns.
        /// </summary>
        private BELDETOR.Framework.Exceptions.ExceptionList listException = new BELDETOR.Framework.Exceptions.ExceptionList();
        /// <summary>
        /// Empty until a caller sets UrlServer; every Envio method copies it into the proxy before
        /// sending.
        /// </summary>
        private string urlserver = "";

        /// <summary>
        /// Generated service proxy shared by all Envio methods. The constructor attaches the
        /// authorization header once; Url and Timeout are reassigned at the start of each Envio
        /// method, so a previous call's settings never carry over silently.
        /// </summary>
        private wsBeldetorSyncSmartClient.BeldetorSyncSmartClient wService = new wsBeldetorSyncSmartClient.BeldetorSyncSmartClient();

        /// <summary>
        /// Holds the single instance created on the first read of Instancia. Every caller then
        /// shares the same proxy, Datos collections, progress bar and failure list, so data loaded
        /// by one caller is what the next Envio call sends.
        /// </summary>
        private static EnvioInformacion _EnvioInformacion;

        /// <summary>
        /// Private so that instances only come through Instancia. It reads the unit's identifying
        /// keys from a new InformacionGuarderia and keeps that object's exception list; only when
        /// the list is empty does it build the authorization header from the five keys.
        /// </summary>
        private EnvioInformacion()
        {
            InformacionGuarderia informacionGuarderia = new InformacionGuarderia();
            listExceptionSinc = new List<Exception>();
            listException = informacionGuarderia.GetListException();
            // With any reported error none of the five keys is copied and AgregaLista results will
            // depend on requests sent without this header being assigned here; example: one
            // exception gives Count 1 and skips the whole block.
            if (listException.Count == 0)
            {
                // A new header object is created before its fields are filled, because the proxy
                // property is read back on each following line.
                wService.AutorizacionHeaderValue = new wsBeldetorSyncSmartClient.AutorizacionHeader();
                wService.AutorizacionHeaderValue.ClaveDelegacion = informacionGuarderia.ClaveDelegacion;
                wService.AutorizacionHeaderValue.ClaveEsquema = informacionGuarderia.ClaveEsquema;
                wService.AutorizacionHeaderValue.ClaveLocalidad = informacionGuarderia.ClaveLocalidad;
                wService.AutorizacionHeaderValue.ClaveNumUnidad = informacionGuarderia.ClaveNumUnidad;
                wService.AutorizacionHeaderValue.IdApp = informacionGuarderia.IdApp;
            }
        }

        /// <summary>
        /// Each read goes through getInstance, so the constructor, and with it the read of
        /// InformacionGuarderia, runs only on the first read of the program's lifetime.
        /// </summary>
        public static EnvioInformacion Instancia
        {
            get { return getInstance(); }
        }

        /// <summary>
        /// Lazy creation: the instance is built on the first call and the same object is returned
        /// on every later one. There is no lock around the null check.
        /// </summary>
        private static EnvioInformacion getInstance()
        {
            if (_EnvioInformacion == null)
            {
                _EnvioInformacion = new EnvioInformacion();
            }
            return _EnvioInformacion;
        }
      
        /// <summary>
        /// Rows for EnvioConteoTablas. Each Datos property that follows backs one Envio method: its
        /// Count becomes that method's progress bar maximum, and its rows are sent in enumeration
        /// order, fifty per request.
        /// </summary>
        private ConteoTablasRows datosConteoTablas = new ConteoTablasRows();

        /// <summary>
        /// The setter swaps the whole collection; an Envio method reads the property once for the
        /// bar maximum and once for its loop, so it should not be replaced while a send is running.
        /// </summary>
        public ConteoTablasRows DatosConteoTablas
        {
            get { return datosConteoTablas; }
            set { datosConteoTablas = value; }
        }
        /// <summary>
        /// Rows sent by EnvioAsegurados; like the other collections in this first group its element
        /// type is generated with the service proxy.
        /// </summary>
        private AseguradoRows datosAsegurado = new AseguradoRows();

        public AseguradoRows DatosAsegurado
        {
            get { return datosAsegurado; }
            set { datosAsegurado = value; }
        }
        private AsistenciaRows datosAsistencia = new AsistenciaRows();

        public AsistenciaRows DatosAsistencia
        {
            get { return datosAsistencia; }
            set { datosAsistencia = value; }
        }
        private PersonalRows datosPersonal = new PersonalRows();

        public PersonalRows DatosPersonal
        {
            get { return datosPersonal; }
            set { datosPersonal = value; }
        }
        private SolicitudRows datosSolicitud = new SolicitudRows();

        public SolicitudRows DatosSolicitud
        {
            get { return datosSolicitud; }
            set { datosSolicitud = value; }
        }
        private BajaRows datosBaja = new BajaRows();

        public BajaRows DatosBaja
        {
            get { return datosBaja; }
            set { datosBaja = value; }
        }
        private EmpresaAseguradoRows datosEmpresaAsegurado = new EmpresaAseguradoRows();

        public EmpresaAseguradoRows DatosEmpresaAsegurado
        {
            get { return datosEmpresaAsegurado; }
            set { datosEmpresaAsegurado = value; }
        }
        private PersonaAutorizadaRows datosPersonaAutorizada = new PersonaAutorizadaRows();

        public PersonaAutorizadaRows DatosPersonaAutorizada
        {
            get { return datosPersonaAutorizada; }
            set { datosPersonaAutorizada = value; }
        }
        private EvDProgramacionNinoExamenRows datosEvDProgramacionNinoExamen = new EvDProgramacionNinoExamenRows();

        public EvDProgramacionNinoExamenRows DatosEvDProgramacionNinoExamen
        {
            get { return datosEvDProgramacionNinoExamen; }
            set { datosEvDProgramacionNinoExamen = value; }
        }
        private EvDRespuestaExamenRows datosEvDRespuestaExamen = new EvDRespuestaExamenRows();

        public EvDRespuestaExamenRows DatosEvDRespuestaExamen
        {
            get { return datosEvDRespuestaExamen; }
            set { datosEvDRespuestaExamen = value; }
        }
        /// <summary>
        /// Backs EnvioNinoResponsable, which enumerates it with a loop variable declared as
        /// NinoResponsableDto.
        /// </summary>
        private EvDRespuestaExamenRows datosNinoResponsable = new EvDRespuestaExamenRows();

        public EvDRespuestaExamenRows DatosNinoResponsable
        {
            get { return datosNinoResponsable; }
            set { datosNinoResponsable = value; }
        }
        private AsistenciaPersonaAutRows datosAsistenciaPersonaAut = new AsistenciaPersonaAutRows();

        public AsistenciaPersonaAutRows DatosAsistenciaPersonaAut
        {
            get { return datosAsistenciaPersonaAut; }
            set { datosAsistenciaPersonaAut = value; }
        }
        private IndicadorPersonalSyncRows datosIndicadorPersonalSync = new IndicadorPersonalSyncRows();

        public IndicadorPersonalSyncRows DatosIndicadorPersonalSync
        {
            get { return datosIndicadorPersonalSync; }
            set { datosIndicadorPersonalSync = value; }
        }
        private NinoRows datosNinos = new NinoRows();

        public NinoRows DatosNinos
        {
            get { return datosNinos; }
            set { datosNinos = value; }
        }
        private PersonalBajaRows datosPersonalBaja = new PersonalBajaRows();

        public PersonalBajaRows DatosPersonalBaja
        {
            get { return datosPersonalBaja; }
            set { datosPersonalBaja = value; }
        }
        private PersonalIngresoRows datosPersonalIngreso = new PersonalIngresoRows();

        public PersonalIngresoRows DatosPersonalIngreso
        {
            get { return datosPersonalIngreso; }
            set { datosPersonalIngreso = value; }
        }
        private PersonalSalaRows datosPersonalSala = new PersonalSalaRows();

        public PersonalSalaRows DatosPersonalSala
        {
            get { return datosPersonalSala; }
            set { datosPersonalSala = value; }
        }
        private SalaNinoRows datosSalaNino = new SalaNinoRows();

        public SalaNinoRows DatosSalaNino
        {
            get { return datosSalaNino; }
            set { datosSalaNino = value; }
        }

        /// <summary>
        /// From this collection on, the rows are DtoSync types and the service answers with JSON
        /// strings that the AgregaLista helpers deserialize, instead of proxy-generated arrays that
        /// are copied directly.
        /// </summary>
        private NinosTallaPesoRows datosNinosTallaPeso = new NinosTallaPesoRows();

        public NinosTallaPesoRows DatosNinosTallaPeso
        {
            get { return datosNinosTallaPeso; }
            set { datosNinosTallaPeso = value; }
        }

        private DiscapacidadNinoRows datosDiscapacidadNino = new DiscapacidadNinoRows();

        public DiscapacidadNinoRows DatosDiscapacidadNino
        {
            get { return datosDiscapacidadNino; }
            set { datosDiscapacidadNino = value; }
        }
        private JustificacionRows datosJustificacion = new JustificacionRows();

        public JustificacionRows DatosJustificacion
        {
            get { return datosJustificacion; }
            set { datosJustificacion = value; }
        }
        private CartillaVacunacionRows datosCartillaVacunacion = new CartillaVacunacionRows();

        public CartillaVacunacionRows DatosCartillaVacunacion
        {
            get { return datosCartillaVacunacion; }
            set { datosCartillaVacunacion = value; }
        }
        private ExamenMedicoRows datosExamenMedico = new ExamenMedicoRows();

        public ExamenMedicoRows DatosExamenMedico
        {
            get { return datosExamenMedico; }
            set { datosExamenMedico = value; }
        }
        private VersionRows datosVersion = new VersionRows();

        public VersionRows DatosVersion
        {
            get { return datosVersion; }
            set { datosVersion = value; }
        }
        private BitacoraCambioTipoTutorRows datosBitacoraCambioTipoTutor = new BitacoraCambioTipoTutorRows();

        public BitacoraCambioTipoTutorRows DatosBitacoraCambioTipoTutor
        {
            get { return datosBitacoraCambioTipoTutor; }
            set { datosBitacoraCambioTipoTutor = value; }
        }
        private BitacoraCierreRows datosBitacoraCierre = new BitacoraCierreRows();

        public BitacoraCierreRows DatosBitacoraCierre
        {
            get { return datosBitacoraCierre; }
            set { datosBitacoraCierre = value; }
        }
        private BitacoraEnviosRows datosBitacoraEnvios = new BitacoraEnviosRows();

        public BitacoraEnviosRows DatosBitacoraEnvios
        {
            get { return datosBitacoraEnvios; }
            set { datosBitacoraEnvios = value; }
        }
        private CredencialesRows datosCredenciales = new CredencialesRows();

        public CredencialesRows DatosCredenciales
        {
            get { return datosCredenciales; }
            set { datosCredenciales = value; }
        }
        private CredencialResponsableRows datosCredencialResponsable = new CredencialResponsableRows();

        public CredencialResponsableRows DatosCredencialResponsable
        {
            get { return datosCredencialResponsable; }
            set { datosCredencialResponsable = value; }
        }
        private DocumentosNinoRows datosDocumentosNino = new DocumentosNinoRows();

        public DocumentosNinoRows DatosDocumentosNino
        {
            get { return datosDocumentosNino; }
            set { datosDocumentosNino = value; }
        }
        private DosisRows datosDosis = new DosisRows();

        public DosisRows DatosDosis
        {
            get { return datosDosis; }
            set { datosDosis = value; }
        }
        private GruposRows datosGrupos = new GruposRows();

        public GruposRows DatosGrupos
        {
            get { return datosGrupos; }
            set { datosGrupos = value; }
        }
        private SubdelegacionesRows datosSubdelegaciones = new SubdelegacionesRows();

        public SubdelegacionesRows DatosSubdelegaciones
        {
            get { return datosSubdelegaciones; }
            set { datosSubdelegaciones = value; }
        }
        private DictamenMedicoRows datosDictamenMedico = new DictamenMedicoRows();

        public DictamenMedicoRows DatosDictamenMedico
        {
            get { return datosDictamenMedico; }
            set { datosDictamenMedico = value; }
        }
        /// <summary>
        /// Rows for EnvioUsurioCuenta, which, unlike the other senders, puts every row into a
        /// single request instead of fifty-row batches and does not touch the progress bar.
        /// </summary>
        private CrearCuentaRows datosCrearCuenta = new CrearCuentaRows();

        public CrearCuentaRows DatosCrearCuenta
        {
            get { return datosCrearCuenta; }
            set { datosCrearCuenta = value; }
        }


        /// <summary>
        /// The four Personal collections that follow back senders whose service calls also return
        /// JSON strings, deserialized with JavaScriptSerializer by their helpers.
        /// </summary>
        private PersonalDatosAcademicosRows datosPersonalDatosAcademicos = new PersonalDatosAcademicosRows();

        public PersonalDatosAcademicosRows DatosPersonalDatosAcademicos
        {
            get { return datosPersonalDatosAcademicos; }
            set { datosPersonalDatosAcademicos = value; }
        }
        private PersonalDatosComplementaRows datosPersonalDatosComplementa = new PersonalDatosComplementaRows();

        public PersonalDatosComplementaRows DatosPersonalDatosComplementa
        {
            get { return datosPersonalDatosComplementa; }
            set { datosPersonalDatosComplementa = value; }
        }
        private PersonalExperienciaProfRows datosPersonalExperienciaProf = new PersonalExperienciaProfRows();

        public PersonalExperienciaProfRows DatosPersonalExperienciaProf
        {
            get { return datosPersonalExperienciaProf; }
            set { datosPersonalExperienciaProf = value; }
        }
        private PersonalIdiomasRows datosPersonalIdiomas = new PersonalIdiomasRows();

        public PersonalIdiomasRows DatosPersonalIdiomas
        {
            get { return datosPersonalIdiomas; }
            set { datosPersonalIdiomas = value; }
        }

        /// <summary>
        /// Sends DatosConteoTablas through InsertaRegistroSync in batches of fifty and returns
        /// every ConteoTablasDto the service answers with, in the order the replies arrive. A full
        /// batch that fails with an HTTP protocol error is resent one record at a time; records
        /// that still fail are logged and kept in listExceptionSinc while the run continues. The
        /// trailing partial batch has no such retry, and any other exception leaves the method
        /// without returning the partial result.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.ConteoTablasDto> EnvioConteoTablas()
        {
            // Counts loop passes; nothing in the method reads it.
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.ConteoTablasDto> listConteoTablas = new List<wsBeldetorSyncSmartClient.ConteoTablasDto>();

            // URL and timeout are set on every call because the proxy is shared. Timeout is in
            // milliseconds, so 420000 allows each request seven minutes before a timeout error,
            // which is not a protocol error and therefore ends the run.
            wService.Url = UrlServer;
            wService.Timeout = 420000;
            // With no bar supplied, an unattached ProgressBar is created and kept in the field, so
            // later Envio calls reuse it.
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // One step per input row. Example: 120 rows give Maximum 120; after the loop Value is
            // 120, and the extra PerformStep after the loop does not raise it past Maximum.
            prgBarSync.Maximum = DatosConteoTablas.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                // Holds the latest reply only; each request overwrites it and the helper call
                // right after copies it into the result list.
                ConteoTablasDto[] consConteoTablas = null;

                // Batch being filled; it is sent once it reaches fifty rows and is then replaced
                // by a new empty collection, so rows are never sent twice by the normal path.
                ConteoTablasRows busConteoTablasDto = new ConteoTablasRows();

                // One-row collection used only while resending a failed batch: each attempt adds
                // one row, sends it and is replaced by a new collection whether the attempt
                // succeeds or fails with a protocol error.
                ConteoTablasRows busConteoTablasDtoRecomposicion = new ConteoTablasRows();
                // Cleared at the start of the run so GetListExceptionSinc afterwards reports only
                // this table's rejected records.
                listExceptionSinc = new List<Exception>();
                foreach (ConteoTablasDto ConteoTablasDto2 in DatosConteoTablas)
                {
                    // A row is just queued while the batch holds fewer than 49. The row that
                    // arrives when it already holds 49 is added as the fiftieth and triggers the
                    // send. Example: 120 rows send at rows 50 and 100, leaving 20 for the call
                    // after the loop.
                    if (busConteoTablasDto.Count < 49)
                        busConteoTablasDto.Add(ConteoTablasDto2);
                    else
                    {
                        try
                        {
                            busConteoTablasDto.Add(ConteoTablasDto2);
                            // The service receives the batch as returned by Arreglo(); the reply
                            // is appended to the result list and the batch is replaced only after
                            // both steps succeed, so a failure leaves all fifty rows in place for
                            // the retry below.
                            consConteoTablas = wService.InsertaRegistroSync(busConteoTablasDto.Arreglo());
                            AgregaListaConteoTablas(consConteoTablas, listConteoTablas);
                            busConteoTablasDto = new ConteoTablasRows();

                        }
                        catch (WebException wex)
                        {
                            // Only a protocol error, where the server answered with an error
                            // status, leads to the per-record retry. Timeouts, refused connections
                            // and other statuses are rethrown, end the whole run and discard the
                            // rows gathered so far.
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // The failed batch still holds all fifty rows, including the one
                                // added just before the send, so each is resent alone. Example: if
                                // one bad row spoils a batch, the other forty-nine are accepted
                                // individually and only that row is logged.
                                foreach (ConteoTablasDto ConteoTablasDtoError in busConteoTablasDto)
                                {
                                    try
                                    {
                                        busConteoTablasDtoRecomposicion.Add(ConteoTablasDtoError);
                                        consConteoTablas = wService.InsertaRegistroSync(busConteoTablasDtoRecomposicion.Arreglo());
                                        AgregaListaConteoTablas(consConteoTablas, listConteoTablas);
                                        busConteoTablasDtoRecomposicion = new ConteoTablasRows();
                                        // Incremented after each successful single-row resend;
                                        // nothing reads it afterwards.
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The log line names the table and the server's
                                            // message only; no field of the rejected
                                            // ConteoTablasDto is written, so the failing row
                                            // cannot be identified from the log.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Conteo de Tablas | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busConteoTablasDtoRecomposicion = new ConteoTablasRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                // The batch is discarded after the retries so the loop starts a
                                // fresh one; the current row is already inside it and is not
                                // queued again.
                                busConteoTablasDto = new ConteoTablasRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    // Runs for every row, whether it was only queued or triggered a send, so the
                    // bar tracks rows read rather than rows accepted.
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Sends the remaining 1 to 49 rows; when the total is a multiple of fifty the
                // batch is empty and no extra request is made. This call is outside the retry
                // logic, so a protocol error here reaches the outer catch and the method throws
                // even if every earlier batch succeeded.
                if (busConteoTablasDto.Count != 0)
                {
                    consConteoTablas = wService.InsertaRegistroSync(busConteoTablasDto.Arreglo());
                    AgregaListaConteoTablas(consConteoTablas, listConteoTablas);
                }
                prgBarSync.PerformStep();
                return listConteoTablas;
            }
            catch (Exception ex)
            {
                // Rethrows whatever escaped, including non-protocol web errors passed on by the
                // inner handlers and any exception raised while appending replies.
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosAsegurado through SyncAsegurados fifty rows at a time and returns the
        /// AseguradoDto objects the service answers with, appended batch by batch. It follows
        /// EnvioConteoTablas step for step: full batches rejected with a protocol error are resent
        /// row by row, and the final partial batch goes out without that fallback.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.AseguradoDto> EnvioAsegurados()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.AseguradoDto> listAsegurados = new List<wsBeldetorSyncSmartClient.AseguradoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Maximum follows DatosAsegurado.Count. Example: 49 rows never trigger the in-loop
            // send, so all 49 go out in the single call after the loop, where a protocol error is
            // not retried per row.
            prgBarSync.Maximum = DatosAsegurado.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                AseguradoDto[] consAsegurado = null;

                AseguradoRows busAseguradosDto = new AseguradoRows();

                AseguradoRows busAseguradosDtoRecomposicion = new AseguradoRows();
                listExceptionSinc = new List<Exception>();
                foreach (AseguradoDto asegDto in DatosAsegurado)
                {
                    if (busAseguradosDto.Count < 49)
                        busAseguradosDto.Add(asegDto);
                    else
                    {
                        try
                        {
                            busAseguradosDto.Add(asegDto);
                            // The batch array built by Arreglo() goes to SyncAsegurados; on
                            // success its reply is merged into listAsegurados before the batch is
                            // cleared.
                            consAsegurado = wService.SyncAsegurados(busAseguradosDto.Arreglo());
                            AgregaListaAsegurados(consAsegurado, listAsegurados);
                            busAseguradosDto = new AseguradoRows();
                            
                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // Each of the fifty rows of the rejected batch is retried alone,
                                // so the service's answers for the accepted rows still reach
                                // listAsegurados although the batch call as a whole failed.
                                foreach (AseguradoDto asegDtoError in busAseguradosDto)
                                {
                                    try
                                    {
                                        busAseguradosDtoRecomposicion.Add(asegDtoError);
                                        consAsegurado = wService.SyncAsegurados(busAseguradosDtoRecomposicion.Arreglo());
                                        AgregaListaAsegurados(consAsegurado, listAsegurados);
                                        busAseguradosDtoRecomposicion = new AseguradoRows();
                                        cantidadErrores++;
                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected insured person is identified in the log
                                            // by sNSS; the same exception object is kept in
                                            // listExceptionSinc for the caller to inspect after
                                            // the run.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Asegurado con NSS: " + asegDtoError.sNSS + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busAseguradosDtoRecomposicion = new AseguradoRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busAseguradosDto = new AseguradoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Rows left over after the last full batch; with exactly 100 rows this count is 0
                // and only two requests are made.
                if (busAseguradosDto.Count != 0)
                {
                    consAsegurado = wService.SyncAsegurados(busAseguradosDto.Arreglo());
                    AgregaListaAsegurados(consAsegurado, listAsegurados);
                }
                prgBarSync.PerformStep();
                return listAsegurados;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosAsistencia through SyncAsistencias and returns the AsistenciaDto objects from
        /// the service. Batching, the per-row retry on protocol errors and the unguarded final
        /// batch work as in EnvioConteoTablas.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.AsistenciaDto> EnvioAsistencias()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.AsistenciaDto> listAsistenciaeros = new List<wsBeldetorSyncSmartClient.AsistenciaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // The bar restarts at zero for this table even if a previous Envio call left it full.
            prgBarSync.Maximum = DatosAsistencia.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto[] consAsistencia = null;

                AsistenciaRows busAsistenciasDto = new AsistenciaRows();

                AsistenciaRows busAsistenciasDtoRecomposicion = new AsistenciaRows();
                listExceptionSinc = new List<Exception>();
                foreach (IxdeVio.Web.Service.wsBeldetorSyncSmartClient.AsistenciaDto asisDto in DatosAsistencia)
                {
                    // Example: with 75 rows the fiftieth triggers one request of 50 and the
                    // remaining 25 are sent after the loop, two requests in total.
                    if (busAsistenciasDto.Count < 49)
                        busAsistenciasDto.Add(asisDto);
                    else
                    {
                        try
                        {
                            busAsistenciasDto.Add(asisDto);
                            consAsistencia = wService.SyncAsistencias(busAsistenciasDto.Arreglo());
                            AgregaListaAsistencia(consAsistencia, listAsistenciaeros);
                            busAsistenciasDto = new AsistenciaRows();
                          
                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // Loops over the failed batch rather than over DatosAsistencia, so
                                // only the fifty rows of this batch are retried and the outer loop
                                // carries on with the next row afterwards.
                                foreach (AsistenciaDto asisDtoError in busAsistenciasDto)
                                {
                                    try
                                    {
                                        busAsistenciasDtoRecomposicion.Add(asisDtoError);
                                        consAsistencia = wService.SyncAsistencias(busAsistenciasDtoRecomposicion.Arreglo());
                                        AgregaListaAsistencia(consAsistencia, listAsistenciaeros);
                                        busAsistenciasDtoRecomposicion = new AsistenciaRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected attendance is identified by consecutive
                                            // number, date, month of entry and child CURP, all
                                            // read from the row sent, not from the server's reply.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Asistencia con Consecutivo: " + asisDtoError.iConsecutivo.ToString() + " Fecha: " + asisDtoError.dFecha.ToShortDateString() + " MesIngreso: " + asisDtoError.sMesIngreso + " CURP: " + asisDtoError.sCURPNino + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busAsistenciasDtoRecomposicion = new AsistenciaRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busAsistenciasDto = new AsistenciaRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Last partial batch of attendances; any failure here, protocol or otherwise,
                // leaves the method through the outer catch.
                if (busAsistenciasDto.Count != 0)
                {
                    consAsistencia = wService.SyncAsistencias(busAsistenciasDto.Arreglo());
                    AgregaListaAsistencia(consAsistencia, listAsistenciaeros);
                }
                prgBarSync.PerformStep();
                return listAsistenciaeros;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonal through SyncPersonal and collects the returned PersonalDto objects.
        /// A protocol error on a full batch switches to one request per row for those fifty rows
        /// only, after which normal batching resumes with the next row of DatosPersonal.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.PersonalDto> EnvioPersonal()
        {

            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.PersonalDto> listPersonal = new List<wsBeldetorSyncSmartClient.PersonalDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of staff rows, one step each plus a final step after
            // the last request.
            prgBarSync.Maximum = DatosPersonal.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.PersonalDto[] consPersonal = null;

                PersonalRows busPersonalDto = new PersonalRows();

                PersonalRows busPersonalsDtoRecomposicion = new PersonalRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.PersonalDto perDto in DatosPersonal)
                {
                    if (busPersonalDto.Count < 49)
                        busPersonalDto.Add(perDto);
                    else
                    {
                        try
                        {
                            busPersonalDto.Add(perDto);
                            // A successful batch reply is appended before the batch is replaced;
                            // if the appending throws, that exception is not a WebException and
                            // leaves the method through the outer catch.
                            consPersonal = wService.SyncPersonal(busPersonalDto.Arreglo());
                            AgregaListaPersonal(consPersonal, listPersonal);
                            busPersonalDto = new PersonalRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonalDto perDtoError in busPersonalDto)
                                {
                                    try
                                    {
                                        // Adds one row to the empty single-row collection, so each
                                        // resend carries exactly that row.
                                        busPersonalsDtoRecomposicion.Add(perDtoError);
                                        consPersonal = wService.SyncPersonal(busPersonalsDtoRecomposicion.Arreglo());
                                        AgregaListaPersonal(consPersonal, listPersonal);
                                        busPersonalsDtoRecomposicion = new PersonalRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected staff row is identified by sCurp in the
                                            // log.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Personal con CURP: " + perDtoError.sCurp + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalsDtoRecomposicion = new PersonalRows();
                                           

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPersonalDto = new PersonalRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Remaining staff rows, sent in one request without per-row fallback.
                if (busPersonalDto.Count != 0)
                {
                    consPersonal = wService.SyncPersonal(busPersonalDto.Arreglo());
                    AgregaListaPersonal(consPersonal, listPersonal);
                }
                prgBarSync.PerformStep();
                return listPersonal;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosIndicadorPersonalSync through SyncIndicadorPersonal and returns the
        /// IndicadorPersonalSyncDto objects received, using the same fifty-row batching and
        /// protocol-error fallback as the other proxy-typed senders.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto> EnvioIndicadorPersonal()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto> listIndicadorPersonal = new List<wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            prgBarSync.Maximum = DatosIndicadorPersonalSync.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                IxdeVio.Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto[] consIndicadorPersonalSync = null;

                IndicadorPersonalSyncRows busIndicadorPersonalSyncDto = new IndicadorPersonalSyncRows();

                IndicadorPersonalSyncRows busIndicadorPersonalSyncsDtoRecomposicion = new IndicadorPersonalSyncRows();
                listExceptionSinc = new List<Exception>();
                foreach (IxdeVio.Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto indPerDto in DatosIndicadorPersonalSync)
                {
                    // Threshold 49 plus the add in the else branch gives batches of fifty;
                    // example: 149 rows produce requests at rows 50 and 100 and a last request of
                    // 49.
                    if (busIndicadorPersonalSyncDto.Count < 49)
                        busIndicadorPersonalSyncDto.Add(indPerDto);
                    else
                    {
                        try
                        {
                            busIndicadorPersonalSyncDto.Add(indPerDto);
                            consIndicadorPersonalSync = wService.SyncIndicadorPersonal(busIndicadorPersonalSyncDto.Arreglo());
                            AgregaListaIndicadorPersonal(consIndicadorPersonalSync, listIndicadorPersonal);
                            busIndicadorPersonalSyncDto = new IndicadorPersonalSyncRows();
                          
                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (IxdeVio.Web.Service.wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto indPerDtoError in busIndicadorPersonalSyncDto)
                                {
                                    try
                                    {
                                        busIndicadorPersonalSyncsDtoRecomposicion.Add(indPerDtoError);
                                        consIndicadorPersonalSync = wService.SyncIndicadorPersonal(busIndicadorPersonalSyncsDtoRecomposicion.Arreglo());
                                        AgregaListaIndicadorPersonal(consIndicadorPersonalSync, listIndicadorPersonal);
                                        busIndicadorPersonalSyncsDtoRecomposicion = new IndicadorPersonalSyncRows();
                                        cantidadErrores++;
                                    
                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The message reads dFecha.Value, so it assumes the
                                            // rejected row has a date; a row without one makes
                                            // building the message throw, and that exception
                                            // leaves the method instead of being recorded.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Indicador del Personal con Consecutivo: " + indPerDtoError.iConsecutivo.ToString() + " CURP: " + indPerDtoError.sCurp + " Fecha: " + indPerDtoError.dFecha.Value.ToShortDateString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busIndicadorPersonalSyncsDtoRecomposicion = new IndicadorPersonalSyncRows();
                                           
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busIndicadorPersonalSyncDto = new IndicadorPersonalSyncRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Final request for the indicator rows left after the last full batch.
                if (busIndicadorPersonalSyncDto.Count != 0)
                {
                    consIndicadorPersonalSync = wService.SyncIndicadorPersonal(busIndicadorPersonalSyncDto.Arreglo());
                    AgregaListaIndicadorPersonal(consIndicadorPersonalSync, listIndicadorPersonal);
                }
                prgBarSync.PerformStep();
                return listIndicadorPersonal;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosNinos through SyncNinos in fifty-row batches and returns the NinoDto objects
        /// the service answers with. Rows a failing batch cannot get through one by one are logged
        /// and kept; the run itself goes on with the next batch.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.NinoDto> EnvioNinos()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.NinoDto> listNinos = new List<wsBeldetorSyncSmartClient.NinoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Maximum is the child count; the bar steps once per child as it is read from
            // DatosNinos.
            prgBarSync.Maximum = DatosNinos.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.NinoDto[] consNino = null;

                NinoRows busNinoDto = new NinoRows();

                NinoRows busNinosDtoRecomposicion = new NinoRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.NinoDto ninDto in DatosNinos)
                {
                    if (busNinoDto.Count < 49)
                        busNinoDto.Add(ninDto);
                    else
                    {
                        try
                        {
                            busNinoDto.Add(ninDto);
                            consNino = wService.SyncNinos(busNinoDto.Arreglo());
                            AgregaListaNinos(consNino, listNinos);
                            busNinoDto = new NinoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // Rows of the rejected batch are retried in the order they were
                                // queued, so replies for accepted rows are appended in that order
                                // too.
                                foreach (NinoDto ninDtoError in busNinoDto)
                                {
                                    try
                                    {
                                        busNinosDtoRecomposicion.Add(ninDtoError);
                                        consNino = wService.SyncNinos(busNinosDtoRecomposicion.Arreglo());
                                        AgregaListaNinos(consNino, listNinos);
                                        busNinosDtoRecomposicion = new NinoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected child is identified by sCURPNino.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Niño con CURP : " + ninDtoError.sCURPNino + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busNinosDtoRecomposicion = new NinoRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busNinoDto = new NinoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Children left over after the last full batch, sent without the per-row fallback.
                if (busNinoDto.Count != 0)
                {
                    consNino = wService.SyncNinos(busNinoDto.Arreglo());
                    AgregaListaNinos(consNino, listNinos);
                }
                prgBarSync.PerformStep();
                return listNinos;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonalBaja through SyncPersonalBajas and returns the PersonalBajaDto
        /// objects received. Its batching, retry and error flow match EnvioConteoTablas.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.PersonalBajaDto> EnvioPersonalBaja()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.PersonalBajaDto> listPersonalBaja = new List<wsBeldetorSyncSmartClient.PersonalBajaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            prgBarSync.Maximum = DatosPersonalBaja.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.PersonalBajaDto[] consPersonalBaja = null;

                PersonalBajaRows busPersonalBajaDto = new PersonalBajaRows();

                PersonalBajaRows busPersonalBajasDtoRecomposicion = new PersonalBajaRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.PersonalBajaDto perBajDto in DatosPersonalBaja)
                {
                    // Rows accumulate until the batch holds 49; the next one completes the fifty
                    // and is sent together with them.
                    if (busPersonalBajaDto.Count < 49)
                        busPersonalBajaDto.Add(perBajDto);
                    else
                    {
                        try
                        {
                            busPersonalBajaDto.Add(perBajDto);
                            consPersonalBaja = wService.SyncPersonalBajas(busPersonalBajaDto.Arreglo());
                            AgregaListaPersonalBaja(consPersonalBaja, listPersonalBaja);
                            busPersonalBajaDto = new PersonalBajaRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonalBajaDto perBajDtoError in busPersonalBajaDto)
                                {
                                    try
                                    {
                                        busPersonalBajasDtoRecomposicion.Add(perBajDtoError);
                                        consPersonalBaja = wService.SyncPersonalBajas(busPersonalBajasDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalBaja(consPersonalBaja, listPersonalBaja);
                                        busPersonalBajasDtoRecomposicion = new PersonalBajaRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected staff departure is identified by
                                            // consecutive number, sCurp and dFechaBaja in short
                                            // date form.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Baja de Personal con Consecutivo: " + perBajDtoError.iConsecutivo.ToString() + " CURP: " + perBajDtoError.sCurp + " FechaBaja: " + perBajDtoError.dFechaBaja.ToShortDateString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalBajasDtoRecomposicion = new PersonalBajaRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPersonalBajaDto = new PersonalBajaRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Departures left after the last full batch go out here; with fewer than fifty
                // rows in total this is the only request.
                if (busPersonalBajaDto.Count != 0)
                {
                    consPersonalBaja = wService.SyncPersonalBajas(busPersonalBajaDto.Arreglo());
                    AgregaListaPersonalBaja(consPersonalBaja, listPersonalBaja);
                }
                prgBarSync.PerformStep();
                return listPersonalBaja;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonalIngreso through SyncPersonalIngresos and returns the
        /// PersonalIngresoDto objects received, with the usual fifty-row batches and per-row resend
        /// after a protocol error.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.PersonalIngresoDto> EnvioPersonalIngreso()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.PersonalIngresoDto> listPersonalIngreso = new List<wsBeldetorSyncSmartClient.PersonalIngresoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            prgBarSync.Maximum = DatosPersonalIngreso.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.PersonalIngresoDto[] consPersonalIngreso = null;

                PersonalIngresoRows busPersonalIngresoDto = new PersonalIngresoRows();

                PersonalIngresoRows busPersonalIngresosDtoRecomposicion = new PersonalIngresoRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.PersonalIngresoDto perIngDto in DatosPersonalIngreso)
                {
                    // Example: 50 rows in total make exactly one request inside the loop and none
                    // after it, because the batch is empty at the end.
                    if (busPersonalIngresoDto.Count < 49)
                        busPersonalIngresoDto.Add(perIngDto);
                    else
                    {
                        try
                        {
                            busPersonalIngresoDto.Add(perIngDto);
                            consPersonalIngreso = wService.SyncPersonalIngresos(busPersonalIngresoDto.Arreglo());
                            AgregaListaPersonalIngreso(consPersonalIngreso, listPersonalIngreso);
                            busPersonalIngresoDto = new PersonalIngresoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (wsBeldetorSyncSmartClient.PersonalIngresoDto perIngDtoError in busPersonalIngresoDto)
                                {
                                    try
                                    {
                                        busPersonalIngresosDtoRecomposicion.Add(perIngDtoError);
                                        consPersonalIngreso = wService.SyncPersonalIngresos(busPersonalIngresosDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalIngreso(consPersonalIngreso, listPersonalIngreso);
                                        busPersonalIngresosDtoRecomposicion = new PersonalIngresoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected staff entry is identified by month,
                                            // folio and year rather than by a person key.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Ingreso de Personal con Mes: " + perIngDtoError.sMes + " Folio: " + perIngDtoError.siFolio.ToString() + " Año: " + perIngDtoError.sAnio + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalIngresosDtoRecomposicion = new PersonalIngresoRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPersonalIngresoDto = new PersonalIngresoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Staff entries left after the last full batch, sent without per-row fallback.
                if (busPersonalIngresoDto.Count != 0)
                {
                    consPersonalIngreso = wService.SyncPersonalIngresos(busPersonalIngresoDto.Arreglo());
                    AgregaListaPersonalIngreso(consPersonalIngreso, listPersonalIngreso);
                }
                prgBarSync.PerformStep();
                return listPersonalIngreso;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonalSala through SyncPersonalSala and returns the PersonalSalaDto objects
        /// received. Only protocol errors on full batches are absorbed; everything else ends the
        /// run.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.PersonalSalaDto> EnvioPersonalSala()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.PersonalSalaDto> listPersonalSala = new List<wsBeldetorSyncSmartClient.PersonalSalaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // One step per room assignment row.
            prgBarSync.Maximum = DatosPersonalSala.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.PersonalSalaDto[] consPersonalSala = null;

                PersonalSalaRows busPersonalSalaDto = new PersonalSalaRows();

                PersonalSalaRows busPersonalSalasDtoRecomposicion = new PersonalSalaRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.PersonalSalaDto perSalDto in DatosPersonalSala)
                {
                    if (busPersonalSalaDto.Count < 49)
                        busPersonalSalaDto.Add(perSalDto);
                    else
                    {
                        try
                        {
                            busPersonalSalaDto.Add(perSalDto);
                            consPersonalSala = wService.SyncPersonalSala(busPersonalSalaDto.Arreglo());
                            AgregaListaPersonalSala(consPersonalSala, listPersonalSala);
                            busPersonalSalaDto = new PersonalSalaRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // Retries each of the fifty room assignments of the failed batch
                                // on its own request.
                                foreach (PersonalSalaDto perSalDtoError in busPersonalSalaDto)
                                {
                                    try
                                    {
                                        busPersonalSalasDtoRecomposicion.Add(perSalDtoError);
                                        consPersonalSala = wService.SyncPersonalSala(busPersonalSalasDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalSala(consPersonalSala, listPersonalSala);
                                        busPersonalSalasDtoRecomposicion = new PersonalSalaRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected room assignment is identified by
                                            // consecutive number, sCurp and dFechaInicio.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Sala del Personal con Consecutivo: " + perSalDtoError.iConsecutivo.ToString() + " CURP: " + perSalDtoError.sCurp + " FechaInicio: " + perSalDtoError.dFechaInicio.ToShortDateString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalSalasDtoRecomposicion = new PersonalSalaRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPersonalSalaDto = new PersonalSalaRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Remaining room assignments; a failure here is not retried per row.
                if (busPersonalSalaDto.Count != 0)
                {
                    consPersonalSala = wService.SyncPersonalSala(busPersonalSalaDto.Arreglo());
                    AgregaListaPersonalSala(consPersonalSala, listPersonalSala);
                }
                prgBarSync.PerformStep();
                return listPersonalSala;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosSalaNino through SyncSalasNino and returns the SalaNinoDto objects received,
        /// with fifty-row batches, per-row resend after a protocol error and an unguarded final
        /// request.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.SalaNinoDto> EnvioSalasNino()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.SalaNinoDto> listSalaNiono = new List<wsBeldetorSyncSmartClient.SalaNinoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of child room rows in DatosSalaNino.
            prgBarSync.Maximum = DatosSalaNino.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.SalaNinoDto[] consSalaNino = null;

                SalaNinoRows busSalaNinoDto = new SalaNinoRows();

                SalaNinoRows busSalaNinosDtoRecomposicion = new SalaNinoRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.SalaNinoDto salNinDto in DatosSalaNino)
                {
                    if (busSalaNinoDto.Count < 49)
                        busSalaNinoDto.Add(salNinDto);
                    else
                    {
                        try
                        {
                            busSalaNinoDto.Add(salNinDto);
                            consSalaNino = wService.SyncSalasNino(busSalaNinoDto.Arreglo());
                            AgregaListaSalaNino(consSalaNino, listSalaNiono);
                            busSalaNinoDto = new SalaNinoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (SalaNinoDto salNinDtoError in busSalaNinoDto)
                                {
                                    try
                                    {
                                        busSalaNinosDtoRecomposicion.Add(salNinDtoError);
                                        consSalaNino = wService.SyncSalasNino(busSalaNinosDtoRecomposicion.Arreglo());
                                        AgregaListaSalaNino(consSalaNino, listSalaNiono);
                                        busSalaNinosDtoRecomposicion = new SalaNinoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected child room row is identified by
                                            // sCURPNino and sMesIngreso.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Sala del Niño con CURP: " + salNinDtoError.sCURPNino + " MesIngreso: " + salNinDtoError.sMesIngreso + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busSalaNinosDtoRecomposicion = new SalaNinoRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busSalaNinoDto = new SalaNinoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Child room rows left after the last full batch.
                if (busSalaNinoDto.Count != 0)
                {
                    consSalaNino = wService.SyncSalasNino(busSalaNinoDto.Arreglo());
                    AgregaListaSalaNino(consSalaNino, listSalaNiono);
                }
                prgBarSync.PerformStep();
                return listSalaNiono;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosSolicitud through SyncSolicitud and returns the SolicitudDto objects
        /// received. Records rejected even when resent alone are logged and collected, and the rest
        /// of the applications are still sent.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.SolicitudDto> EnvioSolicitudes()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.SolicitudDto> listSolicitud = new List<wsBeldetorSyncSmartClient.SolicitudDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of application rows.
            prgBarSync.Maximum = DatosSolicitud.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.SolicitudDto[] consSolicitud = null;

                SolicitudRows busSolicitudDto = new SolicitudRows();

                SolicitudRows busSolicitudsDtoRecomposicion = new SolicitudRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.SolicitudDto solDto in DatosSolicitud)
                {
                    if (busSolicitudDto.Count < 49)
                        busSolicitudDto.Add(solDto);
                    else
                    {
                        try
                        {
                            busSolicitudDto.Add(solDto);
                            consSolicitud = wService.SyncSolicitud(busSolicitudDto.Arreglo());
                            AgregaListaSolicitud(consSolicitud, listSolicitud);
                            busSolicitudDto = new SolicitudRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (SolicitudDto solDtoError in busSolicitudDto)
                                {
                                    try
                                    {
                                        busSolicitudsDtoRecomposicion.Add(solDtoError);
                                        consSolicitud = wService.SyncSolicitud(busSolicitudsDtoRecomposicion.Arreglo());
                                        AgregaListaSolicitud(consSolicitud, listSolicitud);
                                        busSolicitudsDtoRecomposicion = new SolicitudRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected application is identified by dcFolio
                                            // and siAnio.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Solicitud con Folio: " + solDtoError.dcFolio.ToString() + " Año: " + solDtoError.siAnio.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busSolicitudsDtoRecomposicion = new SolicitudRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busSolicitudDto = new SolicitudRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Applications left after the last full batch; no per-row fallback here.
                if (busSolicitudDto.Count != 0)
                {
                    consSolicitud = wService.SyncSolicitud(busSolicitudDto.Arreglo());
                    AgregaListaSolicitud(consSolicitud, listSolicitud);
                }
                prgBarSync.PerformStep();
                return listSolicitud;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosBaja through SyncBaja and returns the BajaDto objects received, using the
        /// same batching and protocol-error fallback as EnvioConteoTablas.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.BajaDto> EnvioBaja()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.BajaDto> listBaja = new List<wsBeldetorSyncSmartClient.BajaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            prgBarSync.Maximum = DatosBaja.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.BajaDto[] consBaja = null;

                BajaRows busBajaDto = new BajaRows();

                BajaRows busBajasDtoRecomposicion = new BajaRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.BajaDto bajDto in DatosBaja)
                {
                    // Example: 51 rows give one request of fifty inside the loop and a single-row
                    // request after it.
                    if (busBajaDto.Count < 49)
                        busBajaDto.Add(bajDto);
                    else
                    {
                        try
                        {
                            busBajaDto.Add(bajDto);
                            consBaja = wService.SyncBaja(busBajaDto.Arreglo());
                            AgregaListaBaja(consBaja, listBaja);
                            busBajaDto = new BajaRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (BajaDto bajDtoError in busBajaDto)
                                {
                                    try
                                    {
                                        busBajasDtoRecomposicion.Add(bajDtoError);
                                        consBaja = wService.SyncBaja(busBajasDtoRecomposicion.Arreglo());
                                        AgregaListaBaja(consBaja, listBaja);
                                        busBajasDtoRecomposicion = new BajaRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected removal is identified by iConsecutivo
                                            // and the child's sCURPNino.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Baja con Consecutivo: " + bajDtoError.iConsecutivo.ToString() + " CURP: " + bajDtoError.sCURPNino + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busBajasDtoRecomposicion = new BajaRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busBajaDto = new BajaRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Removal rows left after the last full batch.
                if (busBajaDto.Count != 0)
                {
                    consBaja = wService.SyncBaja(busBajaDto.Arreglo());
                    AgregaListaBaja(consBaja, listBaja);
                }
                prgBarSync.PerformStep();
                return listBaja;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosEmpresaAsegurado through SyncEmpresaAsegurado and returns the
        /// EmpresaAseguradoDto objects received. The flow matches EnvioAsegurados, and rejected
        /// rows are logged by the same sNSS key.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.EmpresaAseguradoDto> EnvioEmpresaAsegurado()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.EmpresaAseguradoDto> listEmpresaAsegurado = new List<wsBeldetorSyncSmartClient.EmpresaAseguradoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of employer rows.
            prgBarSync.Maximum = DatosEmpresaAsegurado.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.EmpresaAseguradoDto[] consEmpresaAsegurado = null;

                EmpresaAseguradoRows busEmpresaAseguradoDto = new EmpresaAseguradoRows();

                EmpresaAseguradoRows busEmpresaAseguradosDtoRecomposicion = new EmpresaAseguradoRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.EmpresaAseguradoDto empAsegDto in DatosEmpresaAsegurado)
                {
                    if (busEmpresaAseguradoDto.Count < 49)
                        busEmpresaAseguradoDto.Add(empAsegDto);
                    else
                    {
                        try
                        {
                            busEmpresaAseguradoDto.Add(empAsegDto);
                            consEmpresaAsegurado = wService.SyncEmpresaAsegurado(busEmpresaAseguradoDto.Arreglo());
                            AgregaListaEmpresaAsegurado(consEmpresaAsegurado, listEmpresaAsegurado);
                            busEmpresaAseguradoDto = new EmpresaAseguradoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (EmpresaAseguradoDto empAsegDtoError in busEmpresaAseguradoDto)
                                {
                                    try
                                    {
                                        busEmpresaAseguradosDtoRecomposicion.Add(empAsegDtoError);
                                        consEmpresaAsegurado = wService.SyncEmpresaAsegurado(busEmpresaAseguradosDtoRecomposicion.Arreglo());
                                        AgregaListaEmpresaAsegurado(consEmpresaAsegurado, listEmpresaAsegurado);
                                        busEmpresaAseguradosDtoRecomposicion = new EmpresaAseguradoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected employer row is identified by the
                                            // insured person's sNSS.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Empresa del Asegurado con NSS: " + empAsegDtoError.sNSS + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busEmpresaAseguradosDtoRecomposicion = new EmpresaAseguradoRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busEmpresaAseguradoDto = new EmpresaAseguradoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Employer rows left after the last full batch, sent without per-row fallback.
                if (busEmpresaAseguradoDto.Count != 0)
                {
                    consEmpresaAsegurado = wService.SyncEmpresaAsegurado(busEmpresaAseguradoDto.Arreglo());
                    AgregaListaEmpresaAsegurado(consEmpresaAsegurado, listEmpresaAsegurado);
                }
                prgBarSync.PerformStep();
                return listEmpresaAsegurado;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonaAutorizada through SyncPersonaAutorizada and returns the
        /// PersonaAutorizadaDto objects received. Protocol errors on full batches trigger per-row
        /// resends; other failures end the run.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.PersonaAutorizadaDto> EnvioPersonasAutorizadas()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.PersonaAutorizadaDto> listPersonaAutorizada = new List<wsBeldetorSyncSmartClient.PersonaAutorizadaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of authorized person rows.
            prgBarSync.Maximum = DatosPersonaAutorizada.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.PersonaAutorizadaDto[] consPersonaAutorizada = null;

                PersonaAutorizadaRows busPersonaAutorizadaDto = new PersonaAutorizadaRows();

                PersonaAutorizadaRows busPersonaAutorizadasDtoRecomposicion = new PersonaAutorizadaRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.PersonaAutorizadaDto perAutDto in DatosPersonaAutorizada)
                {
                    if (busPersonaAutorizadaDto.Count < 49)
                        busPersonaAutorizadaDto.Add(perAutDto);
                    else
                    {
                        try
                        {
                            busPersonaAutorizadaDto.Add(perAutDto);
                            consPersonaAutorizada = wService.SyncPersonaAutorizada(busPersonaAutorizadaDto.Arreglo());
                            AgregaListaPersonaAutorizada(consPersonaAutorizada, listPersonaAutorizada);
                            busPersonaAutorizadaDto = new PersonaAutorizadaRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonaAutorizadaDto perAutDtoError in busPersonaAutorizadaDto)
                                {
                                    try
                                    {
                                        busPersonaAutorizadasDtoRecomposicion.Add(perAutDtoError);
                                        consPersonaAutorizada = wService.SyncPersonaAutorizada(busPersonaAutorizadasDtoRecomposicion.Arreglo());
                                        AgregaListaPersonaAutorizada(consPersonaAutorizada, listPersonaAutorizada);
                                        busPersonaAutorizadasDtoRecomposicion = new PersonaAutorizadaRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected authorized person is identified by
                                            // sCvePersonaAutorizada.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Persona Autorizada con CvePersonaAutorizada: " + perAutDtoError.sCvePersonaAutorizada + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonaAutorizadasDtoRecomposicion = new PersonaAutorizadaRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPersonaAutorizadaDto = new PersonaAutorizadaRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Authorized persons left after the last full batch.
                if (busPersonaAutorizadaDto.Count != 0)
                {
                    consPersonaAutorizada = wService.SyncPersonaAutorizada(busPersonaAutorizadaDto.Arreglo());
                    AgregaListaPersonaAutorizada(consPersonaAutorizada, listPersonaAutorizada);
                }
                prgBarSync.PerformStep();
                return listPersonaAutorizada;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosEvDProgramacionNinoExamen through SyncEvDProgramacionNinoExamen and returns
        /// the EvDProgramacionNinoExamenDto objects received, with fifty-row batches and a per-row
        /// fallback for protocol errors on full batches.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto> EnvioEvDProgramacionNinoExamen()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto> listEvDProgramacionNinoExamen = new List<wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of scheduled exam rows.
            prgBarSync.Maximum = DatosEvDProgramacionNinoExamen.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto[] consEvDProgramacionNinoExamen = null;

                EvDProgramacionNinoExamenRows busEvDProgramacionNinoExamenDto = new EvDProgramacionNinoExamenRows();

                EvDProgramacionNinoExamenRows busEvDProgramacionNinoExamensDtoRecomposicion = new EvDProgramacionNinoExamenRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto evdPnnDto in DatosEvDProgramacionNinoExamen)
                {
                    if (busEvDProgramacionNinoExamenDto.Count < 49)
                        busEvDProgramacionNinoExamenDto.Add(evdPnnDto);
                    else
                    {
                        try
                        {
                            busEvDProgramacionNinoExamenDto.Add(evdPnnDto);
                            consEvDProgramacionNinoExamen = wService.SyncEvDProgramacionNinoExamen(busEvDProgramacionNinoExamenDto.Arreglo());
                            AgregaListaEvDProgramacionNinoExamen(consEvDProgramacionNinoExamen, listEvDProgramacionNinoExamen);
                            busEvDProgramacionNinoExamenDto = new EvDProgramacionNinoExamenRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (EvDProgramacionNinoExamenDto evdPnnDtoErr in busEvDProgramacionNinoExamenDto)
                                {
                                    try
                                    {
                                        busEvDProgramacionNinoExamensDtoRecomposicion.Add(evdPnnDtoErr);
                                        consEvDProgramacionNinoExamen = wService.SyncEvDProgramacionNinoExamen(busEvDProgramacionNinoExamensDtoRecomposicion.Arreglo());
                                        AgregaListaEvDProgramacionNinoExamen(consEvDProgramacionNinoExamen, listEvDProgramacionNinoExamen);
                                        busEvDProgramacionNinoExamensDtoRecomposicion = new EvDProgramacionNinoExamenRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The message reads iCveTipoEvaluacion.Value, so it
                                            // assumes the rejected row has an evaluation type; a
                                            // null one makes the message throw and ends the
                                            // method. The other keys are consecutive number, exam
                                            // key and child CURP.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la EvD Programación de Niño Examen con Consecutivo: " + evdPnnDtoErr.iConsecutivo.ToString() + " CveExamen: " + evdPnnDtoErr.sCveExamen + " CURP: " + evdPnnDtoErr.sCURPNino + " CveTipoEvaluacion: " + evdPnnDtoErr.iCveTipoEvaluacion.Value.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busEvDProgramacionNinoExamensDtoRecomposicion = new EvDProgramacionNinoExamenRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busEvDProgramacionNinoExamenDto = new EvDProgramacionNinoExamenRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Scheduled exam rows left after the last full batch.
                if (busEvDProgramacionNinoExamenDto.Count != 0)
                {
                    consEvDProgramacionNinoExamen = wService.SyncEvDProgramacionNinoExamen(busEvDProgramacionNinoExamenDto.Arreglo());
                    AgregaListaEvDProgramacionNinoExamen(consEvDProgramacionNinoExamen, listEvDProgramacionNinoExamen);
                }
                prgBarSync.PerformStep();
                return listEvDProgramacionNinoExamen;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosEvDRespuestaExamen through SyncEvDRespuestaExamen and returns the
        /// EvDRespuestaExamenDto objects received; its batching and error flow are the same as for
        /// the scheduled exams.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.EvDRespuestaExamenDto> EnvioEvDRespuestaExamen()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.EvDRespuestaExamenDto> listEvDRespuestaExamen = new List<wsBeldetorSyncSmartClient.EvDRespuestaExamenDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of exam answer rows.
            prgBarSync.Maximum = DatosEvDRespuestaExamen.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.EvDRespuestaExamenDto[] consEvDRespuestaExamen = null;

                EvDRespuestaExamenRows busEvDRespuestaExamenDto = new EvDRespuestaExamenRows();

                EvDRespuestaExamenRows busEvDRespuestaExamensDtoRecomposicion = new EvDRespuestaExamenRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.EvDRespuestaExamenDto evdResDto in DatosEvDRespuestaExamen)
                {
                    if (busEvDRespuestaExamenDto.Count < 49)
                        busEvDRespuestaExamenDto.Add(evdResDto);
                    else
                    {
                        try
                        {
                            busEvDRespuestaExamenDto.Add(evdResDto);
                            consEvDRespuestaExamen = wService.SyncEvDRespuestaExamen(busEvDRespuestaExamenDto.Arreglo());
                            AgregaListaEvDRespuestaExamen(consEvDRespuestaExamen, listEvDRespuestaExamen);
                            busEvDRespuestaExamenDto = new EvDRespuestaExamenRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (EvDRespuestaExamenDto evdResDtoErr in busEvDRespuestaExamenDto)
                                {
                                    try
                                    {
                                        busEvDRespuestaExamensDtoRecomposicion.Add(evdResDtoErr);
                                        consEvDRespuestaExamen = wService.SyncEvDRespuestaExamen(busEvDRespuestaExamensDtoRecomposicion.Arreglo());
                                        AgregaListaEvDRespuestaExamen(consEvDRespuestaExamen, listEvDRespuestaExamen);
                                        busEvDRespuestaExamensDtoRecomposicion = new EvDRespuestaExamenRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // Identifies the rejected answer by consecutive
                                            // number, exam key, child CURP and question key;
                                            // iCveTipoEvaluacion is read through Value, so the row
                                            // is expected to carry an evaluation type.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la EvD Respuesta Examen con Consecutivo: " + evdResDtoErr.iConsecutivo.ToString() + " CveExamen: " + evdResDtoErr.sCveExamen + " CURP: " + evdResDtoErr.sCURPNino + " CvePregunta: " + evdResDtoErr.sCvePregunta + " CveTipoEvaluacion: " + evdResDtoErr.iCveTipoEvaluacion.Value.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busEvDRespuestaExamensDtoRecomposicion = new EvDRespuestaExamenRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busEvDRespuestaExamenDto = new EvDRespuestaExamenRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Answer rows left after the last full batch.
                if (busEvDRespuestaExamenDto.Count != 0)
                {
                    consEvDRespuestaExamen = wService.SyncEvDRespuestaExamen(busEvDRespuestaExamenDto.Arreglo());
                    AgregaListaEvDRespuestaExamen(consEvDRespuestaExamen, listEvDRespuestaExamen);
                }
                prgBarSync.PerformStep();
                return listEvDRespuestaExamen;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosNinoResponsable through SyncNinoResponsable and returns the
        /// NinoResponsableDto objects received, batching and retrying like the other proxy-typed
        /// senders.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.NinoResponsableDto> EnvioNinoResponsable()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.NinoResponsableDto> listNinoResponsable = new List<wsBeldetorSyncSmartClient.NinoResponsableDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of rows in DatosNinoResponsable.
            prgBarSync.Maximum = DatosNinoResponsable.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.NinoResponsableDto[] consNinoResponsable = null;

                NinoResponsableRows busNinoResponsableDto = new NinoResponsableRows();

                NinoResponsableRows busNinoResponsablesDtoRecomposicion = new NinoResponsableRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.NinoResponsableDto evdResDto in DatosNinoResponsable)
                {
                    if (busNinoResponsableDto.Count < 49)
                        busNinoResponsableDto.Add(evdResDto);
                    else
                    {
                        try
                        {
                            busNinoResponsableDto.Add(evdResDto);
                            consNinoResponsable = wService.SyncNinoResponsable(busNinoResponsableDto.Arreglo());
                            AgregaListaNinoResponsable(consNinoResponsable, listNinoResponsable);
                            busNinoResponsableDto = new NinoResponsableRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (NinoResponsableDto evdResDtoErr in busNinoResponsableDto)
                                {
                                    try
                                    {
                                        busNinoResponsablesDtoRecomposicion.Add(evdResDtoErr);
                                        consNinoResponsable = wService.SyncNinoResponsable(busNinoResponsablesDtoRecomposicion.Arreglo());
                                        AgregaListaNinoResponsable(consNinoResponsable, listNinoResponsable);
                                        busNinoResponsablesDtoRecomposicion = new NinoResponsableRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by the child's
                                            // sCURPNino and the person's sCvePersonaAutorizada.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Responsable del Niño con CURP: " + evdResDtoErr.sCURPNino + " CvePersonaAutorizada: " + evdResDtoErr.sCvePersonaAutorizada + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busNinoResponsablesDtoRecomposicion = new NinoResponsableRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busNinoResponsableDto = new NinoResponsableRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Rows left after the last full batch, sent without per-row fallback.
                if (busNinoResponsableDto.Count != 0)
                {
                    consNinoResponsable = wService.SyncNinoResponsable(busNinoResponsableDto.Arreglo());
                    AgregaListaNinoResponsable(consNinoResponsable, listNinoResponsable);
                }
                prgBarSync.PerformStep();
                return listNinoResponsable;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosAsistenciaPersonaAut through SyncAsistenciasPersonalAut and returns the
        /// AsistenciaPersonaAutDto objects received. Full batches rejected with a protocol error
        /// are retried row by row.
        /// </summary>
        public List<wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto> EnvioAsistenciasPersonasAut()
        {
            int vueltaActual = 0;
            List<wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto> listAsistenciaPersonaAut = new List<wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of authorized person attendance rows.
            prgBarSync.Maximum = DatosAsistenciaPersonaAut.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto[] consAsistenciaPersonaAut = null;

                AsistenciaPersonaAutRows busAsistenciaPersonaAutDto = new AsistenciaPersonaAutRows();

                AsistenciaPersonaAutRows busAsistenciaPersonaAutsDtoRecomposicion = new AsistenciaPersonaAutRows();
                listExceptionSinc = new List<Exception>();
                foreach (wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto asisPerAutDto in DatosAsistenciaPersonaAut)
                {
                    if (busAsistenciaPersonaAutDto.Count < 49)
                        busAsistenciaPersonaAutDto.Add(asisPerAutDto);
                    else
                    {
                        try
                        {
                            busAsistenciaPersonaAutDto.Add(asisPerAutDto);
                            consAsistenciaPersonaAut = wService.SyncAsistenciasPersonalAut(busAsistenciaPersonaAutDto.Arreglo());
                            AgregaListaAsistenciaPersonaAut(consAsistenciaPersonaAut, listAsistenciaPersonaAut);
                            busAsistenciaPersonaAutDto = new AsistenciaPersonaAutRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (AsistenciaPersonaAutDto asisPerAutDtoErr in busAsistenciaPersonaAutDto)
                                {
                                    try
                                    {
                                        busAsistenciaPersonaAutsDtoRecomposicion.Add(asisPerAutDtoErr);
                                        consAsistenciaPersonaAut = wService.SyncAsistenciasPersonalAut(busAsistenciaPersonaAutsDtoRecomposicion.Arreglo());
                                        AgregaListaAsistenciaPersonaAut(consAsistenciaPersonaAut, listAsistenciaPersonaAut);
                                        busAsistenciaPersonaAutsDtoRecomposicion = new AsistenciaPersonaAutRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected attendance is identified by month of
                                            // entry, date, sCurpNino and consecutive number.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Asistencia de la Persona Autorizada con MesIngreso: " + asisPerAutDtoErr.sMesIngreso + " Fecha: " + asisPerAutDtoErr.dFecha.ToShortDateString() + " CURP: " + asisPerAutDtoErr.sCurpNino + " Consecutivo: " + asisPerAutDtoErr.iConsecutivo.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busAsistenciaPersonaAutsDtoRecomposicion = new AsistenciaPersonaAutRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busAsistenciaPersonaAutDto = new AsistenciaPersonaAutRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Attendance rows left after the last full batch.
                if (busAsistenciaPersonaAutDto.Count != 0)
                {
                    consAsistenciaPersonaAut = wService.SyncAsistenciasPersonalAut(busAsistenciaPersonaAutDto.Arreglo());
                    AgregaListaAsistenciaPersonaAut(consAsistenciaPersonaAut, listAsistenciaPersonaAut);
                }
                prgBarSync.PerformStep();
                return listAsistenciaPersonaAut;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        /// <summary>
        /// First sender whose service call returns a string array. Each string is deserialized by
        /// AgregaListaNinosTallaPeso into a new NinosTallaPesoDtoSync, so the result list holds
        /// objects built from the server's JSON, not the rows that were sent. Batching and
        /// protocol-error fallback are as in EnvioConteoTablas.
        /// </summary>
        public List<NinosTallaPesoDtoSync> EnvioNinoTallaPeso()
        {
            int vueltaActual = 0;
            List<NinosTallaPesoDtoSync> listNinosTallaPeso = new List<NinosTallaPesoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            prgBarSync.Maximum = DatosNinosTallaPeso.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                // Raw JSON strings of the latest reply; each request overwrites them and only the
                // helper call that follows reads them.
                string[] consNinosTallaPeso = null;

                NinosTallaPesoRows busNinosTallaPesoDto = new NinosTallaPesoRows();

                NinosTallaPesoRows busNinosTallaPesosDtoRecomposicion = new NinosTallaPesoRows();
                listExceptionSinc = new List<Exception>();
                foreach (NinosTallaPesoDtoSync ninTalPesDto in DatosNinosTallaPeso)
                {
                    if (busNinosTallaPesoDto.Count < 49)
                        busNinosTallaPesoDto.Add(ninTalPesDto);
                    else
                    {
                        try
                        {
                            busNinosTallaPesoDto.Add(ninTalPesDto);
                            // A deserialization failure inside the helper is not a WebException,
                            // so it skips the retry handler and ends the run through the outer
                            // catch.
                            consNinosTallaPeso = wService.SyncNinoTallaPeso(busNinosTallaPesoDto.Arreglo());
                            AgregaListaNinosTallaPeso(consNinosTallaPeso, listNinosTallaPeso);
                            busNinosTallaPesoDto = new NinosTallaPesoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (NinosTallaPesoDtoSync ninTalPesDtoErr in busNinosTallaPesoDto)
                                {
                                    try
                                    {
                                        busNinosTallaPesosDtoRecomposicion.Add(ninTalPesDtoErr);
                                        consNinosTallaPeso = wService.SyncNinoTallaPeso(busNinosTallaPesosDtoRecomposicion.Arreglo());
                                        AgregaListaNinosTallaPeso(consNinosTallaPeso, listNinosTallaPeso);
                                        busNinosTallaPesosDtoRecomposicion = new NinosTallaPesoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected measurement is identified by sCURPNino
                                            // and dFechaMedicion.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de Talla y Peso del Niño con CURP: " + ninTalPesDtoErr.sCURPNino + " FechaMedicion: " + ninTalPesDtoErr.dFechaMedicion.ToShortDateString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busNinosTallaPesosDtoRecomposicion = new NinosTallaPesoRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busNinosTallaPesoDto = new NinosTallaPesoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Measurements left after the last full batch.
                if (busNinosTallaPesoDto.Count != 0)
                {
                    consNinosTallaPeso = wService.SyncNinoTallaPeso(busNinosTallaPesoDto.Arreglo());
                    AgregaListaNinosTallaPeso(consNinosTallaPeso, listNinosTallaPeso);
                }
                prgBarSync.PerformStep();
                return listNinosTallaPeso;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosDiscapacidadNino through SyncDiscapacidadNino and returns the JSON replies
        /// deserialized into DiscapacidadNinoDtoSync objects, with the usual fifty-row batching and
        /// per-row fallback.
        /// </summary>
        public List<DiscapacidadNinoDtoSync> EnvioDiscapacidadNino()
        {
            int vueltaActual = 0;
            List<DiscapacidadNinoDtoSync> listDiscapacidadNino = new List<DiscapacidadNinoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of disability rows.
            prgBarSync.Maximum = DatosDiscapacidadNino.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consDiscapacidadNino = null;

                DiscapacidadNinoRows busDiscapacidadNinoDto = new DiscapacidadNinoRows();

                DiscapacidadNinoRows busDiscapacidadNinosDtoRecomposicion = new DiscapacidadNinoRows();
                listExceptionSinc = new List<Exception>();
                foreach (DiscapacidadNinoDtoSync disNinDto in DatosDiscapacidadNino)
                {
                    if (busDiscapacidadNinoDto.Count < 49)
                        busDiscapacidadNinoDto.Add(disNinDto);
                    else
                    {
                        try
                        {
                            busDiscapacidadNinoDto.Add(disNinDto);
                            consDiscapacidadNino = wService.SyncDiscapacidadNino(busDiscapacidadNinoDto.Arreglo());
                            AgregaListaDiscapacidadNino(consDiscapacidadNino, listDiscapacidadNino);
                            busDiscapacidadNinoDto = new DiscapacidadNinoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (DiscapacidadNinoDtoSync disNinDtoErr in busDiscapacidadNinoDto)
                                {
                                    try
                                    {
                                        busDiscapacidadNinosDtoRecomposicion.Add(disNinDtoErr);
                                        consDiscapacidadNino = wService.SyncDiscapacidadNino(busDiscapacidadNinosDtoRecomposicion.Arreglo());
                                        AgregaListaDiscapacidadNino(consDiscapacidadNino, listDiscapacidadNino);
                                        busDiscapacidadNinosDtoRecomposicion = new DiscapacidadNinoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected disability row is identified by
                                            // disability key, disability group key and child CURP.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de Discapacidad del Niño con CveDiscapacidad: " + disNinDtoErr.sCveDiscapacidad + " CveGrupoDiscapacidad: " + disNinDtoErr.sCveGrupoDiscapacidad + " CURP: " + disNinDtoErr.sCURPNino + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busDiscapacidadNinosDtoRecomposicion = new DiscapacidadNinoRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busDiscapacidadNinoDto = new DiscapacidadNinoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Disability rows left after the last full batch.
                if (busDiscapacidadNinoDto.Count != 0)
                {
                    consDiscapacidadNino = wService.SyncDiscapacidadNino(busDiscapacidadNinoDto.Arreglo());
                    AgregaListaDiscapacidadNino(consDiscapacidadNino, listDiscapacidadNino);
                }
                prgBarSync.PerformStep();
                return listDiscapacidadNino;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosJustificacion through SyncJustificacion and returns the replies deserialized
        /// into JustificacionDtoSync objects. It is the only JSON-reply sender whose helper uses
        /// Json.NET instead of JavaScriptSerializer.
        /// </summary>
        public List<JustificacionDtoSync> EnvioJustificacion()
        {
            int vueltaActual = 0;
            List<JustificacionDtoSync> listJustificacion = new List<JustificacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of absence justification rows.
            prgBarSync.Maximum = DatosJustificacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consJustificacion = null;

                JustificacionRows busJustificacionDto = new JustificacionRows();

                JustificacionRows busJustificacionsDtoRecomposicion = new JustificacionRows();
                listExceptionSinc = new List<Exception>();
                foreach (JustificacionDtoSync justDto in DatosJustificacion)
                {
                    if (busJustificacionDto.Count < 49)
                        busJustificacionDto.Add(justDto);
                    else
                    {
                        try
                        {
                            busJustificacionDto.Add(justDto);
                            consJustificacion = wService.SyncJustificacion(busJustificacionDto.Arreglo());
                            AgregaListaJustificacion(consJustificacion, listJustificacion);
                            busJustificacionDto = new JustificacionRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (JustificacionDtoSync justDtoErr in busJustificacionDto)
                                {
                                    try
                                    {
                                        busJustificacionsDtoRecomposicion.Add(justDtoErr);
                                        consJustificacion = wService.SyncJustificacion(busJustificacionsDtoRecomposicion.Arreglo());
                                        AgregaListaJustificacion(consJustificacion, listJustificacion);
                                        busJustificacionsDtoRecomposicion = new JustificacionRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected justification is identified by month of
                                            // entry, child CURP and date.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Justificación con MesIngreso: " + justDtoErr.sMesIngreso + " CURP: " + justDtoErr.sCURPNino + " Fecha: " + justDtoErr.dFecha.ToShortDateString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busJustificacionsDtoRecomposicion = new JustificacionRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busJustificacionDto = new JustificacionRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Justifications left after the last full batch.
                if (busJustificacionDto.Count != 0)
                {
                    consJustificacion = wService.SyncJustificacion(busJustificacionDto.Arreglo());
                    AgregaListaJustificacion(consJustificacion, listJustificacion);
                }
                prgBarSync.PerformStep();
                return listJustificacion;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosCartillaVacunacion through SyncCartillaVacunacion and returns the replies
        /// deserialized into CartillaVacunacionDtoSync objects, batching and retrying like the
        /// other senders.
        /// </summary>
        public List<CartillaVacunacionDtoSync> EnvioCartillaVacunacion()
        {
            int vueltaActual = 0;
            List<CartillaVacunacionDtoSync> listCartillaVacunacion = new List<CartillaVacunacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of vaccination card rows.
            prgBarSync.Maximum = DatosCartillaVacunacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consCartillaVacunacion = null;

                CartillaVacunacionRows busCartillaVacunacionDto = new CartillaVacunacionRows();

                CartillaVacunacionRows busCartillaVacunacionsDtoRecomposicion = new CartillaVacunacionRows();
                listExceptionSinc = new List<Exception>();
                foreach (CartillaVacunacionDtoSync cartDto in DatosCartillaVacunacion)
                {
                    if (busCartillaVacunacionDto.Count < 49)
                        busCartillaVacunacionDto.Add(cartDto);
                    else
                    {
                        try
                        {
                            busCartillaVacunacionDto.Add(cartDto);
                            consCartillaVacunacion = wService.SyncCartillaVacunacion(busCartillaVacunacionDto.Arreglo());
                            AgregaListaCartillaVacunacion(consCartillaVacunacion, listCartillaVacunacion);
                            busCartillaVacunacionDto = new CartillaVacunacionRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (CartillaVacunacionDtoSync cartDtoErr in busCartillaVacunacionDto)
                                {
                                    try
                                    {
                                        busCartillaVacunacionsDtoRecomposicion.Add(cartDtoErr);
                                        consCartillaVacunacion = wService.SyncCartillaVacunacion(busCartillaVacunacionsDtoRecomposicion.Arreglo());
                                        AgregaListaCartillaVacunacion(consCartillaVacunacion, listCartillaVacunacion);
                                        busCartillaVacunacionsDtoRecomposicion = new CartillaVacunacionRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected vaccination entry is identified by
                                            // child CURP, vaccine key and dose key.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Cartilla de Vacunación del menor con CURP: " + cartDtoErr.CURPNino + " CveVacuna: " + cartDtoErr.CveVacuna + " CveDosis: " + cartDtoErr.CveDosis + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busCartillaVacunacionsDtoRecomposicion = new CartillaVacunacionRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busCartillaVacunacionDto = new CartillaVacunacionRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Vaccination rows left after the last full batch.
                if (busCartillaVacunacionDto.Count != 0)
                {
                    consCartillaVacunacion = wService.SyncCartillaVacunacion(busCartillaVacunacionDto.Arreglo());
                    AgregaListaCartillaVacunacion(consCartillaVacunacion, listCartillaVacunacion);
                }
                prgBarSync.PerformStep();
                return listCartillaVacunacion;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosExamenMedico through SyncExamenMedico and returns the replies deserialized
        /// into ExamenMedicoDtoSync objects.
        /// </summary>
        public List<ExamenMedicoDtoSync> EnvioExamenMedico()
        {
            int vueltaActual = 0;
            List<ExamenMedicoDtoSync> listExamenMedico = new List<ExamenMedicoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of medical exam rows.
            prgBarSync.Maximum = DatosExamenMedico.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consExamenMedico = null;

                ExamenMedicoRows busExamenMedicoDto = new ExamenMedicoRows();

                ExamenMedicoRows busExamenMedicosDtoRecomposicion = new ExamenMedicoRows();
                listExceptionSinc = new List<Exception>();
                foreach (ExamenMedicoDtoSync exaDto in DatosExamenMedico)
                {
                    if (busExamenMedicoDto.Count < 49)
                        busExamenMedicoDto.Add(exaDto);
                    else
                    {
                        try
                        {
                            busExamenMedicoDto.Add(exaDto);
                            consExamenMedico = wService.SyncExamenMedico(busExamenMedicoDto.Arreglo());
                            AgregaListaExamenMedico(consExamenMedico, listExamenMedico);
                            busExamenMedicoDto = new ExamenMedicoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (ExamenMedicoDtoSync exaDtoErr in busExamenMedicoDto)
                                {
                                    try
                                    {
                                        busExamenMedicosDtoRecomposicion.Add(exaDtoErr);
                                        consExamenMedico = wService.SyncExamenMedico(busExamenMedicosDtoRecomposicion.Arreglo());
                                        AgregaListaExamenMedico(consExamenMedico, listExamenMedico);
                                        busExamenMedicosDtoRecomposicion = new ExamenMedicoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected exam is identified by CURPNino only, so
                                            // several exams of one child produce identical log
                                            // keys.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Examen Médico del menor con CURP : " + exaDtoErr.CURPNino + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busExamenMedicosDtoRecomposicion = new ExamenMedicoRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busExamenMedicoDto = new ExamenMedicoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Medical exams left after the last full batch.
                if (busExamenMedicoDto.Count != 0)
                {
                    consExamenMedico = wService.SyncExamenMedico(busExamenMedicoDto.Arreglo());
                    AgregaListaExamenMedico(consExamenMedico, listExamenMedico);
                }
                prgBarSync.PerformStep();
                return listExamenMedico;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosVersion through SyncVersion and returns the replies deserialized into
        /// VersionDtoSync objects, using fifty-row batches and the per-row fallback.
        /// </summary>
        public List<VersionDtoSync> EnvioVersion()
        {
            int vueltaActual = 0;
            List<VersionDtoSync> listVersion = new List<VersionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of version rows.
            prgBarSync.Maximum = DatosVersion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consVersion = null;

                VersionRows busVersionDto = new VersionRows();

                VersionRows busVersionsDtoRecomposicion = new VersionRows();
                listExceptionSinc = new List<Exception>();
                foreach (VersionDtoSync perDto in DatosVersion)
                {
                    if (busVersionDto.Count < 49)
                        busVersionDto.Add(perDto);
                    else
                    {
                        try
                        {
                            busVersionDto.Add(perDto);
                            consVersion = wService.SyncVersion(busVersionDto.Arreglo());
                            AgregaListaVersion(consVersion, listVersion);
                            busVersionDto = new VersionRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (VersionDtoSync perDtoError in busVersionDto)
                                {
                                    try
                                    {
                                        busVersionsDtoRecomposicion.Add(perDtoError);
                                        consVersion = wService.SyncVersion(busVersionsDtoRecomposicion.Arreglo());
                                        AgregaListaVersion(consVersion, listVersion);
                                        busVersionsDtoRecomposicion = new VersionRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected version row is identified by
                                            // sOIDVersion.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la Versión con OIDVersion : " + perDtoError.sOIDVersion + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busVersionsDtoRecomposicion = new VersionRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busVersionDto = new VersionRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Version rows left after the last full batch.
                if (busVersionDto.Count != 0)
                {
                    consVersion = wService.SyncVersion(busVersionDto.Arreglo());
                    AgregaListaVersion(consVersion, listVersion);
                }
                prgBarSync.PerformStep();
                return listVersion;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosBitacoraCambioTipoTutor through SyncBitacoraCambioTipoTutor and returns the
        /// replies deserialized into BitacoraCambioTipoTutorDtoSync objects.
        /// </summary>
        public List<BitacoraCambioTipoTutorDtoSync> EnvioBitacoraCambioTipoTutor()
        {
            int vueltaActual = 0;
            List<BitacoraCambioTipoTutorDtoSync> listBitacoraCambioTipoTutor = new List<BitacoraCambioTipoTutorDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of tutor type change log rows.
            prgBarSync.Maximum = DatosBitacoraCambioTipoTutor.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consBitacoraCambioTipoTutor = null;

                BitacoraCambioTipoTutorRows busBitacoraCambioTipoTutorDto = new BitacoraCambioTipoTutorRows();

                BitacoraCambioTipoTutorRows busBitacoraCambioTipoTutorsDtoRecomposicion = new BitacoraCambioTipoTutorRows();
                listExceptionSinc = new List<Exception>();
                foreach (BitacoraCambioTipoTutorDtoSync bitCamDto in DatosBitacoraCambioTipoTutor)
                {
                    if (busBitacoraCambioTipoTutorDto.Count < 49)
                        busBitacoraCambioTipoTutorDto.Add(bitCamDto);
                    else
                    {
                        try
                        {
                            busBitacoraCambioTipoTutorDto.Add(bitCamDto);
                            consBitacoraCambioTipoTutor = wService.SyncBitacoraCambioTipoTutor(busBitacoraCambioTipoTutorDto.Arreglo());
                            AgregaListaBitacoraCambioTipoTutor(consBitacoraCambioTipoTutor, listBitacoraCambioTipoTutor);
                            busBitacoraCambioTipoTutorDto = new BitacoraCambioTipoTutorRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (BitacoraCambioTipoTutorDtoSync bitCamDtoError in busBitacoraCambioTipoTutorDto)
                                {
                                    try
                                    {
                                        busBitacoraCambioTipoTutorsDtoRecomposicion.Add(bitCamDtoError);
                                        consBitacoraCambioTipoTutor = wService.SyncBitacoraCambioTipoTutor(busBitacoraCambioTipoTutorsDtoRecomposicion.Arreglo());
                                        AgregaListaBitacoraCambioTipoTutor(consBitacoraCambioTipoTutor, listBitacoraCambioTipoTutor);
                                        busBitacoraCambioTipoTutorsDtoRecomposicion = new BitacoraCambioTipoTutorRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected log row is identified by
                                            // iIdBitacoraCambioTipoTutor.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del BitacoraCambioTipoTutor con iIdBitacoraCambioTipoTutor: " + bitCamDtoError.iIdBitacoraCambioTipoTutor.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busBitacoraCambioTipoTutorsDtoRecomposicion = new BitacoraCambioTipoTutorRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busBitacoraCambioTipoTutorDto = new BitacoraCambioTipoTutorRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Log rows left after the last full batch.
                if (busBitacoraCambioTipoTutorDto.Count != 0)
                {
                    consBitacoraCambioTipoTutor = wService.SyncBitacoraCambioTipoTutor(busBitacoraCambioTipoTutorDto.Arreglo());
                    AgregaListaBitacoraCambioTipoTutor(consBitacoraCambioTipoTutor, listBitacoraCambioTipoTutor);
                }
                prgBarSync.PerformStep();
                return listBitacoraCambioTipoTutor;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosBitacoraCierre through SyncBitacoraCierre and returns the replies
        /// deserialized into BitacoraCierreDtoSync objects, with the usual batching and fallback.
        /// </summary>
        public List<BitacoraCierreDtoSync> EnvioBitacoraCierre()
        {
            int vueltaActual = 0;
            List<BitacoraCierreDtoSync> listBitacoraCierre = new List<BitacoraCierreDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of closing log rows.
            prgBarSync.Maximum = DatosBitacoraCierre.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consBitacoraCierre = null;

                BitacoraCierreRows busBitacoraCierreDto = new BitacoraCierreRows();

                BitacoraCierreRows busBitacoraCierresDtoRecomposicion = new BitacoraCierreRows();
                listExceptionSinc = new List<Exception>();
                foreach (BitacoraCierreDtoSync bitCierreDto in DatosBitacoraCierre)
                {
                    if (busBitacoraCierreDto.Count < 49)
                        busBitacoraCierreDto.Add(bitCierreDto);
                    else
                    {
                        try
                        {
                            busBitacoraCierreDto.Add(bitCierreDto);
                            consBitacoraCierre = wService.SyncBitacoraCierre(busBitacoraCierreDto.Arreglo());
                            AgregaListaBitacoraCierre(consBitacoraCierre, listBitacoraCierre);
                            busBitacoraCierreDto = new BitacoraCierreRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (BitacoraCierreDtoSync bitCierreDtoError in busBitacoraCierreDto)
                                {
                                    try
                                    {
                                        busBitacoraCierresDtoRecomposicion.Add(bitCierreDtoError);
                                        consBitacoraCierre = wService.SyncBitacoraCierre(busBitacoraCierresDtoRecomposicion.Arreglo());
                                        AgregaListaBitacoraCierre(consBitacoraCierre, listBitacoraCierre);
                                        busBitacoraCierresDtoRecomposicion = new BitacoraCierreRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by its Id property.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del BitacoraCierre con iIdBitacoraCierre: " + bitCierreDtoError.Id.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busBitacoraCierresDtoRecomposicion = new BitacoraCierreRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busBitacoraCierreDto = new BitacoraCierreRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Closing log rows left after the last full batch.
                if (busBitacoraCierreDto.Count != 0)
                {
                    consBitacoraCierre = wService.SyncBitacoraCierre(busBitacoraCierreDto.Arreglo());
                    AgregaListaBitacoraCierre(consBitacoraCierre, listBitacoraCierre);
                }
                prgBarSync.PerformStep();
                return listBitacoraCierre;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosBitacoraEnvios through SyncBitacoraEnvios and returns the replies
        /// deserialized into BitacoraEnviosDtoSync objects.
        /// </summary>
        public List<BitacoraEnviosDtoSync> EnvioBitacoraEnvios()
        {
            int vueltaActual = 0;
            List<BitacoraEnviosDtoSync> listBitacoraEnvios = new List<BitacoraEnviosDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of send log rows.
            prgBarSync.Maximum = DatosBitacoraEnvios.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consBitacoraEnvios = null;

                BitacoraEnviosRows busBitacoraEnviosDto = new BitacoraEnviosRows();

                BitacoraEnviosRows busBitacoraEnviossDtoRecomposicion = new BitacoraEnviosRows();
                listExceptionSinc = new List<Exception>();
                foreach (BitacoraEnviosDtoSync bitaEnvDto in DatosBitacoraEnvios)
                {
                    if (busBitacoraEnviosDto.Count < 49)
                        busBitacoraEnviosDto.Add(bitaEnvDto);
                    else
                    {
                        try
                        {
                            busBitacoraEnviosDto.Add(bitaEnvDto);
                            consBitacoraEnvios = wService.SyncBitacoraEnvios(busBitacoraEnviosDto.Arreglo());
                            AgregaListaBitacoraEnvios(consBitacoraEnvios, listBitacoraEnvios);
                            busBitacoraEnviosDto = new BitacoraEnviosRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (BitacoraEnviosDtoSync bitaEnvDtoError in busBitacoraEnviosDto)
                                {
                                    try
                                    {
                                        busBitacoraEnviossDtoRecomposicion.Add(bitaEnvDtoError);
                                        consBitacoraEnvios = wService.SyncBitacoraEnvios(busBitacoraEnviossDtoRecomposicion.Arreglo());
                                        AgregaListaBitacoraEnvios(consBitacoraEnvios, listBitacoraEnvios);
                                        busBitacoraEnviossDtoRecomposicion = new BitacoraEnviosRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by IdBitacora.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del BitacoraEnvios con iIdBitacoraEnvios: " + bitaEnvDtoError.IdBitacora.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busBitacoraEnviossDtoRecomposicion = new BitacoraEnviosRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busBitacoraEnviosDto = new BitacoraEnviosRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Send log rows left after the last full batch.
                if (busBitacoraEnviosDto.Count != 0)
                {
                    consBitacoraEnvios = wService.SyncBitacoraEnvios(busBitacoraEnviosDto.Arreglo());
                    AgregaListaBitacoraEnvios(consBitacoraEnvios, listBitacoraEnvios);
                }
                prgBarSync.PerformStep();
                return listBitacoraEnvios;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosCredenciales through SyncCredenciales and returns the replies deserialized
        /// into CredencialesDtoSync objects, with fifty-row batches and per-row resend after a
        /// protocol error.
        /// </summary>
        public List<CredencialesDtoSync> EnvioCredenciales()
        {
            int vueltaActual = 0;
            List<CredencialesDtoSync> listCredenciales = new List<CredencialesDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of credential rows.
            prgBarSync.Maximum = DatosCredenciales.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consCredenciales = null;

                CredencialesRows busCredencialesDto = new CredencialesRows();

                CredencialesRows busCredencialessDtoRecomposicion = new CredencialesRows();
                listExceptionSinc = new List<Exception>();
                foreach (CredencialesDtoSync crediDto in DatosCredenciales)
                {
                    if (busCredencialesDto.Count < 49)
                        busCredencialesDto.Add(crediDto);
                    else
                    {
                        try
                        {
                            busCredencialesDto.Add(crediDto);
                            consCredenciales = wService.SyncCredenciales(busCredencialesDto.Arreglo());
                            AgregaListaCredenciales(consCredenciales, listCredenciales);
                            busCredencialesDto = new CredencialesRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (CredencialesDtoSync crediDtoError in busCredencialesDto)
                                {
                                    try
                                    {
                                        busCredencialessDtoRecomposicion.Add(crediDtoError);
                                        consCredenciales = wService.SyncCredenciales(busCredencialessDtoRecomposicion.Arreglo());
                                        AgregaListaCredenciales(consCredenciales, listCredenciales);
                                        busCredencialessDtoRecomposicion = new CredencialesRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected credential is identified by
                                            // NumeroCredencial.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Credenciales con iIdCredenciales: " + crediDtoError.NumeroCredencial.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busCredencialessDtoRecomposicion = new CredencialesRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busCredencialesDto = new CredencialesRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Credentials left after the last full batch.
                if (busCredencialesDto.Count != 0)
                {
                    consCredenciales = wService.SyncCredenciales(busCredencialesDto.Arreglo());
                    AgregaListaCredenciales(consCredenciales, listCredenciales);
                }
                prgBarSync.PerformStep();
                return listCredenciales;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
      
        /// <summary>
        /// Sends DatosCredencialResponsable through SyncCredencialResponsable and returns the
        /// replies deserialized into CredencialResponsableDtoSync objects.
        /// </summary>
        public List<CredencialResponsableDtoSync> EnvioCredencialResponsable()
        {
            int vueltaActual = 0;
            List<CredencialResponsableDtoSync> listCredencialResponsable = new List<CredencialResponsableDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of responsible person credential rows.
            prgBarSync.Maximum = DatosCredencialResponsable.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consCredencialResponsable = null;

                CredencialResponsableRows busCredencialResponsableDto = new CredencialResponsableRows();

                CredencialResponsableRows busCredencialResponsablesDtoRecomposicion = new CredencialResponsableRows();
                listExceptionSinc = new List<Exception>();
                foreach (CredencialResponsableDtoSync credResDto in DatosCredencialResponsable)
                {
                    if (busCredencialResponsableDto.Count < 49)
                        busCredencialResponsableDto.Add(credResDto);
                    else
                    {
                        try
                        {
                            busCredencialResponsableDto.Add(credResDto);
                            consCredencialResponsable = wService.SyncCredencialResponsable(busCredencialResponsableDto.Arreglo());
                            AgregaListaCredencialResponsable(consCredencialResponsable, listCredencialResponsable);
                            busCredencialResponsableDto = new CredencialResponsableRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (CredencialResponsableDtoSync credResDtoError in busCredencialResponsableDto)
                                {
                                    try
                                    {
                                        busCredencialResponsablesDtoRecomposicion.Add(credResDtoError);
                                        consCredencialResponsable = wService.SyncCredencialResponsable(busCredencialResponsablesDtoRecomposicion.Arreglo());
                                        AgregaListaCredencialResponsable(consCredencialResponsable, listCredencialResponsable);
                                        busCredencialResponsablesDtoRecomposicion = new CredencialResponsableRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by Folio.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del CredencialResponsable con iIdCredencialResponsable: " + credResDtoError.Folio.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busCredencialResponsablesDtoRecomposicion = new CredencialResponsableRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busCredencialResponsableDto = new CredencialResponsableRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Rows left after the last full batch.
                if (busCredencialResponsableDto.Count != 0)
                {
                    consCredencialResponsable = wService.SyncCredencialResponsable(busCredencialResponsableDto.Arreglo());
                    AgregaListaCredencialResponsable(consCredencialResponsable, listCredencialResponsable);
                }
                prgBarSync.PerformStep();
                return listCredencialResponsable;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
                
        /// <summary>
        /// Sends DatosDocumentosNino through SyncDocumentosNino and returns the replies
        /// deserialized into DocumentosNinoDtoSync objects, batching and retrying like the other
        /// JSON-reply senders.
        /// </summary>
        public List<DocumentosNinoDtoSync> EnvioDocumentosNino()
        {
            int vueltaActual = 0;
            List<DocumentosNinoDtoSync> listDocumentosNino = new List<DocumentosNinoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of child document rows.
            prgBarSync.Maximum = DatosDocumentosNino.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consDocumentosNino = null;

                DocumentosNinoRows busDocumentosNinoDto = new DocumentosNinoRows();

                DocumentosNinoRows busDocumentosNinosDtoRecomposicion = new DocumentosNinoRows();
                listExceptionSinc = new List<Exception>();
                foreach (DocumentosNinoDtoSync docuNinDto in DatosDocumentosNino)
                {
                    if (busDocumentosNinoDto.Count < 49)
                        busDocumentosNinoDto.Add(docuNinDto);
                    else
                    {
                        try
                        {
                            busDocumentosNinoDto.Add(docuNinDto);
                            consDocumentosNino = wService.SyncDocumentosNino(busDocumentosNinoDto.Arreglo());
                            AgregaListaDocumentosNino(consDocumentosNino, listDocumentosNino);
                            busDocumentosNinoDto = new DocumentosNinoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (DocumentosNinoDtoSync docuNinDtoError in busDocumentosNinoDto)
                                {
                                    try
                                    {
                                        busDocumentosNinosDtoRecomposicion.Add(docuNinDtoError);
                                        consDocumentosNino = wService.SyncDocumentosNino(busDocumentosNinosDtoRecomposicion.Arreglo());
                                        AgregaListaDocumentosNino(consDocumentosNino, listDocumentosNino);
                                        busDocumentosNinosDtoRecomposicion = new DocumentosNinoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected document is identified by CveDocumento
                                            // only, without the child's key.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del DocumentosNino con iIdDocumentosNino: " + docuNinDtoError.CveDocumento + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busDocumentosNinosDtoRecomposicion = new DocumentosNinoRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busDocumentosNinoDto = new DocumentosNinoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Document rows left after the last full batch.
                if (busDocumentosNinoDto.Count != 0)
                {
                    consDocumentosNino = wService.SyncDocumentosNino(busDocumentosNinoDto.Arreglo());
                    AgregaListaDocumentosNino(consDocumentosNino, listDocumentosNino);
                }
                prgBarSync.PerformStep();
                return listDocumentosNino;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosDosis through SyncDosis and returns the replies deserialized into
        /// DosisDtoSync objects.
        /// </summary>
        public List<DosisDtoSync> EnvioDosis()
        {
            int vueltaActual = 0;
            List<DosisDtoSync> listDosis = new List<DosisDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of dose rows.
            prgBarSync.Maximum = DatosDosis.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consDosis = null;

                DosisRows busDosisDto = new DosisRows();

                DosisRows busDosissDtoRecomposicion = new DosisRows();
                listExceptionSinc = new List<Exception>();
                foreach (DosisDtoSync dosiDto in DatosDosis)
                {
                    if (busDosisDto.Count < 49)
                        busDosisDto.Add(dosiDto);
                    else
                    {
                        try
                        {
                            busDosisDto.Add(dosiDto);
                            consDosis = wService.SyncDosis(busDosisDto.Arreglo());
                            AgregaListaDosis(consDosis, listDosis);
                            busDosisDto = new DosisRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (DosisDtoSync dosiDtoError in busDosisDto)
                                {
                                    try
                                    {
                                        busDosissDtoRecomposicion.Add(dosiDtoError);
                                        consDosis = wService.SyncDosis(busDosissDtoRecomposicion.Arreglo());
                                        AgregaListaDosis(consDosis, listDosis);
                                        busDosissDtoRecomposicion = new DosisRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected dose is identified by CveDosis.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Dosis con iIdDosis: " + dosiDtoError.CveDosis + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busDosissDtoRecomposicion = new DosisRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busDosisDto = new DosisRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Dose rows left after the last full batch.
                if (busDosisDto.Count != 0)
                {
                    consDosis = wService.SyncDosis(busDosisDto.Arreglo());
                    AgregaListaDosis(consDosis, listDosis);
                }
                prgBarSync.PerformStep();
                return listDosis;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosGrupos through SyncGrupos and returns the replies deserialized into
        /// GruposDtoSync objects.
        /// </summary>
        public List<GruposDtoSync> EnvioGrupos()
        {
            int vueltaActual = 0;
            List<GruposDtoSync> listGrupos = new List<GruposDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of group rows.
            prgBarSync.Maximum = DatosGrupos.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consGrupos = null;

                GruposRows busGruposDto = new GruposRows();

                GruposRows busGrupossDtoRecomposicion = new GruposRows();
                listExceptionSinc = new List<Exception>();
                foreach (GruposDtoSync gruDto in DatosGrupos)
                {
                    if (busGruposDto.Count < 49)
                        busGruposDto.Add(gruDto);
                    else
                    {
                        try
                        {
                            busGruposDto.Add(gruDto);
                            consGrupos = wService.SyncGrupos(busGruposDto.Arreglo());
                            AgregaListaGrupos(consGrupos, listGrupos);
                            busGruposDto = new GruposRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (GruposDtoSync gruDtoError in busGruposDto)
                                {
                                    try
                                    {
                                        busGrupossDtoRecomposicion.Add(gruDtoError);
                                        consGrupos = wService.SyncGrupos(busGrupossDtoRecomposicion.Arreglo());
                                        AgregaListaGrupos(consGrupos, listGrupos);
                                        busGrupossDtoRecomposicion = new GruposRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected group is identified by IdGrupo.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Grupos con iIdGrupos: " + gruDtoError.IdGrupo + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busGrupossDtoRecomposicion = new GruposRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busGruposDto = new GruposRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Group rows left after the last full batch.
                if (busGruposDto.Count != 0)
                {
                    consGrupos = wService.SyncGrupos(busGruposDto.Arreglo());
                    AgregaListaGrupos(consGrupos, listGrupos);
                }
                prgBarSync.PerformStep();
                return listGrupos;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        
        /// <summary>
        /// Sends DatosSubdelegaciones through SyncSubdelegaciones and returns the replies
        /// deserialized into SubdelegacionesDtoSync objects.
        /// </summary>
        public List<SubdelegacionesDtoSync> EnvioSubdelegaciones()
        {
            int vueltaActual = 0;
            List<SubdelegacionesDtoSync> listSubdelegaciones = new List<SubdelegacionesDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of subdelegation rows.
            prgBarSync.Maximum = DatosSubdelegaciones.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consSubdelegaciones = null;

                SubdelegacionesRows busSubdelegacionesDto = new SubdelegacionesRows();

                SubdelegacionesRows busSubdelegacionessDtoRecomposicion = new SubdelegacionesRows();
                listExceptionSinc = new List<Exception>();
                foreach (SubdelegacionesDtoSync subDto in DatosSubdelegaciones)
                {
                    if (busSubdelegacionesDto.Count < 49)
                        busSubdelegacionesDto.Add(subDto);
                    else
                    {
                        try
                        {
                            busSubdelegacionesDto.Add(subDto);
                            consSubdelegaciones = wService.SyncSubdelegaciones(busSubdelegacionesDto.Arreglo());
                            AgregaListaSubdelegaciones(consSubdelegaciones, listSubdelegaciones);
                            busSubdelegacionesDto = new SubdelegacionesRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (SubdelegacionesDtoSync subDtoError in busSubdelegacionesDto)
                                {
                                    try
                                    {
                                        busSubdelegacionessDtoRecomposicion.Add(subDtoError);
                                        consSubdelegaciones = wService.SyncSubdelegaciones(busSubdelegacionessDtoRecomposicion.Arreglo());
                                        AgregaListaSubdelegaciones(consSubdelegaciones, listSubdelegaciones);
                                        busSubdelegacionessDtoRecomposicion = new SubdelegacionesRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected subdelegation is identified by
                                            // CveSubdelegacion.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Subdelegaciones con iIdSubdelegaciones: " + subDtoError.CveSubdelegacion + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busSubdelegacionessDtoRecomposicion = new SubdelegacionesRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busSubdelegacionesDto = new SubdelegacionesRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Subdelegation rows left after the last full batch.
                if (busSubdelegacionesDto.Count != 0)
                {
                    consSubdelegaciones = wService.SyncSubdelegaciones(busSubdelegacionesDto.Arreglo());
                    AgregaListaSubdelegaciones(consSubdelegaciones, listSubdelegaciones);
                }
                prgBarSync.PerformStep();
                return listSubdelegaciones;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosDictamenMedico through SyncDictamenMedico and returns the replies
        /// deserialized into DictamenMedicoDtoSync objects, with the usual batching and per-row
        /// fallback.
        /// </summary>
        public List<DictamenMedicoDtoSync> EnvioDictamenMedico()
        {
            int vueltaActual = 0;
            List<DictamenMedicoDtoSync> listDictamenMedico = new List<DictamenMedicoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of medical opinion rows.
            prgBarSync.Maximum = DatosDictamenMedico.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consDictamenMedico = null;

                DictamenMedicoRows busDictamenMedicoDto = new DictamenMedicoRows();

                DictamenMedicoRows busDictamenMedicossDtoRecomposicion = new DictamenMedicoRows();
                listExceptionSinc = new List<Exception>();
                foreach (DictamenMedicoDtoSync dicDto in DatosDictamenMedico)
                {
                    if (busDictamenMedicoDto.Count < 49)
                        busDictamenMedicoDto.Add(dicDto);
                    else
                    {
                        try
                        {
                            busDictamenMedicoDto.Add(dicDto);
                            consDictamenMedico = wService.SyncDictamenMedico(busDictamenMedicoDto.Arreglo());
                            AgregaListaDictamenMedico(consDictamenMedico, listDictamenMedico);
                            busDictamenMedicoDto = new DictamenMedicoRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (DictamenMedicoDtoSync dicDtoError in busDictamenMedicoDto)
                                {
                                    try
                                    {
                                        busDictamenMedicossDtoRecomposicion.Add(dicDtoError);
                                        consDictamenMedico = wService.SyncDictamenMedico(busDictamenMedicossDtoRecomposicion.Arreglo());
                                        AgregaListaDictamenMedico(consDictamenMedico, listDictamenMedico);
                                        busDictamenMedicossDtoRecomposicion = new DictamenMedicoRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected opinion is identified by the child's
                                            // CurpNino.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del DictamenMedico con iIdDictamenMedico: " + dicDtoError.CurpNino + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busDictamenMedicossDtoRecomposicion = new DictamenMedicoRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busDictamenMedicoDto = new DictamenMedicoRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Medical opinions left after the last full batch.
                if (busDictamenMedicoDto.Count != 0)
                {
                    consDictamenMedico = wService.SyncDictamenMedico(busDictamenMedicoDto.Arreglo());
                    AgregaListaDictamenMedico(consDictamenMedico, listDictamenMedico);
                }
                prgBarSync.PerformStep();
                return listDictamenMedico;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends every row of DatosCrearCuenta in one SyncCrearCuenta request and returns the
        /// replies deserialized into CrearCuentaDtoSync objects. There is no batching, no per-row
        /// retry and no progress bar update. A protocol error is logged, stored in
        /// listExceptionSinc and answered with null; other web errors are rethrown, and non-web
        /// exceptions are not caught at all.
        /// </summary>
        public List<CrearCuentaDtoSync> EnvioUsurioCuenta()
        {
            List<CrearCuentaDtoSync> listDatosCrearCuenta = new List<CrearCuentaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;

            try
            {
                string[] consResultado = null;

                CrearCuentaRows busCrearCuentaDto = new CrearCuentaRows();

                CrearCuentaRows busDatosCrearCuentasDtoRecomposicion = new CrearCuentaRows();
                // Reset before sending, so after a protocol error this list holds exactly that one
                // exception.
                listExceptionSinc = new List<Exception>();
                // All rows are copied into one collection regardless of count; example: 120
                // accounts make a single request of 120.
                foreach (CrearCuentaDtoSync crearCuentaDto in DatosCrearCuenta)
                {
                    busCrearCuentaDto.Add(crearCuentaDto);
                }

                // An empty DatosCrearCuenta skips the request and yields an empty list rather than
                // null.
                if (busCrearCuentaDto.Count != 0)
                {
                    consResultado = wService.SyncCrearCuenta(busCrearCuentaDto.Arreglo());
                    AgregaListaDatosCrearCuenta(consResultado, listDatosCrearCuenta);

                }

                return listDatosCrearCuenta;
            }
            catch (WebException wex)
            {
                // Only the single request can fail here, so a protocol error rejects all accounts
                // together; nothing identifies which row caused it.
                if (wex.Status == WebExceptionStatus.ProtocolError)
                {
                    BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información de la creacion de usuario de una directora Error: " + wex.Message);
                    listExceptionSinc.Add(wex);
                }
                else
                    throw wex;
                // Reached only after a protocol error has been logged and stored; callers get null
                // instead of a list, which tells a rejected request apart from an empty one.
                return null;
            }
        }

        /// <summary>
        /// Sends DatosPersonalDatosAcademicos through SyncPersonalDatosAcademicos and returns the
        /// replies deserialized into PersonalDatosAcademicosDtoSync objects, with fifty-row batches
        /// and per-row resend after a protocol error.
        /// </summary>
        public List<PersonalDatosAcademicosDtoSync> EnvioPersonalDatosAcademicos()
        {
            int vueltaActual = 0;
            List<PersonalDatosAcademicosDtoSync> listPersonalDatosAcademicos = new List<PersonalDatosAcademicosDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of academic record rows.
            prgBarSync.Maximum = DatosPersonalDatosAcademicos.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPersonalDatosAcademicos = null;

                PersonalDatosAcademicosRows busPersonalDatosAcademicosDto = new PersonalDatosAcademicosRows();
                PersonalDatosAcademicosRows busPersonalDatosAcademicosDtoRecomposicion = new PersonalDatosAcademicosRows();
                listExceptionSinc = new List<Exception>();

                foreach (PersonalDatosAcademicosDtoSync perDatAcaDTO in DatosPersonalDatosAcademicos)
                {
                    if (busPersonalDatosAcademicosDto.Count < 49)
                        busPersonalDatosAcademicosDto.Add(perDatAcaDTO);
                    else
                    {
                        try
                        {
                            busPersonalDatosAcademicosDto.Add(perDatAcaDTO);
                            consPersonalDatosAcademicos = wService.SyncPersonalDatosAcademicos(busPersonalDatosAcademicosDto.Arreglo());
                            AgregaListaPersonalDatosAcademicos(consPersonalDatosAcademicos, listPersonalDatosAcademicos);
                            busPersonalDatosAcademicosDto = new PersonalDatosAcademicosRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonalDatosAcademicosDtoSync perDatAcaDTOErr in busPersonalDatosAcademicosDto)
                                {
                                    try
                                    {
                                        busPersonalDatosAcademicosDtoRecomposicion.Add(perDatAcaDTOErr);
                                        consPersonalDatosAcademicos = wService.SyncPersonalDatosAcademicos(busPersonalDatosAcademicosDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalDatosAcademicos(consPersonalDatosAcademicos, listPersonalDatosAcademicos);
                                        busPersonalDatosAcademicosDtoRecomposicion = new PersonalDatosAcademicosRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected academic record is identified by
                                            // CveDatoAcademico.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del PersonalDatosAcademicos con iIdPersonalDatosAcademicos: " + perDatAcaDTOErr.CveDatoAcademico.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalDatosAcademicosDtoRecomposicion = new PersonalDatosAcademicosRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }

                                busPersonalDatosAcademicosDto = new PersonalDatosAcademicosRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Academic records left after the last full batch.
                if (busPersonalDatosAcademicosDto.Count != 0)
                {
                    consPersonalDatosAcademicos = wService.SyncPersonalDatosAcademicos(busPersonalDatosAcademicosDto.Arreglo());
                    AgregaListaPersonalDatosAcademicos(consPersonalDatosAcademicos, listPersonalDatosAcademicos);
                }
                prgBarSync.PerformStep();
                return listPersonalDatosAcademicos;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonalDatosComplementa through SyncPersonalDatosComplementa and returns the
        /// replies deserialized into PersonalDatosComplementaDtoSync objects.
        /// </summary>
        public List<PersonalDatosComplementaDtoSync> EnvioPersonalDatosComplementa()
        {
            int vueltaActual = 0;
            List<PersonalDatosComplementaDtoSync> listPersonalDatosComplementa = new List<PersonalDatosComplementaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of complementary data rows.
            prgBarSync.Maximum = DatosPersonalDatosComplementa.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPersonalDatosComplementa = null;

                PersonalDatosComplementaRows busPersonalDatosComplementaDto = new PersonalDatosComplementaRows();

                PersonalDatosComplementaRows busPersonalDatosComplementasDtoRecomposicion = new PersonalDatosComplementaRows();
                listExceptionSinc = new List<Exception>();
                foreach (PersonalDatosComplementaDtoSync perDatCompDto in DatosPersonalDatosComplementa)
                {
                    if (busPersonalDatosComplementaDto.Count < 49)
                        busPersonalDatosComplementaDto.Add(perDatCompDto);
                    else
                    {
                        try
                        {
                            busPersonalDatosComplementaDto.Add(perDatCompDto);
                            consPersonalDatosComplementa = wService.SyncPersonalDatosComplementa(busPersonalDatosComplementaDto.Arreglo());
                            AgregaListaPersonalDatosComplementa(consPersonalDatosComplementa, listPersonalDatosComplementa);
                            busPersonalDatosComplementaDto = new PersonalDatosComplementaRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonalDatosComplementaDtoSync perDatCompDtoErr in busPersonalDatosComplementaDto)
                                {
                                    try
                                    {
                                        busPersonalDatosComplementasDtoRecomposicion.Add(perDatCompDtoErr);
                                        consPersonalDatosComplementa = wService.SyncPersonalDatosComplementa(busPersonalDatosComplementasDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalDatosComplementa(consPersonalDatosComplementa, listPersonalDatosComplementa);
                                        busPersonalDatosComplementasDtoRecomposicion = new PersonalDatosComplementaRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by
                                            // CveDatoComplementario.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del PersonalDatosComplementa con iIdPersonalDatosComplementa: " + perDatCompDtoErr.CveDatoComplementario.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalDatosComplementasDtoRecomposicion = new PersonalDatosComplementaRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPersonalDatosComplementaDto = new PersonalDatosComplementaRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Complementary data rows left after the last full batch.
                if (busPersonalDatosComplementaDto.Count != 0)
                {
                    consPersonalDatosComplementa = wService.SyncPersonalDatosComplementa(busPersonalDatosComplementaDto.Arreglo());
                    AgregaListaPersonalDatosComplementa(consPersonalDatosComplementa, listPersonalDatosComplementa);
                }
                prgBarSync.PerformStep();
                return listPersonalDatosComplementa;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonalExperienciaProf through SyncPersonalExperienciaProf and returns the
        /// replies deserialized into PersonalExperienciaProfDtoSync objects.
        /// </summary>
        public List<PersonalExperienciaProfDtoSync> EnvioPersonalExperienciaProf()
        {
            int vueltaActual = 0;
            List<PersonalExperienciaProfDtoSync> listPersonalExperienciaProf = new List<PersonalExperienciaProfDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of professional experience rows.
            prgBarSync.Maximum = DatosPersonalExperienciaProf.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPersonalExperienciaProf = null;

                PersonalExperienciaProfRows busPersonalExperienciaProfDto = new PersonalExperienciaProfRows();

                PersonalExperienciaProfRows busPersonalExperienciaProfsDtoRecomposicion = new PersonalExperienciaProfRows();
                listExceptionSinc = new List<Exception>();
                foreach (PersonalExperienciaProfDtoSync perExpPDTO in DatosPersonalExperienciaProf)
                {
                    if (busPersonalExperienciaProfDto.Count < 49)
                        busPersonalExperienciaProfDto.Add(perExpPDTO);
                    else
                    {
                        try
                        {
                            busPersonalExperienciaProfDto.Add(perExpPDTO);
                            consPersonalExperienciaProf = wService.SyncPersonalExperienciaProf(busPersonalExperienciaProfDto.Arreglo());
                            AgregaListaPersonalExperienciaProf(consPersonalExperienciaProf, listPersonalExperienciaProf);
                            busPersonalExperienciaProfDto = new PersonalExperienciaProfRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonalExperienciaProfDtoSync perExpPDTOErr in busPersonalExperienciaProfDto)
                                {
                                    try
                                    {
                                        busPersonalExperienciaProfsDtoRecomposicion.Add(perExpPDTOErr);
                                        consPersonalExperienciaProf = wService.SyncPersonalExperienciaProf(busPersonalExperienciaProfsDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalExperienciaProf(consPersonalExperienciaProf, listPersonalExperienciaProf);
                                        busPersonalExperienciaProfsDtoRecomposicion = new PersonalExperienciaProfRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by
                                            // CveExperienciaProfesional.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del PersonalExperienciaProf con iIdPersonalExperienciaProf: " + perExpPDTOErr.CveExperienciaProfesional.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalExperienciaProfsDtoRecomposicion = new PersonalExperienciaProfRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }

                                busPersonalExperienciaProfDto = new PersonalExperienciaProfRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Experience rows left after the last full batch.
                if (busPersonalExperienciaProfDto.Count != 0)
                {
                    consPersonalExperienciaProf = wService.SyncPersonalExperienciaProf(busPersonalExperienciaProfDto.Arreglo());
                    AgregaListaPersonalExperienciaProf(consPersonalExperienciaProf, listPersonalExperienciaProf);
                }
                prgBarSync.PerformStep();
                return listPersonalExperienciaProf;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPersonalIdiomas through SyncPersonalIdiomas and returns the replies
        /// deserialized into PersonalIdiomasDtoSync objects, with the usual batching and fallback.
        /// </summary>
        public List<PersonalIdiomasDtoSync> EnvioPersonalIdiomas()
        {
            int vueltaActual = 0;
            List<PersonalIdiomasDtoSync> listPersonalIdiomas = new List<PersonalIdiomasDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of language rows.
            prgBarSync.Maximum = DatosPersonalIdiomas.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPersonalIdiomas = null;

                PersonalIdiomasRows busPersonalIdiomasDto = new PersonalIdiomasRows();

                PersonalIdiomasRows busPersonalIdiomassDtoRecomposicion = new PersonalIdiomasRows();
                listExceptionSinc = new List<Exception>();
                foreach (PersonalIdiomasDtoSync perIdiDTO in DatosPersonalIdiomas)
                {
                    if (busPersonalIdiomasDto.Count < 49)
                        busPersonalIdiomasDto.Add(perIdiDTO);
                    else
                    {
                        try
                        {
                            busPersonalIdiomasDto.Add(perIdiDTO);
                            consPersonalIdiomas = wService.SyncPersonalIdiomas(busPersonalIdiomasDto.Arreglo());
                            AgregaListaPersonalIdiomas(consPersonalIdiomas, listPersonalIdiomas);
                            busPersonalIdiomasDto = new PersonalIdiomasRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (PersonalIdiomasDtoSync perIdiDTOErr in busPersonalIdiomasDto)
                                {
                                    try
                                    {
                                        busPersonalIdiomassDtoRecomposicion.Add(perIdiDTOErr);
                                        consPersonalIdiomas = wService.SyncPersonalIdiomas(busPersonalIdiomassDtoRecomposicion.Arreglo());
                                        AgregaListaPersonalIdiomas(consPersonalIdiomas, listPersonalIdiomas);
                                        busPersonalIdiomassDtoRecomposicion = new PersonalIdiomasRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected row is identified by
                                            // CvePersonalIdiomas.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del PersonalIdiomas con iIdPersonalIdiomas: " + perIdiDTOErr.CvePersonalIdiomas.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPersonalIdiomassDtoRecomposicion = new PersonalIdiomasRows();

                                        }
                                        else
                                            throw wex2;

                                    }
                                }

                                busPersonalIdiomasDto = new PersonalIdiomasRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Language rows left after the last full batch.
                if (busPersonalIdiomasDto.Count != 0)
                {
                    consPersonalIdiomas = wService.SyncPersonalIdiomas(busPersonalIdiomasDto.Arreglo());
                    AgregaListaPersonalIdiomas(consPersonalIdiomas, listPersonalIdiomas);
                }
                prgBarSync.PerformStep();
                return listPersonalIdiomas;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Appends each returned row to the caller's list in server order. The array must not be
        /// null, since Length is read directly; an empty array adds nothing. The copy helpers up to
        /// AgregaListaAsistenciaPersonaAut work the same way for their own proxy types.
        /// </summary>
        public void AgregaListaConteoTablas(ConteoTablasDto[] listResultDto, List<wsBeldetorSyncSmartClient.ConteoTablasDto> listConteoTablas)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listConteoTablas.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioAsegurados for both batch and single-row replies, so one list gathers both.
        /// </summary>
        public void AgregaListaAsegurados(wsBeldetorSyncSmartClient.AseguradoDto[] listResultDto, List<wsBeldetorSyncSmartClient.AseguradoDto> listAsegurados)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listAsegurados.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioPersonal; elements are added as they are, with no conversion.
        /// </summary>
        public void AgregaListaPersonal(wsBeldetorSyncSmartClient.PersonalDto[] listResultDto, List<wsBeldetorSyncSmartClient.PersonalDto> listPersonal)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonal.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioPersonalIngreso.
        /// </summary>
        public void AgregaListaPersonalIngreso(wsBeldetorSyncSmartClient.PersonalIngresoDto[] listResultDto, List<wsBeldetorSyncSmartClient.PersonalIngresoDto> listPersonalIngreso)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalIngreso.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioPersonalBaja.
        /// </summary>
        public void AgregaListaPersonalBaja(wsBeldetorSyncSmartClient.PersonalBajaDto[] listResultDto, List<wsBeldetorSyncSmartClient.PersonalBajaDto> listPersonalBaja)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalBaja.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioPersonalSala.
        /// </summary>
        public void AgregaListaPersonalSala(wsBeldetorSyncSmartClient.PersonalSalaDto[] listResultDto, List<wsBeldetorSyncSmartClient.PersonalSalaDto> listPersonalSala)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalSala.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioIndicadorPersonal.
        /// </summary>
        public void AgregaListaIndicadorPersonal(wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto[] listResultDto, List<wsBeldetorSyncSmartClient.IndicadorPersonalSyncDto> listIndicadorPersonal)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listIndicadorPersonal.Add(listResultDto[i]);
            }
        }
               
        /// <summary>
        /// Used by EnvioNinos.
        /// </summary>
        public void AgregaListaNinos(wsBeldetorSyncSmartClient.NinoDto[] listResultDto, List<wsBeldetorSyncSmartClient.NinoDto> listNinos)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listNinos.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioSalasNino.
        /// </summary>
        public void AgregaListaSalaNino(wsBeldetorSyncSmartClient.SalaNinoDto[] listResultDto, List<wsBeldetorSyncSmartClient.SalaNinoDto> listSalaNino)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listSalaNino.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioAsistencias.
        /// </summary>
        public void AgregaListaAsistencia(wsBeldetorSyncSmartClient.AsistenciaDto[] listResultDto, List<wsBeldetorSyncSmartClient.AsistenciaDto> listAsistencia)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listAsistencia.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioSolicitudes.
        /// </summary>
        public void AgregaListaSolicitud(wsBeldetorSyncSmartClient.SolicitudDto[] listResultDto, List<wsBeldetorSyncSmartClient.SolicitudDto> listSolicitud)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listSolicitud.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioBaja.
        /// </summary>
        public void AgregaListaBaja(wsBeldetorSyncSmartClient.BajaDto[] listResultDto, List<wsBeldetorSyncSmartClient.BajaDto> listBaja)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listBaja.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioEmpresaAsegurado.
        /// </summary>
        public void AgregaListaEmpresaAsegurado(wsBeldetorSyncSmartClient.EmpresaAseguradoDto[] listResultDto, List<wsBeldetorSyncSmartClient.EmpresaAseguradoDto> listEmpresaAsegurado)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEmpresaAsegurado.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioPersonasAutorizadas.
        /// </summary>
        public void AgregaListaPersonaAutorizada(wsBeldetorSyncSmartClient.PersonaAutorizadaDto[] listResultDto, List<wsBeldetorSyncSmartClient.PersonaAutorizadaDto> listPersonaAutorizada)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonaAutorizada.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioEvDProgramacionNinoExamen.
        /// </summary>
        public void AgregaListaEvDProgramacionNinoExamen(wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto[] listResultDto, List<wsBeldetorSyncSmartClient.EvDProgramacionNinoExamenDto> listEvDProgramacionNinoExamen)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEvDProgramacionNinoExamen.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioEvDRespuestaExamen.
        /// </summary>
        public void AgregaListaEvDRespuestaExamen(wsBeldetorSyncSmartClient.EvDRespuestaExamenDto[] listResultDto, List<wsBeldetorSyncSmartClient.EvDRespuestaExamenDto> listEvDRespuestaExamen)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEvDRespuestaExamen.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioNinoResponsable.
        /// </summary>
        public void AgregaListaNinoResponsable(wsBeldetorSyncSmartClient.NinoResponsableDto[] listResultDto, List<wsBeldetorSyncSmartClient.NinoResponsableDto> listNinoResponsable)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listNinoResponsable.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Used by EnvioAsistenciasPersonasAut.
        /// </summary>
        public void AgregaListaAsistenciaPersonaAut(wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto[] listResultDto, List<wsBeldetorSyncSmartClient.AsistenciaPersonaAutDto> listAsistenciaPersonaAut)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listAsistenciaPersonaAut.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Each element is the JSON text of one object; a new JavaScriptSerializer deserializes it
        /// into NinosTallaPesoDtoSync and the result is appended in reply order. A malformed string
        /// throws from Deserialize, and since the calling Envio loop only handles WebException,
        /// that ends the run. The JSON helpers that follow work the same way for their own types.
        /// </summary>
        public void AgregaListaNinosTallaPeso(string[] listResultDto, List<NinosTallaPesoDtoSync> listNinosTallaPeso)
        {
            var js = new JavaScriptSerializer();
            // One object per string; example: a reply of fifty strings adds fifty objects, an
            // empty reply adds none.
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listNinosTallaPeso.Add(js.Deserialize<NinosTallaPesoDtoSync>(listResultDto[i]));
            }
        }
        
        /// <summary>
        /// Used by EnvioDiscapacidadNino.
        /// </summary>
        public void AgregaListaDiscapacidadNino(string[] listResultDto, List<DiscapacidadNinoDtoSync> listDiscapacidadNino)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listDiscapacidadNino.Add(js.Deserialize<DiscapacidadNinoDtoSync>(listResultDto[i]));
            }
        }
        
        /// <summary>
        /// Uses Json.NET's JsonConvert instead of JavaScriptSerializer, so date formats and
        /// property matching for this table follow Json.NET's rules rather than those used for the
        /// other JSON replies.
        /// </summary>
        public void AgregaListaJustificacion(string[] listResultDto, List<JustificacionDtoSync> listJustificacion)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listJustificacion.Add(JsonConvert.DeserializeObject<JustificacionDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioCartillaVacunacion.
        /// </summary>
        public void AgregaListaCartillaVacunacion(string[] listResultDto, List<CartillaVacunacionDtoSync> listCartillaVacunacion)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listCartillaVacunacion.Add(js.Deserialize<CartillaVacunacionDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioExamenMedico.
        /// </summary>
        public void AgregaListaExamenMedico(string[] listResultDto, List<ExamenMedicoDtoSync> listExamenMedico)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listExamenMedico.Add(js.Deserialize<ExamenMedicoDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioVersion.
        /// </summary>
        public void AgregaListaVersion(string[] listResultDto, List<VersionDtoSync> listVersion)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listVersion.Add(js.Deserialize<VersionDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioBitacoraCambioTipoTutor.
        /// </summary>
        public void AgregaListaBitacoraCambioTipoTutor(string[] listResultDto, List<BitacoraCambioTipoTutorDtoSync> listBitacoraCambioTipoTutor)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listBitacoraCambioTipoTutor.Add(js.Deserialize<BitacoraCambioTipoTutorDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioBitacoraCierre.
        /// </summary>
        public void AgregaListaBitacoraCierre(string[] listResultDto, List<BitacoraCierreDtoSync> listBitacoraCierre)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listBitacoraCierre.Add(js.Deserialize<BitacoraCierreDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioBitacoraEnvios.
        /// </summary>
        public void AgregaListaBitacoraEnvios(string[] listResultDto, List<BitacoraEnviosDtoSync> listBitacoraEnvios)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listBitacoraEnvios.Add(js.Deserialize<BitacoraEnviosDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioCredenciales.
        /// </summary>
        public void AgregaListaCredenciales(string[] listResultDto, List<CredencialesDtoSync> listCredenciales)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listCredenciales.Add(js.Deserialize<CredencialesDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioCredencialResponsable.
        /// </summary>
        public void AgregaListaCredencialResponsable(string[] listResultDto, List<CredencialResponsableDtoSync> listCredencialResponsable)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listCredencialResponsable.Add(js.Deserialize<CredencialResponsableDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioDocumentosNino.
        /// </summary>
        public void AgregaListaDocumentosNino(string[] listResultDto, List<DocumentosNinoDtoSync> listDocumentosNino)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listDocumentosNino.Add(js.Deserialize<DocumentosNinoDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioDosis.
        /// </summary>
        public void AgregaListaDosis(string[] listResultDto, List<DosisDtoSync> listDosis)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listDosis.Add(js.Deserialize<DosisDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioGrupos.
        /// </summary>
        public void AgregaListaGrupos(string[] listResultDto, List<GruposDtoSync> listGrupos)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listGrupos.Add(js.Deserialize<GruposDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioSubdelegaciones.
        /// </summary>
        public void AgregaListaSubdelegaciones(string[] listResultDto, List<SubdelegacionesDtoSync> listSubdelegaciones)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listSubdelegaciones.Add(js.Deserialize<SubdelegacionesDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioDictamenMedico.
        /// </summary>
        public void AgregaListaDictamenMedico(string[] listResultDto, List<DictamenMedicoDtoSync> listDictamenMedico)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listDictamenMedico.Add(js.Deserialize<DictamenMedicoDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioUsurioCuenta for its single reply.
        /// </summary>
        public void AgregaListaDatosCrearCuenta(string[] listResultDto, List<CrearCuentaDtoSync> listDatosCrearCuenta)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listDatosCrearCuenta.Add(js.Deserialize<CrearCuentaDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPersonalDatosAcademicos.
        /// </summary>
        public void AgregaListaPersonalDatosAcademicos(string[] listResultDto, List<PersonalDatosAcademicosDtoSync> listPersonalDatosAcademicos)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalDatosAcademicos.Add(js.Deserialize<PersonalDatosAcademicosDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPersonalDatosComplementa.
        /// </summary>
        public void AgregaListaPersonalDatosComplementa(string[] listResultDto, List<PersonalDatosComplementaDtoSync> listPersonalDatosComplementa)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalDatosComplementa.Add(js.Deserialize<PersonalDatosComplementaDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPersonalExperienciaProf.
        /// </summary>
        public void AgregaListaPersonalExperienciaProf(string[] listResultDto, List<PersonalExperienciaProfDtoSync> listPersonalExperienciaProf)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalExperienciaProf.Add(js.Deserialize<PersonalExperienciaProfDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPersonalIdiomas.
        /// </summary>
        public void AgregaListaPersonalIdiomas(string[] listResultDto, List<PersonalIdiomasDtoSync> listPersonalIdiomas)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalIdiomas.Add(js.Deserialize<PersonalIdiomasDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Row collections for the Pca tables, with their public properties just below; each is the
        /// source read by the matching EnvioPca method for both its bar maximum and its batches.
        /// </summary>
        private Pca_ConcentradoRacionesRows datosPca_ConcentradoRaciones = new Pca_ConcentradoRacionesRows();

        private Pca_CensoRows datosPca_Censo = new Pca_CensoRows();

        private Pca_Censo_DetalleRows datosPca_Censo_Detalle = new Pca_Censo_DetalleRows();

        private Pca_CatProveedorRows datosPca_CatProveedor = new Pca_CatProveedorRows();

        private Pca_OrdenCompraRows datosPca_OrdenCompra = new Pca_OrdenCompraRows();

        private Pca_OrdenCompra_DetalleRows datosPca_OrdenCompra_Detalle = new Pca_OrdenCompra_DetalleRows();

        private Pca_MinutaDesarrolladaRows datosPca_MinutaDesarrollada = new Pca_MinutaDesarrolladaRows();

        private Pca_MinutaDesarrollada_DetalleRows datosPca_MinutaDesarrollada_Detalle = new Pca_MinutaDesarrollada_DetalleRows();

        private Pca_IntercambioTiempoAlimentacionRows datosPca_IntercambioTiempoAlimentacion = new Pca_IntercambioTiempoAlimentacionRows();

        private Pca_ControlFrutasMinutaDesarrolladaRows datosPca_ControlFrutasMinutaDesarrollada = new Pca_ControlFrutasMinutaDesarrolladaRows();

        private Pca_StockAlimentos_DetalleRows datosPca_StockAlimentos_Detalle = new Pca_StockAlimentos_DetalleRows();

        private Pca_MovimientosStockRows datosPca_MovimientosStock = new Pca_MovimientosStockRows();
        /// <summary>
        /// Like the earlier Datos properties, the setter swaps the whole collection, which should
        /// be done before the matching EnvioPca call rather than during it.
        /// </summary>
        public Pca_ConcentradoRacionesRows DatosPca_ConcentradoRaciones
        {
            get { return datosPca_ConcentradoRaciones; }
            set { datosPca_ConcentradoRaciones = value; }
        }
        public Pca_CensoRows DatosPca_Censo
        {
            get { return datosPca_Censo; }
            set { datosPca_Censo = value; }
        }
        public Pca_Censo_DetalleRows DatosPca_Censo_Detalle
        {
            get { return datosPca_Censo_Detalle; }
            set { datosPca_Censo_Detalle = value; }
        }
        public Pca_CatProveedorRows DatosPca_CatProveedor
        {
            get { return datosPca_CatProveedor; }
            set { datosPca_CatProveedor = value; }
        }
        public Pca_OrdenCompraRows DatosPca_OrdenCompra
        {
            get { return datosPca_OrdenCompra; }
            set { datosPca_OrdenCompra = value; }
        }
        public Pca_OrdenCompra_DetalleRows DatosPca_OrdenCompra_Detalle
        {
            get { return datosPca_OrdenCompra_Detalle; }
            set { datosPca_OrdenCompra_Detalle = value; }
        }
        public Pca_MinutaDesarrolladaRows DatosPca_MinutaDesarrollada
        {
            get { return datosPca_MinutaDesarrollada; }
            set { datosPca_MinutaDesarrollada = value; }
        }
        public Pca_MinutaDesarrollada_DetalleRows DatosPca_MinutaDesarrollada_Detalle
        {
            get { return datosPca_MinutaDesarrollada_Detalle; }
            set { datosPca_MinutaDesarrollada_Detalle = value; }
        }
        public Pca_IntercambioTiempoAlimentacionRows DatosPca_IntercambioTiempoAlimentacion
        {
            get { return datosPca_IntercambioTiempoAlimentacion; }
            set { datosPca_IntercambioTiempoAlimentacion = value; }
        }
        public Pca_ControlFrutasMinutaDesarrolladaRows DatosPca_ControlFrutasMinutaDesarrollada
        {
            get { return datosPca_ControlFrutasMinutaDesarrollada; }
            set { datosPca_ControlFrutasMinutaDesarrollada = value; }
        }
        public Pca_StockAlimentos_DetalleRows DatosPca_StockAlimentos_Detalle
        {
            get { return datosPca_StockAlimentos_Detalle; }
            set { datosPca_StockAlimentos_Detalle = value; }
        }
        public Pca_MovimientosStockRows DatosPca_MovimientosStock
        {
            get { return datosPca_MovimientosStock; }
            set { datosPca_MovimientosStock = value; }
        }

        /// <summary>
        /// Used by EnvioPca_ConcentradoRaciones; the Pca helpers below deserialize each reply
        /// string with JavaScriptSerializer into their own DtoSync type, in reply order.
        /// </summary>
        public void AgregaListaPca_ConcentradoRaciones(string[] listResultDto, List<Pca_ConcentradoRacionesDtoSync> listPca_ConcentradoRaciones)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_ConcentradoRaciones.Add(js.Deserialize<Pca_ConcentradoRacionesDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_Censo.
        /// </summary>
        public void AgregaListaPca_Censo(string[] listResultDto, List<Pca_CensoDtoSync> listPca_Censo)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_Censo.Add(js.Deserialize<Pca_CensoDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_Censo_Detalle.
        /// </summary>
        public void AgregaListaPca_Censo_Detalle(string[] listResultDto, List<Pca_Censo_DetalleDtoSync> listPca_Censo_Detalle)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_Censo_Detalle.Add(js.Deserialize<Pca_Censo_DetalleDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_CatProveedor, for batch and single-row replies alike.
        /// </summary>
        public void AgregaListaPca_CatProveedor(string[] listResultDto, List<Pca_CatProveedorDtoSync> listPca_CatProveedor)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_CatProveedor.Add(js.Deserialize<Pca_CatProveedorDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_OrdenCompra.
        /// </summary>
        public void AgregaListaPca_OrdenCompra(string[] listResultDto, List<Pca_OrdenCompraDtoSync> listPca_OrdenCompra)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_OrdenCompra.Add(js.Deserialize<Pca_OrdenCompraDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_OrdenCompra_Detalle, for batch and single-row replies alike.
        /// </summary>
        public void AgregaListaPca_OrdenCompra_Detalle(string[] listResultDto, List<Pca_OrdenCompra_DetalleDtoSync> listPca_OrdenCompra_Detalle)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_OrdenCompra_Detalle.Add(js.Deserialize<Pca_OrdenCompra_DetalleDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_MinutaDesarrollada.
        /// </summary>
        public void AgregaListaPca_MinutaDesarrollada(string[] listResultDto, List<Pca_MinutaDesarrolladaDtoSync> listPca_MinutaDesarrollada)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_MinutaDesarrollada.Add(js.Deserialize<Pca_MinutaDesarrolladaDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_MinutaDesarrollada_Detalle.
        /// </summary>
        public void AgregaListaPca_MinutaDesarrollada_Detalle(string[] listResultDto, List<Pca_MinutaDesarrollada_DetalleDtoSync> listPca_MinutaDesarrollada_Detalle)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_MinutaDesarrollada_Detalle.Add(js.Deserialize<Pca_MinutaDesarrollada_DetalleDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_IntercambioTiempoAlimentacion.
        /// </summary>
        public void AgregaListaPca_IntercambioTiempoAlimentacion(string[] listResultDto, List<Pca_IntercambioTiempoAlimentacionDtoSync> listPca_IntercambioTiempoAlimentacion)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_IntercambioTiempoAlimentacion.Add(js.Deserialize<Pca_IntercambioTiempoAlimentacionDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_ControlFrutasMinutaDesarrollada.
        /// </summary>
        public void AgregaListaPca_ControlFrutasMinutaDesarrollada(string[] listResultDto, List<Pca_ControlFrutasMinutaDesarrolladaDtoSync> listPca_ControlFrutasMinutaDesarrollada)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_ControlFrutasMinutaDesarrollada.Add(js.Deserialize<Pca_ControlFrutasMinutaDesarrolladaDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_StockAlimentos_Detalle; its element type is
        /// Pca_StockAlimentos_DetalleDtoDSync.
        /// </summary>
        public void AgregaListaPca_StockAlimentos_Detalle(string[] listResultDto, List<Pca_StockAlimentos_DetalleDtoDSync> listPca_StockAlimentos_Detalle)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_StockAlimentos_Detalle.Add(js.Deserialize<Pca_StockAlimentos_DetalleDtoDSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Used by EnvioPca_MovimientosStock, for batch and single-row replies alike.
        /// </summary>
        public void AgregaListaPca_MovimientosStock(string[] listResultDto, List<Pca_MovimientosStockDtoSync> listPca_MovimientosStock)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_MovimientosStock.Add(js.Deserialize<Pca_MovimientosStockDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Sends DatosPca_ConcentradoRaciones through SyncPca_ConcentradoRaciones in fifty-row
        /// batches and returns the deserialized replies. Unlike most senders it has no per-row
        /// fallback and does not reset listExceptionSinc: any failure of any batch, protocol error
        /// included, ends the run through the outer catch, and the failure list keeps whatever an
        /// earlier call left there.
        /// </summary>
        public List<Pca_ConcentradoRacionesDtoSync> EnvioPca_ConcentradoRaciones()
        {
            int vueltaActual = 0;
            List<Pca_ConcentradoRacionesDtoSync> listPca_ConcentradoRaciones = new List<Pca_ConcentradoRacionesDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of ration summary rows.
            prgBarSync.Maximum = DatosPca_ConcentradoRaciones.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_ConcentradoRaciones = null;

                Pca_ConcentradoRacionesRows busPca_ConcentradoRacionesDto = new Pca_ConcentradoRacionesRows();

                foreach (Pca_ConcentradoRacionesDtoSync pca_ConcentradoRacionesDto in DatosPca_ConcentradoRaciones)
                {
                    // Same threshold as elsewhere: the fiftieth row is added and sent in one step;
                    // example: 99 rows give one request of fifty in the loop and one of 49 after
                    // it.
                    if (busPca_ConcentradoRacionesDto.Count < 49)
                        busPca_ConcentradoRacionesDto.Add(pca_ConcentradoRacionesDto);
                    else
                    {
                        busPca_ConcentradoRacionesDto.Add(pca_ConcentradoRacionesDto);
                        // No try here, so a rejected batch stops the whole table; rows already
                        // sent stay sent, but the partial result list is not returned.
                        consPca_ConcentradoRaciones = wService.SyncPca_ConcentradoRaciones(busPca_ConcentradoRacionesDto.Arreglo());
                        AgregaListaPca_ConcentradoRaciones(consPca_ConcentradoRaciones, listPca_ConcentradoRaciones);
                        busPca_ConcentradoRacionesDto = new Pca_ConcentradoRacionesRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Ration summary rows left after the last full batch.
                if (busPca_ConcentradoRacionesDto.Count != 0)
                {
                    consPca_ConcentradoRaciones = wService.SyncPca_ConcentradoRaciones(busPca_ConcentradoRacionesDto.Arreglo());
                    AgregaListaPca_ConcentradoRaciones(consPca_ConcentradoRaciones, listPca_ConcentradoRaciones);
                }
                prgBarSync.PerformStep();
                return listPca_ConcentradoRaciones;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_Censo through SyncPca_Censo in fifty-row batches and returns the
        /// deserialized replies, with no per-row fallback and no reset of listExceptionSinc,
        /// exactly like EnvioPca_ConcentradoRaciones.
        /// </summary>
        public List<Pca_CensoDtoSync> EnvioPca_Censo()
        {
            int vueltaActual = 0;
            List<Pca_CensoDtoSync> listPca_Censo = new List<Pca_CensoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of census rows.
            prgBarSync.Maximum = DatosPca_Censo.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_Censo = null;

                Pca_CensoRows busPca_CensoDto = new Pca_CensoRows();

                foreach (Pca_CensoDtoSync pca_CensoDto in DatosPca_Censo)
                {
                    if (busPca_CensoDto.Count < 49)
                        busPca_CensoDto.Add(pca_CensoDto);
                    else
                    {
                        busPca_CensoDto.Add(pca_CensoDto);
                        // A failure here propagates straight to the outer catch; nothing is logged
                        // by this method.
                        consPca_Censo = wService.SyncPca_Censo(busPca_CensoDto.Arreglo());
                        AgregaListaPca_Censo(consPca_Censo, listPca_Censo);
                        busPca_CensoDto = new Pca_CensoRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Census rows left after the last full batch.
                if (busPca_CensoDto.Count != 0)
                {
                    consPca_Censo = wService.SyncPca_Censo(busPca_CensoDto.Arreglo());
                    AgregaListaPca_Censo(consPca_Censo, listPca_Censo);
                }
                prgBarSync.PerformStep();
                return listPca_Censo;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_Censo_Detalle through SyncPca_Censo_Detalle in fifty-row batches and
        /// returns the deserialized replies; the first failed request of any kind ends the run.
        /// </summary>
        public List<Pca_Censo_DetalleDtoSync> EnvioPca_Censo_Detalle()
        {
            int vueltaActual = 0;
            List<Pca_Censo_DetalleDtoSync> listPca_Censo_Detalle = new List<Pca_Censo_DetalleDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of census detail rows.
            prgBarSync.Maximum = DatosPca_Censo_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_Censo_Detalle = null;

                Pca_Censo_DetalleRows busPca_Censo_DetalleDto = new Pca_Censo_DetalleRows();

                foreach (Pca_Censo_DetalleDtoSync pca_Censo_DetalleDto in DatosPca_Censo_Detalle)
                {
                    if (busPca_Censo_DetalleDto.Count < 49)
                        busPca_Censo_DetalleDto.Add(pca_Censo_DetalleDto);
                    else
                    {
                        busPca_Censo_DetalleDto.Add(pca_Censo_DetalleDto);
                        consPca_Censo_Detalle = wService.SyncPca_Censo_Detalle(busPca_Censo_DetalleDto.Arreglo());
                        AgregaListaPca_Censo_Detalle(consPca_Censo_Detalle, listPca_Censo_Detalle);
                        busPca_Censo_DetalleDto = new Pca_Censo_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Census detail rows left after the last full batch.
                if (busPca_Censo_DetalleDto.Count != 0)
                {
                    consPca_Censo_Detalle = wService.SyncPca_Censo_Detalle(busPca_Censo_DetalleDto.Arreglo());
                    AgregaListaPca_Censo_Detalle(consPca_Censo_Detalle, listPca_Censo_Detalle);
                }
                prgBarSync.PerformStep();
                return listPca_Censo_Detalle;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_CatProveedor through SyncPca_CatProveedor and returns the deserialized
        /// replies. Unlike its Pca neighbours it resets listExceptionSinc and retries a
        /// protocol-error batch one supplier at a time, logging suppliers that still fail.
        /// </summary>
        public List<Pca_CatProveedorDtoSync> EnvioPca_CatProveedor()
        {
            int vueltaActual = 0;
            List<Pca_CatProveedorDtoSync> listPca_CatProveedor = new List<Pca_CatProveedorDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of supplier rows.
            prgBarSync.Maximum = DatosPca_CatProveedor.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_CatProveedor = null;

                Pca_CatProveedorRows busPca_CatProveedorDto = new Pca_CatProveedorRows();

                Pca_CatProveedorRows busPca_CatProveedorsDtoRecomposicion = new Pca_CatProveedorRows();
                listExceptionSinc = new List<Exception>();
                foreach (Pca_CatProveedorDtoSync pca_CatProveedorDto in DatosPca_CatProveedor)
                {
                    if (busPca_CatProveedorDto.Count < 49)
                        busPca_CatProveedorDto.Add(pca_CatProveedorDto);
                    else
                    {
                        try
                        {
                            busPca_CatProveedorDto.Add(pca_CatProveedorDto);
                            consPca_CatProveedor = wService.SyncPca_CatProveedor(busPca_CatProveedorDto.Arreglo());
                            AgregaListaPca_CatProveedor(consPca_CatProveedor, listPca_CatProveedor);
                            busPca_CatProveedorDto = new Pca_CatProveedorRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // Each supplier of the rejected fifty is resent alone; accepted
                                // ones still add their replies to listPca_CatProveedor.
                                foreach (Pca_CatProveedorDtoSync pca_CatProveedorDtoError in busPca_CatProveedorDto)
                                {
                                    try
                                    {
                                        busPca_CatProveedorsDtoRecomposicion.Add(pca_CatProveedorDtoError);
                                        consPca_CatProveedor = wService.SyncPca_CatProveedor(busPca_CatProveedorsDtoRecomposicion.Arreglo());
                                        AgregaListaPca_CatProveedor(consPca_CatProveedor, listPca_CatProveedor);
                                        busPca_CatProveedorsDtoRecomposicion = new Pca_CatProveedorRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected supplier is identified by
                                            // iCveCatProveedor.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Proveedor con CveProveedor: " + pca_CatProveedorDtoError.iCveCatProveedor.ToString() + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPca_CatProveedorsDtoRecomposicion = new Pca_CatProveedorRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPca_CatProveedorDto = new Pca_CatProveedorRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Suppliers left after the last full batch, sent without per-row fallback.
                if (busPca_CatProveedorDto.Count != 0)
                {
                    consPca_CatProveedor = wService.SyncPca_CatProveedor(busPca_CatProveedorDto.Arreglo());
                    AgregaListaPca_CatProveedor(consPca_CatProveedor, listPca_CatProveedor);
                }
                prgBarSync.PerformStep();
                return listPca_CatProveedor;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_OrdenCompra through SyncPca_OrdenCompra in fifty-row batches and returns
        /// the deserialized replies, with no per-row fallback and no reset of listExceptionSinc.
        /// </summary>
        public List<Pca_OrdenCompraDtoSync> EnvioPca_OrdenCompra()
        {
            int vueltaActual = 0;
            List<Pca_OrdenCompraDtoSync> listPca_OrdenCompra = new List<Pca_OrdenCompraDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of purchase order rows.
            prgBarSync.Maximum = DatosPca_OrdenCompra.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_OrdenCompra = null;

                Pca_OrdenCompraRows busPca_OrdenCompraDto = new Pca_OrdenCompraRows();

                foreach (Pca_OrdenCompraDtoSync pca_OrdenCompraDto in DatosPca_OrdenCompra)
                {
                    if (busPca_OrdenCompraDto.Count < 49)
                        busPca_OrdenCompraDto.Add(pca_OrdenCompraDto);
                    else
                    {
                        busPca_OrdenCompraDto.Add(pca_OrdenCompraDto);
                        consPca_OrdenCompra = wService.SyncPca_OrdenCompra(busPca_OrdenCompraDto.Arreglo());
                        AgregaListaPca_OrdenCompra(consPca_OrdenCompra, listPca_OrdenCompra);
                        busPca_OrdenCompraDto = new Pca_OrdenCompraRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Purchase orders left after the last full batch.
                if (busPca_OrdenCompraDto.Count != 0)
                {
                    consPca_OrdenCompra = wService.SyncPca_OrdenCompra(busPca_OrdenCompraDto.Arreglo());
                    AgregaListaPca_OrdenCompra(consPca_OrdenCompra, listPca_OrdenCompra);
                }
                prgBarSync.PerformStep();
                return listPca_OrdenCompra;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_OrdenCompra_Detalle through SyncPca_OrdenCompra_Detalle and returns the
        /// deserialized replies. It resets listExceptionSinc and retries protocol-error batches row
        /// by row, so one bad order line does not block the other forty-nine.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleDtoSync> EnvioPca_OrdenCompra_Detalle()
        {
            int vueltaActual = 0;
            List<Pca_OrdenCompra_DetalleDtoSync> listPca_OrdenCompra_Detalle = new List<Pca_OrdenCompra_DetalleDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of purchase order line rows.
            prgBarSync.Maximum = DatosPca_OrdenCompra_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_OrdenCompra_Detalle = null;

                Pca_OrdenCompra_DetalleRows busPca_OrdenCompra_DetalleDto = new Pca_OrdenCompra_DetalleRows();

                Pca_OrdenCompra_DetalleRows busPca_OrdenCompra_DetallesDtoRecomposicion = new Pca_OrdenCompra_DetalleRows();
                listExceptionSinc = new List<Exception>();
                foreach (Pca_OrdenCompra_DetalleDtoSync pca_OrdenCompra_DetalleDto in DatosPca_OrdenCompra_Detalle)
                {
                    if (busPca_OrdenCompra_DetalleDto.Count < 49)
                        busPca_OrdenCompra_DetalleDto.Add(pca_OrdenCompra_DetalleDto);
                    else
                    {
                        try
                        {
                            busPca_OrdenCompra_DetalleDto.Add(pca_OrdenCompra_DetalleDto);
                            consPca_OrdenCompra_Detalle = wService.SyncPca_OrdenCompra_Detalle(busPca_OrdenCompra_DetalleDto.Arreglo());
                            AgregaListaPca_OrdenCompra_Detalle(consPca_OrdenCompra_Detalle, listPca_OrdenCompra_Detalle);
                            busPca_OrdenCompra_DetalleDto = new Pca_OrdenCompra_DetalleRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                foreach (Pca_OrdenCompra_DetalleDtoSync pca_OrdenCompra_DetalleDtoError in busPca_OrdenCompra_DetalleDto)
                                {
                                    try
                                    {
                                        busPca_OrdenCompra_DetallesDtoRecomposicion.Add(pca_OrdenCompra_DetalleDtoError);
                                        consPca_OrdenCompra_Detalle = wService.SyncPca_OrdenCompra_Detalle(busPca_OrdenCompra_DetallesDtoRecomposicion.Arreglo());
                                        AgregaListaPca_OrdenCompra_Detalle(consPca_OrdenCompra_Detalle, listPca_OrdenCompra_Detalle);
                                        busPca_OrdenCompra_DetallesDtoRecomposicion = new Pca_OrdenCompra_DetalleRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected order line is identified by its own key
                                            // plus the four unit keys carried in the row: unit
                                            // number, delegation, scheme and locality.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Detalle de la Orden de Compra con CveOrdenCompra_Detalle: " + pca_OrdenCompra_DetalleDtoError.iCveOrdenCompra_Detalle.ToString() + " CveNumeroUnidad: " + pca_OrdenCompra_DetalleDtoError.sCveNumeroUnidad + " CveDelegacion: " + pca_OrdenCompra_DetalleDtoError.sCveDelegacion + " CveEsquema: " + pca_OrdenCompra_DetalleDtoError.sCveEsquema + " CveLocalidad: " + pca_OrdenCompra_DetalleDtoError.sCveLocalidad + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPca_OrdenCompra_DetallesDtoRecomposicion = new Pca_OrdenCompra_DetalleRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPca_OrdenCompra_DetalleDto = new Pca_OrdenCompra_DetalleRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Order lines left after the last full batch.
                if (busPca_OrdenCompra_DetalleDto.Count != 0)
                {
                    consPca_OrdenCompra_Detalle = wService.SyncPca_OrdenCompra_Detalle(busPca_OrdenCompra_DetalleDto.Arreglo());
                    AgregaListaPca_OrdenCompra_Detalle(consPca_OrdenCompra_Detalle, listPca_OrdenCompra_Detalle);
                }
                prgBarSync.PerformStep();
                return listPca_OrdenCompra_Detalle;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_MinutaDesarrollada through SyncPca_MinutaDesarrollada in fifty-row
        /// batches and returns the deserialized replies; any failed request ends the run, and
        /// listExceptionSinc is left untouched.
        /// </summary>
        public List<Pca_MinutaDesarrolladaDtoSync> EnvioPca_MinutaDesarrollada()
        {
            int vueltaActual = 0;
            List<Pca_MinutaDesarrolladaDtoSync> listPca_MinutaDesarrollada = new List<Pca_MinutaDesarrolladaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of menu rows.
            prgBarSync.Maximum = DatosPca_MinutaDesarrollada.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_MinutaDesarrollada = null;

                Pca_MinutaDesarrolladaRows busPca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaRows();

                foreach (Pca_MinutaDesarrolladaDtoSync pca_MinutaDesarrolladaDto in DatosPca_MinutaDesarrollada)
                {
                    if (busPca_MinutaDesarrolladaDto.Count < 49)
                        busPca_MinutaDesarrolladaDto.Add(pca_MinutaDesarrolladaDto);
                    else
                    {
                        busPca_MinutaDesarrolladaDto.Add(pca_MinutaDesarrolladaDto);
                        consPca_MinutaDesarrollada = wService.SyncPca_MinutaDesarrollada(busPca_MinutaDesarrolladaDto.Arreglo());
                        AgregaListaPca_MinutaDesarrollada(consPca_MinutaDesarrollada, listPca_MinutaDesarrollada);
                        busPca_MinutaDesarrolladaDto = new Pca_MinutaDesarrolladaRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Menu rows left after the last full batch.
                if (busPca_MinutaDesarrolladaDto.Count != 0)
                {
                    consPca_MinutaDesarrollada = wService.SyncPca_MinutaDesarrollada(busPca_MinutaDesarrolladaDto.Arreglo());
                    AgregaListaPca_MinutaDesarrollada(consPca_MinutaDesarrollada, listPca_MinutaDesarrollada);
                }
                prgBarSync.PerformStep();
                return listPca_MinutaDesarrollada;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_MinutaDesarrollada_Detalle through SyncPca_MinutaDesarrollada_Detalle in
        /// fifty-row batches and returns the deserialized replies, without per-row fallback.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDtoSync> EnvioPca_MinutaDesarrollada_Detalle()
        {
            int vueltaActual = 0;
            List<Pca_MinutaDesarrollada_DetalleDtoSync> listPca_MinutaDesarrollada_Detalle = new List<Pca_MinutaDesarrollada_DetalleDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of menu detail rows.
            prgBarSync.Maximum = DatosPca_MinutaDesarrollada_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_MinutaDesarrollada_Detalle = null;

                Pca_MinutaDesarrollada_DetalleRows busPca_MinutaDesarrollada_DetalleDto = new Pca_MinutaDesarrollada_DetalleRows();

                foreach (Pca_MinutaDesarrollada_DetalleDtoSync pca_MinutaDesarrollada_DetalleDto in DatosPca_MinutaDesarrollada_Detalle)
                {
                    if (busPca_MinutaDesarrollada_DetalleDto.Count < 49)
                        busPca_MinutaDesarrollada_DetalleDto.Add(pca_MinutaDesarrollada_DetalleDto);
                    else
                    {
                        busPca_MinutaDesarrollada_DetalleDto.Add(pca_MinutaDesarrollada_DetalleDto);
                        consPca_MinutaDesarrollada_Detalle = wService.SyncPca_MinutaDesarrollada_Detalle(busPca_MinutaDesarrollada_DetalleDto.Arreglo());
                        AgregaListaPca_MinutaDesarrollada_Detalle(consPca_MinutaDesarrollada_Detalle, listPca_MinutaDesarrollada_Detalle);
                        busPca_MinutaDesarrollada_DetalleDto = new Pca_MinutaDesarrollada_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Menu detail rows left after the last full batch.
                if (busPca_MinutaDesarrollada_DetalleDto.Count != 0)
                {
                    consPca_MinutaDesarrollada_Detalle = wService.SyncPca_MinutaDesarrollada_Detalle(busPca_MinutaDesarrollada_DetalleDto.Arreglo());
                    AgregaListaPca_MinutaDesarrollada_Detalle(consPca_MinutaDesarrollada_Detalle, listPca_MinutaDesarrollada_Detalle);
                }
                prgBarSync.PerformStep();
                return listPca_MinutaDesarrollada_Detalle;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_IntercambioTiempoAlimentacion through
        /// SyncPca_IntercambioTiempoAlimentacion in fifty-row batches and returns the deserialized
        /// replies, without per-row fallback.
        /// </summary>
        public List<Pca_IntercambioTiempoAlimentacionDtoSync> EnvioPca_IntercambioTiempoAlimentacion()
        {
            int vueltaActual = 0;
            List<Pca_IntercambioTiempoAlimentacionDtoSync> listPca_IntercambioTiempoAlimentacion = new List<Pca_IntercambioTiempoAlimentacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of meal time exchange rows.
            prgBarSync.Maximum = DatosPca_IntercambioTiempoAlimentacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_IntercambioTiempoAlimentacion = null;

                Pca_IntercambioTiempoAlimentacionRows busPca_IntercambioTiempoAlimentacionDto = new Pca_IntercambioTiempoAlimentacionRows();

                foreach (Pca_IntercambioTiempoAlimentacionDtoSync pca_IntercambioTiempoAlimentacionDto in DatosPca_IntercambioTiempoAlimentacion)
                {
                    if (busPca_IntercambioTiempoAlimentacionDto.Count < 49)
                        busPca_IntercambioTiempoAlimentacionDto.Add(pca_IntercambioTiempoAlimentacionDto);
                    else
                    {
                        busPca_IntercambioTiempoAlimentacionDto.Add(pca_IntercambioTiempoAlimentacionDto);
                        consPca_IntercambioTiempoAlimentacion = wService.SyncPca_IntercambioTiempoAlimentacion(busPca_IntercambioTiempoAlimentacionDto.Arreglo());
                        AgregaListaPca_IntercambioTiempoAlimentacion(consPca_IntercambioTiempoAlimentacion, listPca_IntercambioTiempoAlimentacion);
                        busPca_IntercambioTiempoAlimentacionDto = new Pca_IntercambioTiempoAlimentacionRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Exchange rows left after the last full batch.
                if (busPca_IntercambioTiempoAlimentacionDto.Count != 0)
                {
                    consPca_IntercambioTiempoAlimentacion = wService.SyncPca_IntercambioTiempoAlimentacion(busPca_IntercambioTiempoAlimentacionDto.Arreglo());
                    AgregaListaPca_IntercambioTiempoAlimentacion(consPca_IntercambioTiempoAlimentacion, listPca_IntercambioTiempoAlimentacion);
                }
                prgBarSync.PerformStep();
                return listPca_IntercambioTiempoAlimentacion;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_ControlFrutasMinutaDesarrollada through
        /// SyncPca_ControlFrutasMinutaDesarrollada in fifty-row batches and returns the
        /// deserialized replies, without per-row fallback.
        /// </summary>
        public List<Pca_ControlFrutasMinutaDesarrolladaDtoSync> EnvioPca_ControlFrutasMinutaDesarrollada()
        {
            int vueltaActual = 0;
            List<Pca_ControlFrutasMinutaDesarrolladaDtoSync> listPca_ControlFrutasMinutaDesarrollada = new List<Pca_ControlFrutasMinutaDesarrolladaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of fruit control rows.
            prgBarSync.Maximum = DatosPca_ControlFrutasMinutaDesarrollada.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_ControlFrutasMinutaDesarrollada = null;

                Pca_ControlFrutasMinutaDesarrolladaRows busPca_ControlFrutasMinutaDesarrolladaDto = new Pca_ControlFrutasMinutaDesarrolladaRows();

                foreach (Pca_ControlFrutasMinutaDesarrolladaDtoSync pca_ControlFrutasMinutaDesarrolladaDto in DatosPca_ControlFrutasMinutaDesarrollada)
                {
                    if (busPca_ControlFrutasMinutaDesarrolladaDto.Count < 49)
                        busPca_ControlFrutasMinutaDesarrolladaDto.Add(pca_ControlFrutasMinutaDesarrolladaDto);
                    else
                    {
                        busPca_ControlFrutasMinutaDesarrolladaDto.Add(pca_ControlFrutasMinutaDesarrolladaDto);
                        consPca_ControlFrutasMinutaDesarrollada = wService.SyncPca_ControlFrutasMinutaDesarrollada(busPca_ControlFrutasMinutaDesarrolladaDto.Arreglo());
                        AgregaListaPca_ControlFrutasMinutaDesarrollada(consPca_ControlFrutasMinutaDesarrollada, listPca_ControlFrutasMinutaDesarrollada);
                        busPca_ControlFrutasMinutaDesarrolladaDto = new Pca_ControlFrutasMinutaDesarrolladaRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Fruit control rows left after the last full batch.
                if (busPca_ControlFrutasMinutaDesarrolladaDto.Count != 0)
                {
                    consPca_ControlFrutasMinutaDesarrollada = wService.SyncPca_ControlFrutasMinutaDesarrollada(busPca_ControlFrutasMinutaDesarrolladaDto.Arreglo());
                    AgregaListaPca_ControlFrutasMinutaDesarrollada(consPca_ControlFrutasMinutaDesarrollada, listPca_ControlFrutasMinutaDesarrollada);
                }
                prgBarSync.PerformStep();
                return listPca_ControlFrutasMinutaDesarrollada;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_StockAlimentos_Detalle through SyncPca_StockAlimentos_Detalle in
        /// fifty-row batches and returns the replies deserialized into
        /// Pca_StockAlimentos_DetalleDtoDSync objects, without per-row fallback.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleDtoDSync> EnvioPca_StockAlimentos_Detalle()
        {
            int vueltaActual = 0;
            List<Pca_StockAlimentos_DetalleDtoDSync> listPca_StockAlimentos_Detalle = new List<Pca_StockAlimentos_DetalleDtoDSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of food stock detail rows.
            prgBarSync.Maximum = DatosPca_StockAlimentos_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_StockAlimentos_Detalle = null;

                Pca_StockAlimentos_DetalleRows busPca_StockAlimentos_DetalleDto = new Pca_StockAlimentos_DetalleRows();

                foreach (Pca_StockAlimentos_DetalleDtoDSync pca_StockAlimentos_DetalleDto in DatosPca_StockAlimentos_Detalle)
                {
                    if (busPca_StockAlimentos_DetalleDto.Count < 49)
                        busPca_StockAlimentos_DetalleDto.Add(pca_StockAlimentos_DetalleDto);
                    else
                    {
                        busPca_StockAlimentos_DetalleDto.Add(pca_StockAlimentos_DetalleDto);
                        consPca_StockAlimentos_Detalle = wService.SyncPca_StockAlimentos_Detalle(busPca_StockAlimentos_DetalleDto.Arreglo());
                        AgregaListaPca_StockAlimentos_Detalle(consPca_StockAlimentos_Detalle, listPca_StockAlimentos_Detalle);
                        busPca_StockAlimentos_DetalleDto = new Pca_StockAlimentos_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Stock detail rows left after the last full batch.
                if (busPca_StockAlimentos_DetalleDto.Count != 0)
                {
                    consPca_StockAlimentos_Detalle = wService.SyncPca_StockAlimentos_Detalle(busPca_StockAlimentos_DetalleDto.Arreglo());
                    AgregaListaPca_StockAlimentos_Detalle(consPca_StockAlimentos_Detalle, listPca_StockAlimentos_Detalle);
                }
                prgBarSync.PerformStep();
                return listPca_StockAlimentos_Detalle;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosPca_MovimientosStock through SyncPca_MovimientosStock and returns the
        /// deserialized replies. It resets listExceptionSinc and, like EnvioPca_CatProveedor,
        /// resends a protocol-error batch one movement at a time.
        /// </summary>
        public List<Pca_MovimientosStockDtoSync> EnvioPca_MovimientosStock()
        {
            int vueltaActual = 0;
            List<Pca_MovimientosStockDtoSync> listPca_MovimientosStock = new List<Pca_MovimientosStockDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of stock movement rows.
            prgBarSync.Maximum = DatosPca_MovimientosStock.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consPca_MovimientosStock = null;

                Pca_MovimientosStockRows busPca_MovimientosStockDto = new Pca_MovimientosStockRows();

                Pca_MovimientosStockRows busPca_MovimientosStocksDtoRecomposicion = new Pca_MovimientosStockRows();
                listExceptionSinc = new List<Exception>();
                foreach (Pca_MovimientosStockDtoSync pca_MovimientosStockDto in DatosPca_MovimientosStock)
                {
                    if (busPca_MovimientosStockDto.Count < 49)
                        busPca_MovimientosStockDto.Add(pca_MovimientosStockDto);
                    else
                    {
                        try
                        {
                            busPca_MovimientosStockDto.Add(pca_MovimientosStockDto);
                            consPca_MovimientosStock = wService.SyncPca_MovimientosStock(busPca_MovimientosStockDto.Arreglo());
                            AgregaListaPca_MovimientosStock(consPca_MovimientosStock, listPca_MovimientosStock);
                            busPca_MovimientosStockDto = new Pca_MovimientosStockRows();

                        }
                        catch (WebException wex)
                        {
                            if (wex.Status == WebExceptionStatus.ProtocolError)
                            {
                                int cantidadErrores = 0;
                                // Each movement of the rejected fifty is resent alone; accepted
                                // ones still add their replies to the result.
                                foreach (Pca_MovimientosStockDtoSync pca_MovimientosStockDtoError in busPca_MovimientosStockDto)
                                {
                                    try
                                    {
                                        busPca_MovimientosStocksDtoRecomposicion.Add(pca_MovimientosStockDtoError);
                                        consPca_MovimientosStock = wService.SyncPca_MovimientosStock(busPca_MovimientosStocksDtoRecomposicion.Arreglo());
                                        AgregaListaPca_MovimientosStock(consPca_MovimientosStock, listPca_MovimientosStock);
                                        busPca_MovimientosStocksDtoRecomposicion = new Pca_MovimientosStockRows();
                                        cantidadErrores++;

                                    }
                                    catch (WebException wex2)
                                    {
                                        if (wex2.Status == WebExceptionStatus.ProtocolError)
                                        {
                                            // The rejected movement is identified by
                                            // iCveMovimientosStock plus the unit number,
                                            // delegation, scheme and locality keys from the row.
                                            BELDETOR.Framework.Logger.CommonLogger.EscribeLog("Error al sincronizar la información del Movimiento Stock con CveMovimientosStock: " + pca_MovimientosStockDtoError.iCveMovimientosStock.ToString() + " CveNumeroUnidad: " + pca_MovimientosStockDtoError.sCveNumeroUnidad + " CveDelegacion: " + pca_MovimientosStockDtoError.sCveDelegacion + " CveEsquema: " + pca_MovimientosStockDtoError.sCveEsquema + " CveLocalidad: " + pca_MovimientosStockDtoError.sCveLocalidad + " | Error: " + wex2.Message);
                                            listExceptionSinc.Add(wex2);
                                            busPca_MovimientosStocksDtoRecomposicion = new Pca_MovimientosStockRows();
                                            
                                        }
                                        else
                                            throw wex2;

                                    }
                                }
                                busPca_MovimientosStockDto = new Pca_MovimientosStockRows();
                            }
                            else
                                throw wex;
                        }
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Movements left after the last full batch, sent without per-row fallback.
                if (busPca_MovimientosStockDto.Count != 0)
                {
                    consPca_MovimientosStock = wService.SyncPca_MovimientosStock(busPca_MovimientosStockDto.Arreglo());
                    AgregaListaPca_MovimientosStock(consPca_MovimientosStock, listPca_MovimientosStock);
                }
                prgBarSync.PerformStep();
                return listPca_MovimientosStock;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

       

        /// <summary>
        /// Copies the five account fields, password included, from the local CrearCuentaDtoSync
        /// into a new service UsuarioUnidad; no other field of UsuarioUnidad is set.
        /// </summary>
        private wsBeldetorSyncSmartClient.UsuarioUnidad ConvierteUsuarioClieteACentral(BELDETOR.Dto.BDSIAGSync.CrearCuentaDtoSync usuarioUnidadCliente)
        {
            wsBeldetorSyncSmartClient.UsuarioUnidad usuarioCentral = new wsBeldetorSyncSmartClient.UsuarioUnidad();
            usuarioCentral.Usuario = usuarioUnidadCliente.Usuario;
            usuarioCentral.Nombre = usuarioUnidadCliente.Nombre;
            usuarioCentral.PrimerApellido = usuarioUnidadCliente.PrimerApellido;
            usuarioCentral.SegundoApellido = usuarioUnidadCliente.SegundoApellido;
            usuarioCentral.Contrasena = usuarioUnidadCliente.Contrasena;
            return usuarioCentral;
        }

        /// <summary>
        /// Reverse of ConvierteUsuarioClieteACentral: builds a new CrearCuentaDtoSync from the same
        /// five UsuarioUnidad fields.
        /// </summary>
        private BELDETOR.Dto.BDSIAGSync.CrearCuentaDtoSync ConvierteUsuarioCentralACliente(wsBeldetorSyncSmartClient.UsuarioUnidad usuarioUnidadCentral)
        {
            CrearCuentaDtoSync usuarioCliente = new CrearCuentaDtoSync();
            usuarioCliente.Usuario = usuarioUnidadCentral.Usuario;
            usuarioCliente.Nombre = usuarioUnidadCentral.Nombre;
            usuarioCliente.PrimerApellido = usuarioUnidadCentral.PrimerApellido;
            usuarioCliente.SegundoApellido = usuarioUnidadCentral.SegundoApellido;
            usuarioCliente.Contrasena = usuarioUnidadCentral.Contrasena;
            return usuarioCliente;
        }
       
        /// <summary>
        /// Rows sent by EnvioEncBajaProgramacion.
        /// </summary>
        private EncBajaProgramacionRows datosEncBajaProgramacion = new EncBajaProgramacionRows();

        public EncBajaProgramacionRows DatosEncBajaProgramacion
        {
            get { return datosEncBajaProgramacion; }
            set { datosEncBajaProgramacion = value; }
        }
        /// <summary>
        /// Rows sent by EnvioEncBajaRespuesta.
        /// </summary>
        private EncBajaRespuestaRows datosEncBajaRespuesta = new EncBajaRespuestaRows();

        public EncBajaRespuestaRows DatosEncBajaRespuesta
        {
            get { return datosEncBajaRespuesta; }
            set { datosEncBajaRespuesta = value; }
        }

        /// <summary>
        /// Used by EnvioEncBajaProgramacion; each reply string is deserialized with
        /// JavaScriptSerializer into EncBajaProgramacionDtoSync and appended in reply order.
        /// </summary>
        public void AgregaListaEncBajaProgramacion(string[] listResultDto, List<EncBajaProgramacionDtoSync> listEncBajaProgramacion)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEncBajaProgramacion.Add(js.Deserialize<EncBajaProgramacionDtoSync>(listResultDto[i]));
            }
        }
        /// <summary>
        /// Used by EnvioEncBajaRespuesta; each reply string becomes one EncBajaRespuestaDtoSync.
        /// </summary>
        public void AgregaListaEncBajaRespuesta(string[] listResultDto, List<EncBajaRespuestaDtoSync> listEncBajaRespuesta)
        {
            var js = new JavaScriptSerializer();
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEncBajaRespuesta.Add(js.Deserialize<EncBajaRespuestaDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Sends DatosEncBajaProgramacion through SyncEncBajaProgramacion in fifty-row batches and
        /// returns the deserialized replies. It has no per-row fallback and does not reset
        /// listExceptionSinc, so any failed request ends the run through the outer catch.
        /// </summary>
        public List<EncBajaProgramacionDtoSync> EnvioEncBajaProgramacion()
        {
            int vueltaActual = 0;
            List<EncBajaProgramacionDtoSync> listEncBajaProgramacion = new List<EncBajaProgramacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of scheduling rows.
            prgBarSync.Maximum = DatosEncBajaProgramacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consEncBajaProgramacion = null;

                EncBajaProgramacionRows busEncBajaProgramacionDto = new EncBajaProgramacionRows();

                foreach (EncBajaProgramacionDtoSync encBajaProgramacionDto in DatosEncBajaProgramacion)
                {
                    if (busEncBajaProgramacionDto.Count < 49)
                        busEncBajaProgramacionDto.Add(encBajaProgramacionDto);
                    else
                    {
                        // The fiftieth row completes the batch and is sent with it; example: 100
                        // rows make two requests inside the loop and none after it.
                        busEncBajaProgramacionDto.Add(encBajaProgramacionDto);
                        consEncBajaProgramacion = wService.SyncEncBajaProgramacion(busEncBajaProgramacionDto.Arreglo());
                        AgregaListaEncBajaProgramacion(consEncBajaProgramacion, listEncBajaProgramacion);
                        busEncBajaProgramacionDto = new EncBajaProgramacionRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Scheduling rows left after the last full batch.
                if (busEncBajaProgramacionDto.Count != 0)
                {
                    consEncBajaProgramacion = wService.SyncEncBajaProgramacion(busEncBajaProgramacionDto.Arreglo());
                    AgregaListaEncBajaProgramacion(consEncBajaProgramacion, listEncBajaProgramacion);
                }
                prgBarSync.PerformStep();
                return listEncBajaProgramacion;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Sends DatosEncBajaRespuesta through SyncEncBajaRespuesta in fifty-row batches and
        /// returns the deserialized replies, following EnvioEncBajaProgramacion exactly: no per-row
        /// fallback, no reset of the failure list, and any failure ends the run.
        /// </summary>
        public List<EncBajaRespuestaDtoSync> EnvioEncBajaRespuesta()
        {
            int vueltaActual = 0;
            List<EncBajaRespuestaDtoSync> listEncBajaRespuesta = new List<EncBajaRespuestaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420000;
            if (prgBarSync == null)
                prgBarSync = (prgBarSync = new ProgressBar());
            // Bar maximum equals the number of answer rows.
            prgBarSync.Maximum = DatosEncBajaRespuesta.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;
            try
            {
                string[] consEncBajaRespuesta = null;

                EncBajaRespuestaRows busEncBajaRespuestaDto = new EncBajaRespuestaRows();

                foreach (EncBajaRespuestaDtoSync encBajaRespuestaDto in DatosEncBajaRespuesta)
                {
                    if (busEncBajaRespuestaDto.Count < 49)
                        busEncBajaRespuestaDto.Add(encBajaRespuestaDto);
                    else
                    {
                        busEncBajaRespuestaDto.Add(encBajaRespuestaDto);
                        consEncBajaRespuesta = wService.SyncEncBajaRespuesta(busEncBajaRespuestaDto.Arreglo());
                        AgregaListaEncBajaRespuesta(consEncBajaRespuesta, listEncBajaRespuesta);
                        busEncBajaRespuestaDto = new EncBajaRespuestaRows();
                    }
                    prgBarSync.PerformStep();
                    vueltaActual++;
                }
                // Answer rows left after the last full batch.
                if (busEncBajaRespuestaDto.Count != 0)
                {
                    consEncBajaRespuesta = wService.SyncEncBajaRespuesta(busEncBajaRespuestaDto.Arreglo());
                    AgregaListaEncBajaRespuesta(consEncBajaRespuesta, listEncBajaRespuesta);
                }
                prgBarSync.PerformStep();
                return listEncBajaRespuesta;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

    }
}
