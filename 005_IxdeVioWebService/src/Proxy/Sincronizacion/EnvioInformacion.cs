/*
 * Sends locally gathered records of many kinds to the sync web service in batches of fifty and
 * collects what the service sends back for each batch. A single shared instance is built on the
 * first read of Instancia; its constructor copies authorization keys from InformacionGuarderia
 * into the header of the one wService proxy. Callers fill a Datos collection, set UrlServer and
 * optionally PrgBarSync, then call the matching Envio method. That method points the proxy at
 * UrlServer, sizes the bar to the row count, and sends the rows in batches. The matching
 * AgregaLista method appends each reply to the result list, either as typed objects or by
 * deserializing one JSON string per result. isConnected separately inspects only the local
 * machine's address list.
 */
using System;
using System.Collections.Generic;
using IxdeVio.Web.Service.wsBeldetorSyncSmartClient;
using System.Windows.Forms;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.BDSIAGSync;
using System.Web.Script.Serialization;
using Newtonsoft.Json;
using System.Net;

namespace IxdeVio.Web.Service.Proxy.Sincronizacion
{
    /// <summary>
    /// All state lives on the one instance returned by Instancia. Datos collections, UrlServer,
    /// PrgBarSync and the proxy header set by one caller are seen by every later caller until they
    /// are replaced.
    /// </summary>
    public class EnvioInformacion
    {
        /// <summary>
        /// Replaced in the constructor by the list that InformacionGuarderia reports. A non-empty
        /// list means the constructor skipped building the authorization header. No Envio method
        /// consults this list before calling the service.
        /// </summary>
        private ExceptionList listException = new ExceptionList();
        /// <summary>
        /// Shared progress target for every Envio method. If it is still null when a send starts, a
        /// new ProgressBar that sits on no form is created and kept, so later sends reuse it unless
        /// a caller assigns another bar.
        /// </summary>
        private ProgressBar prgBarSync;
        public ProgressBar PrgBarSync { get { return prgBarSync; } set { prgBarSync = value; } }
        /// <summary>
        /// Copied into wService.Url at the start of every Envio method. Changing it affects the
        /// next send, not a batch run already in progress.
        /// </summary>
        private String urlserver = "";
        public String UrlServer { get { return urlserver; } set { urlserver = value; } }
        /// <summary>
        /// Each Datos collection starts as an empty instance rather than null. Calling its Envio
        /// method before anything is assigned therefore makes no service call and returns an empty
        /// list. The setter replaces the whole collection.
        /// </summary>
        private AseguradoRows datosAsegurado = new AseguradoRows();
        public AseguradoRows DatosAsegurado
        {
            get { return datosAsegurado; }
            set { datosAsegurado = value; }
        }
        /// <summary>
        /// Envio methods read these collections through Count and enumeration only and never clear
        /// them. Calling EnvioAsistencias twice without replacing DatosAsistencia sends the same
        /// rows twice.
        /// </summary>
        private AsistenciaRows datosAsistencia = new AsistenciaRows();
        public AsistenciaRows DatosAsistencia
        {
            get { return datosAsistencia; }
            set { datosAsistencia = value; }
        }
        /// <summary>
        /// Input for EnvioPersonal. Assigning null here would make that method throw at the Count
        /// read, before the progress bar is set up and before any batch is sent.
        /// </summary>
        private PersonalRows datosPersonal = new PersonalRows();
        public PersonalRows DatosPersonal
        {
            get { return datosPersonal; }
            set { datosPersonal = value; }
        }
        /// <summary>
        /// Rows for EnvioSolicitudes, which sends them through SyncSolicitud in the same fifty-row
        /// batches.
        /// </summary>
        private SolicitudRows datosSolicitud = new SolicitudRows();
        public SolicitudRows DatosSolicitud
        {
            get { return datosSolicitud; }
            set { datosSolicitud = value; }
        }
        /// <summary>
        /// Rows for EnvioBaja. Their order here is the order in which they reach SyncBaja.
        /// </summary>
        private BajaRows datosBaja = new BajaRows();
        public BajaRows DatosBaja
        {
            get { return datosBaja; }
            set { datosBaja = value; }
        }

        /// <summary>
        /// Rows for EnvioEmpresaAsegurado. The returned list holds the service's reply objects, not
        /// these rows.
        /// </summary>
        private EmpresaAseguradoRows datosEmpresaAsegurado = new EmpresaAseguradoRows();
        public EmpresaAseguradoRows DatosEmpresaAsegurado
        {
            get { return datosEmpresaAsegurado; }
            set { datosEmpresaAsegurado = value; }
        }

        /// <summary>
        /// Rows for EnvioPersonasAutorizadas, sent through SyncPersonaAutorizada.
        /// </summary>
        private PersonaAutorizadaRows datosPersonaAutorizada = new PersonaAutorizadaRows();
        public PersonaAutorizadaRows DatosPersonaAutorizada
        {
            get { return datosPersonaAutorizada; }
            set { datosPersonaAutorizada = value; }
        }

        /// <summary>
        /// Rows for EnvioEvDProgramacionNinoExamen.
        /// </summary>
        private EvDProgramacionNinoExamenRows datosEvDProgramacionNinoExamen = new EvDProgramacionNinoExamenRows();

        public EvDProgramacionNinoExamenRows DatosEvDProgramacionNinoExamen
        {
            get { return datosEvDProgramacionNinoExamen; }
            set { datosEvDProgramacionNinoExamen = value; }
        }

        /// <summary>
        /// Rows for EnvioEvDRespuestaExamen.
        /// </summary>
        private EvDRespuestaExamenRows datosEvDRespuestaExamen = new EvDRespuestaExamenRows();
       
        public EvDRespuestaExamenRows DatosEvDRespuestaExamen
        {
            get { return datosEvDRespuestaExamen; }
            set { datosEvDRespuestaExamen = value; }
        }

        /// <summary>
        /// Rows for EnvioNinoResponsable.
        /// </summary>
        private NinoResponsableRows datosNinoResponsable= new NinoResponsableRows();

        public NinoResponsableRows DatosNinoResponsable
        {
            get { return datosNinoResponsable; }
            set { datosNinoResponsable = value; }
        }
        
        /// <summary>
        /// Rows for EnvioAsistenciasPersonasAut, which sends them through
        /// SyncAsistenciasPersonalAut.
        /// </summary>
        private AsistenciaPersonaAutRows datosAsistenciaPersonaAut = new AsistenciaPersonaAutRows();

        public AsistenciaPersonaAutRows DatosAsistenciaPersonaAut
        {
            get { return datosAsistenciaPersonaAut; }
            set { datosAsistenciaPersonaAut = value; }
        }

        /// <summary>
        /// Rows for EnvioIndicadorPersonal.
        /// </summary>
        private IndicadorPersonalSyncRows datosIndicadorPersonalSync = new IndicadorPersonalSyncRows();
        public IndicadorPersonalSyncRows DatosIndicadorPersonalSync
        {
            get { return datosIndicadorPersonalSync; }
            set { datosIndicadorPersonalSync = value; }
        }

        /// <summary>
        /// Rows for EnvioNinos.
        /// </summary>
        private NinoRows datosNinos = new NinoRows();

        public NinoRows DatosNinos
        {
            get { return datosNinos; }
            set { datosNinos = value; }
        }

        /// <summary>
        /// Rows for EnvioPersonalBaja.
        /// </summary>
        private PersonalBajaRows datosPersonalBaja = new PersonalBajaRows();

        public PersonalBajaRows DatosPersonalBaja
        {
            get { return datosPersonalBaja; }
            set { datosPersonalBaja = value; }
        }


        /// <summary>
        /// Rows for EnvioPersonalIngreso.
        /// </summary>
        private PersonalIngresoRows datosPersonalIngreso = new PersonalIngresoRows();

        public PersonalIngresoRows DatosPersonalIngreso
        {
            get { return datosPersonalIngreso; }
            set { datosPersonalIngreso = value; }
        }

        /// <summary>
        /// Rows for EnvioPersonalSala.
        /// </summary>
        private PersonalSalaRows datosPersonalSala = new PersonalSalaRows();

        public PersonalSalaRows DatosPersonalSala
        {
            get { return datosPersonalSala; }
            set { datosPersonalSala = value; }
        }


        /// <summary>
        /// Rows for EnvioSalasNino.
        /// </summary>
        private SalaNinoRows datosSalaNino = new SalaNinoRows ();

        public SalaNinoRows DatosSalaNino
        {
            get { return datosSalaNino; }
            set { datosSalaNino = value; }
        }

        /// <summary>
        /// Rows for EnvioNinoTallaPeso. Replies for these rows come back as JSON strings, not as
        /// typed objects.
        /// </summary>
        private NinosTallaPesoRows datosNinosTallaPeso = new NinosTallaPesoRows();
        public NinosTallaPesoRows DatosNinosTallaPeso
        {
            get { return datosNinosTallaPeso; }
            set { datosNinosTallaPeso = value; }
        }

        /// <summary>
        /// Rows for EnvioDiscapacidadNino. Like the previous collection, its replies are JSON
        /// strings that are parsed one by one.
        /// </summary>
        private DiscapacidadNinoRows datosDiscapacidadNino = new DiscapacidadNinoRows();

        public DiscapacidadNinoRows DatosDiscapacidadNino
        {
            get { return datosDiscapacidadNino; }
            set { datosDiscapacidadNino = value; }
        }


        /// <summary>
        /// Rows for EnvioJustificacion. Its replies are the only ones parsed with Newtonsoft
        /// JsonConvert instead of JavaScriptSerializer.
        /// </summary>
        private JustificacionRows datosJustificacion = new JustificacionRows();

        public JustificacionRows DatosJustificacion
        {
            get { return datosJustificacion; }
            set { datosJustificacion = value; }
        }

        /// <summary>
        /// Returns the list adopted in the constructor itself, not a copy. A Count of zero means
        /// the constructor built the authorization header on wService.
        /// </summary>
        public ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// One proxy shared by all Envio methods, so the Url, Timeout and header set on it persist
        /// between calls. Field initializers run before the constructor body, so the proxy already
        /// exists when the constructor writes the header.
        /// </summary>
        BeldetorSyncSmartClient wService = new BeldetorSyncSmartClient();

        /// <summary>
        /// Private, so instances come only from getInstance. The constructor builds a new
        /// InformacionGuarderia and adopts that object's exception list in place of the empty list
        /// from the field initializer.
        /// </summary>
        private EnvioInformacion()
        {
            InformacionGuarderia sData = new InformacionGuarderia();
            listException = sData.GetListException();
            // The header is assigned only when InformacionGuarderia reported no exceptions.
            // Otherwise this constructor leaves wService without a header of its own, and the
            // Envio methods still call the service.
            if (listException.Count == 0)
            {
                // A new header object must exist before the key assignments below, because each of
                // them goes through AutorizacionHeaderValue.
                wService.AutorizacionHeaderValue = new AutorizacionHeader();
                wService.AutorizacionHeaderValue.ClaveDelegacion = sData.ClaveDelegacion;
                wService.AutorizacionHeaderValue.ClaveEsquema = sData.ClaveEsquema;
                wService.AutorizacionHeaderValue.ClaveLocalidad = sData.ClaveLocalidad;
                wService.AutorizacionHeaderValue.ClaveNumUnidad = sData.ClaveNumUnidad;
                wService.AutorizacionHeaderValue.IdApp = sData.IdApp;        
            }
        }
        /// <summary>
        /// Null until Instancia is first read. Afterwards it holds the instance that every caller
        /// shares.
        /// </summary>
        private static EnvioInformacion _EnvioInformacion = null;

        /// <summary>
        /// Every read goes through getInstance. The first read runs the constructor and its
        /// InformacionGuarderia lookup. Later reads return the same object with whatever state
        /// earlier callers left on it.
        /// </summary>
        public static EnvioInformacion Instancia
        {
            get { return getInstance(); }
        }

        /// <summary>
        /// Builds the instance lazily behind a single null check. If the constructor throws, the
        /// field stays null, so the next read tries construction again.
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
        /// Sends DatosAsegurado to SyncAsegurados in batches of fifty and returns every
        /// AseguradoDto the service replied with, in batch order. The count and content of the
        /// result come from the service and need not match the rows sent.
        /// </summary>
        public List<AseguradoDto> EnvioAsegurados()
        {
            int i = 0;
            // Buffer that gathers rows until a batch is full. It is replaced, not cleared, after
            // each send.
            AseguradoRows asegurado = new AseguradoRows();
            List<AseguradoDto> listAseguradosAux = new List<AseguradoDto>();

            // Url is reapplied on every Envio call, so each run goes to whatever UrlServer holds
            // at that moment.
            wService.Url = UrlServer;
            // 420 * 1000 = 420000 milliseconds, seven minutes. This is the limit for each single
            // SyncAsegurados call, not for the whole run.
            wService.Timeout = 420 * 1000;

            // When no bar was supplied, steps go to a new bar placed on no form. The method then
            // behaves the same with or without a visible bar.
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum equals the row count and Step is 1, so each row moves the bar one unit. With
            // 0 rows the Maximum is 0 and the bar stays empty.
            prgBarSync.Maximum = DatosAsegurado.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo envía los datos al servidor

                asegurado = new AseguradoRows();

                // Rows are visited in collection order. Batches keep that order, and replies are
                // appended in the order the batches are sent.
                foreach (AseguradoDto aseguradoDtoRow in DatosAsegurado)
                {
                    
                    // A Count below 49 means the buffer holds 0 to 48 rows, so the row is only
                    // buffered. At 49, the else branch adds the fiftieth row and sends, so every
                    // full batch is exactly 50 rows. Example: 120 rows give two calls of 50 inside
                    // the loop and one call of 20 after it.
                    if (asegurado.Count < 49)
                        asegurado.Add(aseguradoDtoRow);
                    else
                    {
                        asegurado.Add(aseguradoDtoRow);
                        // Blocks until the service replies or the timeout expires. A fault or a
                        // timeout surfaces as an exception and ends the method.
                        AseguradoDto[] listResultDto = wService.SyncAsegurados(asegurado.Arreglo());
                        AgregaListaAsegurados(listResultDto, listAseguradosAux);
                        // A fresh buffer starts the next batch, so rows already sent are not sent
                        // again.
                        asegurado = new AseguradoRows();
                    }
                    // The bar is stepped for every row, including rows still waiting in the
                    // buffer. It can therefore reach Maximum before the last partial batch has
                    // actually been sent.
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the leftover rows, between 1 and 49 of them. With exactly 100 rows the
                // buffer is empty here and no extra call is made. With 0 rows no call happens
                // anywhere.
                if (asegurado.Count != 0)
                {
                    AseguradoDto[] listResultDto = wService.SyncAsegurados(asegurado.Arreglo());
                    AgregaListaAsegurados(listResultDto, listAseguradosAux);
                }



                // Extra step after the loop. The bar is already at Maximum whenever rows existed,
                // and PerformStep does not move Value past Maximum, so this step leaves a full bar
                // full.
                prgBarSync.PerformStep();
                // Holds only the service replies. DatosAsegurado is left unchanged.
                return listAseguradosAux;
            }
            catch (Exception e)
            {

                // Any failure in a batch call or while appending replies exits here. Batches sent
                // earlier are already on the server, and their collected replies are lost with the
                // local list.
                throw e;
            }
        }





        /// <summary>
        /// Sends DatosAsistencia through SyncAsistencias in fifty-row batches and returns the
        /// replies in order. Example: 51 rows give one call of 50 inside the loop and a call of 1
        /// after it.
        /// </summary>
        public List<AsistenciaDto> EnvioAsistencias()
        {
            int i = 0;
            AsistenciaRows asistencia = new AsistenciaRows();
            List<AsistenciaDto> listAsistencias = new List<AsistenciaDto>();

            // Target and seven-minute per-call limit are reset on the shared proxy, which
            // overrides whatever a previous Envio call set.
            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // The bar is sized to this collection, so any progress left from an earlier send is
            // discarded by resetting Value to 0.
            prgBarSync.Maximum = DatosAsistencia.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

             
            try
            {
                asistencia = new AsistenciaRows();

                foreach (AsistenciaDto asistenciaDtoRow in DatosAsistencia)
                {
                    
                    // The buffer fills to 49 rows here. The next row takes the else branch,
                    // completing a batch of 50 that is sent at once.
                    if (asistencia.Count < 49)
                        asistencia.Add(asistenciaDtoRow);
                    else
                    {
                        asistencia.Add(asistenciaDtoRow);
                        // SyncAsistencias receives the buffered rows as the array from Arreglo().
                        // Its reply array feeds AgregaListaAsistencia.
                        AsistenciaDto[] listResultDto = wService.SyncAsistencias(asistencia.Arreglo());
                        AgregaListaAsistencia(listResultDto, listAsistencias);
                        asistencia = new AsistenciaRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // After the loop at most 49 rows remain. With 49 input rows, the else branch is
                // never reached and this is the only call.
                if (asistencia.Count != 0)
                {
                    AsistenciaDto[] listResultDto = wService.SyncAsistencias(asistencia.Arreglo());
                    AgregaListaAsistencia(listResultDto, listAsistencias);
                }


                // Final step. The bar is already full after the loop, so this step adds nothing
                // visible when rows exist.
                prgBarSync.PerformStep();

                return listAsistencias;
            }
            catch (Exception e)
            {
                
                // The exception is thrown again to the caller. Replies gathered before the failure
                // are dropped.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPersonal through SyncPersonal in batches of fifty and returns the PersonalDto
        /// replies in batch order.
        /// </summary>
        public List<PersonalDto> EnvioPersonal()
        {

            int i = 0;
            PersonalRows personal = new PersonalRows();
            List<PersonalDto> listPersonalAux = new List<PersonalDto>();
            // The proxy is shared, so this overwrites the Url left by any earlier send.
            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // With 75 rows, Maximum is 75, and Value reaches 75 through the 75 per-row steps.
            prgBarSync.Maximum = DatosPersonal.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                //este ciclo envía los datos al servidor

                personal = new PersonalRows();

                foreach (PersonalDto personalDtoRow in DatosPersonal)
                {
                    
                    // Example with exactly 50 rows: rows 1 to 49 are buffered, and row 50 sees
                    // Count 49, is added and sent. The check after the loop then finds an empty
                    // buffer.
                    if (personal.Count < 49)
                         personal.Add(personalDtoRow);
                    else
                    {
                         personal.Add(personalDtoRow);
                         // Only full batches of 50 are sent inside the loop.
                         PersonalDto[] listResultDto = wService.SyncPersonal(personal.Arreglo());
                         AgregaListaPersonal(listResultDto, listPersonalAux);
                         personal = new PersonalRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the partial tail. With 99 rows that is 49 rows, after one full batch
                // inside the loop.
                if (personal.Count != 0)
                {
                    PersonalDto[] listResultDto = wService.SyncPersonal(personal.Arreglo());
                    AgregaListaPersonal(listResultDto, listPersonalAux);
                }

                // Extra step after the loop, bounded at Maximum.
                prgBarSync.PerformStep();
                return listPersonalAux;
            }
            catch (Exception e)
            {
                
                // Thrown again to the caller. Earlier batches are not undone.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPersonalIngreso through SyncPersonalIngresos in fifty-row batches and returns
        /// the service's replies.
        /// </summary>
        public List<PersonalIngresoDto> EnvioPersonalIngreso()
        {
            int i = 0;
            PersonalIngresoRows personalIngreso = new PersonalIngresoRows();
            List<PersonalIngresoDto> listPersonalIngreso = new List<PersonalIngresoDto>();

            // Each Envio call resets the shared proxy's Url and timeout before any batch is sent.
            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

              

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range matches this collection's row count, so each row is one unit.
            prgBarSync.Maximum = DatosPersonalIngreso.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo es para enviar los datos al servidor

                
                personalIngreso = new PersonalIngresoRows();

                foreach (PersonalIngresoDto personalIngresoDtoRow in DatosPersonalIngreso)
                {
                    
                    // Buffers until 49 rows are held. The next row completes and sends a batch of
                    // 50.
                    if (personalIngreso.Count < 49)
                        personalIngreso.Add(personalIngresoDtoRow);
                    else
                    {
                        personalIngreso.Add(personalIngresoDtoRow);
                        // One service call per full batch. With 200 rows this runs four times and
                        // the tail check finds nothing.
                        PersonalIngresoDto[] listResultDto = wService.SyncPersonalIngresos(personalIngreso.Arreglo());
                        AgregaListaPersonalIngreso(listResultDto, listPersonalIngreso);
                        personalIngreso = new PersonalIngresoRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Tail batch for a row count that is not a multiple of 50, such as the 7 rows left
                // from 107.
                if (personalIngreso.Count != 0)
                {
                    PersonalIngresoDto[] listResultDto = wService.SyncPersonalIngresos(personalIngreso.Arreglo());
                    AgregaListaPersonalIngreso(listResultDto, listPersonalIngreso);
                }


                // Extra final step, which stays at Maximum.
                prgBarSync.PerformStep();
                return listPersonalIngreso;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. The partial result list is not returned.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPersonalBaja through SyncPersonalBajas in fifty-row batches and returns the
        /// replies.
        /// </summary>
        public List<PersonalBajaDto> EnvioPersonalBaja()
        {

            int i = 0;
            PersonalBajaRows personalBaja = new PersonalBajaRows();
            List<PersonalBajaDto> listPersonalBaja = new List<PersonalBajaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
             

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // The bar is sized to this collection's count, and Value is reset from any earlier
            // send.
            prgBarSync.Maximum = DatosPersonalBaja.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo es para enviar los datos al servidor

		
		personalBaja = new PersonalBajaRows();

		foreach (PersonalBajaDto personalBajaDtoRow in DatosPersonalBaja)
		{
					
		// Fewer than 49 buffered rows: only buffer. At 49: add and send 50.
		if (personalBaja.Count < 49)
		    personalBaja.Add(personalBajaDtoRow);
		else
		{
		    personalBaja.Add(personalBajaDtoRow);
		    // The reply array from this call feeds AgregaListaPersonalBaja, which appends it in
		    // order.
		    PersonalBajaDto[] listResultDto = wService.SyncPersonalBajas(personalBaja.Arreglo());
		    AgregaListaPersonalBaja(listResultDto, listPersonalBaja);
		    personalBaja = new PersonalBajaRows();
		}
		prgBarSync.PerformStep();
		i++;

		}

                // Sends any 1 to 49 remaining rows. Nothing is sent when the count was a multiple
                // of 50.
                if (personalBaja.Count != 0)
                {
                    PersonalBajaDto[] listResultDto = wService.SyncPersonalBajas(personalBaja.Arreglo());
                    AgregaListaPersonalBaja(listResultDto, listPersonalBaja);
                }

                // Harmless final step at Maximum.
                prgBarSync.PerformStep();
                return listPersonalBaja;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Replies from earlier batches are lost with the local
                // list.
                throw e;
            }

        }

        //AQUI EL METODO DE PERSONAL SALA        
        public List<PersonalSalaDto> EnvioPersonalSala()
        {
            // Starts the send of DatosPersonalSala through SyncPersonalSala, in batches of fifty.
            int i = 0;
            PersonalSalaRows personalSala = new PersonalSalaRows();
            List<PersonalSalaDto> listPersonalSala = new List<PersonalSalaDto>();

            // Reapplies the current UrlServer and the 420000-millisecond per-call limit to the
            // shared proxy.
            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the number of PersonalSala rows, so each row is one step.
            prgBarSync.Maximum = DatosPersonalSala.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo es para enviar los datos

		personalSala = new PersonalSalaRows();

		foreach (PersonalSalaDto personalSalaDtoRow in DatosPersonalSala)
		{
		    // Buffering rule: under 49, just add. Otherwise the fiftieth row is added and the
		    // batch is sent.
		    if (personalSala.Count < 49)
		        personalSala.Add(personalSalaDtoRow);
		    else
		    {
		        personalSala.Add(personalSalaDtoRow);
		        // Sends exactly 50 rows. With 130 rows this runs twice, and 30 rows go after the
		        // loop.
		        PersonalSalaDto[] listResultDto = wService.SyncPersonalSala(personalSala.Arreglo());
		        AgregaListaPersonalSala(listResultDto, listPersonalSala);
		        personalSala = new PersonalSalaRows();
		    }
		    prgBarSync.PerformStep();
		    i++;

		}

                // Sends the remaining tail, if any.
                if (personalSala.Count != 0)
                {
                    PersonalSalaDto[] listResultDto = wService.SyncPersonalSala(personalSala.Arreglo());
                    AgregaListaPersonalSala(listResultDto, listPersonalSala);
                }



                // Final step, capped at Maximum.
                prgBarSync.PerformStep();
                return listPersonalSala;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Earlier batches stay sent.
                throw e;
            }
        }


        /// <summary>
        /// Sends DatosIndicadorPersonalSync through SyncIndicadorPersonal and returns the
        /// IndicadorPersonalSyncDto replies in batch order.
        /// </summary>
        public List<IndicadorPersonalSyncDto> EnvioIndicadorPersonal()
        {

            int i = 0;
            IndicadorPersonalSyncRows indicadorPersonal = new IndicadorPersonalSyncRows();
            List<IndicadorPersonalSyncDto> listIndicadorPersonalAux = new List<IndicadorPersonalSyncDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals this collection's row count.
            prgBarSync.Maximum = DatosIndicadorPersonalSync.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo es para enviar los datos al servidor
			indicadorPersonal = new IndicadorPersonalSyncRows();

			foreach (IndicadorPersonalSyncDto indicadorPersonalDtoRow in DatosIndicadorPersonalSync)
			{ 
			// Same fifty-row threshold as the other senders: the row that finds 49 already
			// buffered triggers the send.
			if (indicadorPersonal.Count < 49)
			     indicadorPersonal.Add(indicadorPersonalDtoRow);
			else
			{
			    indicadorPersonal.Add(indicadorPersonalDtoRow);
			    // The server reply for this batch. Its length is whatever the service returns.
			    IndicadorPersonalSyncDto[] listResultDto = wService.SyncIndicadorPersonal(indicadorPersonal.Arreglo());
			    AgregaListaIndicadorPersonal(listResultDto, listIndicadorPersonalAux);
			    indicadorPersonal = new IndicadorPersonalSyncRows();
			}
			 prgBarSync.PerformStep();
			 i++;
			 }

                // Sends leftover rows. For 10 rows this is the only call, with all 10.
                if (indicadorPersonal.Count != 0)
                {
                    IndicadorPersonalSyncDto[] listResultDto = wService.SyncIndicadorPersonal(indicadorPersonal.Arreglo());
                    AgregaListaIndicadorPersonal(listResultDto, listIndicadorPersonalAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listIndicadorPersonalAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Earlier batches are not undone.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosNinos through SyncNinos in fifty-row batches and returns the NinoDto replies.
        /// </summary>
        public List<NinoDto> EnvioNinos()
        {
            int i = 0;
            NinoRows nino = new NinoRows();
            List<NinoDto> listNinosAux = new List<NinoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the NinoRows count. An empty collection leaves the bar at 0.
            prgBarSync.Maximum = DatosNinos.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo es para enviar los datos al servidor

		nino = new NinoRows();

		foreach (NinoDto ninoDtoRow in DatosNinos)
		{
		    
		    // Rows go to the buffer until it holds 49. The next row fills it to 50 and triggers
		    // SyncNinos.
		    if (nino.Count < 49)
		        nino.Add(ninoDtoRow);
		    else
		    {
		        nino.Add(ninoDtoRow);
		        // The reply array is appended by AgregaListaNinos before the buffer is replaced.
		        NinoDto[] listResultDto = wService.SyncNinos(nino.Arreglo());
		        AgregaListaNinos(listResultDto, listNinosAux);
		        nino = new NinoRows();
		    }
		    prgBarSync.PerformStep();
		    i++;
		}

                // Tail batch. With 149 rows, two batches of 50 go inside the loop and 49 rows go
                // here.
                if (nino.Count != 0)
                {
                    NinoDto[] listResultDto = wService.SyncNinos(nino.Arreglo());
                    AgregaListaNinos(listResultDto, listNinosAux);
                }

                // Closing step, capped at Maximum.
                prgBarSync.PerformStep();
                return listNinosAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Already-sent batches stay sent.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosSalaNino through SyncSalasNino. The local buffer is named nino but holds
        /// SalaNinoRows.
        /// </summary>
        public List<SalaNinoDto> EnvioSalasNino()
        {
            int i = 0;
            SalaNinoRows nino = new SalaNinoRows();
            List<SalaNinoDto> listNinosAux = new List<SalaNinoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the SalaNino row count.
            prgBarSync.Maximum = DatosSalaNino.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                // este ciclo es para enviar los datos al servidor
		nino = new SalaNinoRows();

		foreach (SalaNinoDto ninoDtoRow in DatosSalaNino)
		{
		    // Below 49 only buffers. The fiftieth row completes a batch that is sent at once.
		    if (nino.Count < 49)
		        nino.Add(ninoDtoRow);
		    else
		    {
		        nino.Add(ninoDtoRow);
		        // One call per 50 rows. Replies go to AgregaListaSalaNino.
		        SalaNinoDto[] listResultDto = wService.SyncSalasNino(nino.Arreglo());
		        AgregaListaSalaNino(listResultDto, listNinosAux);
		        nino = new SalaNinoRows();
		    }
		    prgBarSync.PerformStep();
		    i++;
		}

                // Sends the remaining 1 to 49 rows, if any.
                if (nino.Count != 0)
                {
                    SalaNinoDto[] listResultDto = wService.SyncSalasNino(nino.Arreglo());
                    AgregaListaSalaNino(listResultDto, listNinosAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listNinosAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Replies collected so far are dropped.
                throw e;
            }
        }



         
        /// <summary>
        /// Sends DatosSolicitud through SyncSolicitud in fifty-row batches and returns the
        /// SolicitudDto replies.
        /// </summary>
        public List<SolicitudDto> EnvioSolicitudes()
        {
            int i = 0;
            SolicitudRows solicitud = new SolicitudRows();
            List<SolicitudDto> listSolicitud = new List<SolicitudDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
 

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the Solicitud row count, with a step of one per row.
            prgBarSync.Maximum = DatosSolicitud.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
		solicitud = new SolicitudRows();

		foreach (SolicitudDto solicitudDtoRow in DatosSolicitud)
		{
		    
		    // Buffers up to 49 rows. The next row brings the batch to 50 and sends it.
		    if (solicitud.Count < 49)
		        solicitud.Add(solicitudDtoRow);
		    else
		    {
		        solicitud.Add(solicitudDtoRow);
		        // Full-batch call. With 60 rows it runs once, and 10 rows go after the loop.
		        SolicitudDto[] listResultDto = wService.SyncSolicitud(solicitud.Arreglo());
		        AgregaListaSolicitud(listResultDto, listSolicitud);
		        solicitud = new SolicitudRows();
		    }
		    prgBarSync.PerformStep();
		    i++;
		}
                // Sends the leftover rows. It is skipped when the count is a multiple of 50.
                if (solicitud.Count != 0)
                {
                    SolicitudDto[] listResultDto = wService.SyncSolicitud(solicitud.Arreglo());
                    AgregaListaSolicitud(listResultDto, listSolicitud);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listSolicitud;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosBaja through SyncBaja in fifty-row batches and returns the BajaDto replies.
        /// </summary>
        public List<BajaDto> EnvioBaja()
        {

            int i = 0;
            BajaRows baja = new BajaRows();
            List<BajaDto> listBaja = new List<BajaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the Baja row count.
            prgBarSync.Maximum = DatosBaja.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
		baja = new BajaRows();

		foreach (BajaDto bajaDtoRow in DatosBaja)
		{
		    // Rows are buffered until 49 are held. The fiftieth triggers SyncBaja.
		    if (baja.Count < 49)
		        baja.Add(bajaDtoRow);
		    else
		    {
		        baja.Add(bajaDtoRow);
		        // The reply is appended in order by AgregaListaBaja.
		        BajaDto[] listResultDto = wService.SyncBaja(baja.Arreglo());
		        AgregaListaBaja(listResultDto, listBaja);
		        baja = new BajaRows();
		    }
		    prgBarSync.PerformStep();
		    i++;
		}

                // Tail call for the rows remaining after the last full batch.
                if (baja.Count != 0)
                {
                    BajaDto[] listResultDto = wService.SyncBaja(baja.Arreglo());
                    AgregaListaBaja(listResultDto, listBaja);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listBaja;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Earlier batches stay on the server.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosEmpresaAsegurado through SyncEmpresaAsegurado in batches of fifty and returns
        /// the replies.
        /// </summary>
        public List<EmpresaAseguradoDto> EnvioEmpresaAsegurado()
        {
            int i = 0;
            EmpresaAseguradoRows empresaAsegurado = new EmpresaAseguradoRows();
            List<EmpresaAseguradoDto> listEmpresaAsegurado = new List<EmpresaAseguradoDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the EmpresaAsegurado row count.
            prgBarSync.Maximum = DatosEmpresaAsegurado.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                empresaAsegurado = new EmpresaAseguradoRows();

                foreach (EmpresaAseguradoDto empresaAseguradoDtoRow in DatosEmpresaAsegurado)
                {
                    // Under 49 buffered rows, the row is only added. At 49, it is added and the
                    // batch of 50 is sent.
                    if (empresaAsegurado.Count < 49)
                        empresaAsegurado.Add(empresaAseguradoDtoRow);
                    else
                    {
                        empresaAsegurado.Add(empresaAseguradoDtoRow);
                        // Example: 250 rows cause five calls here and none after the loop.
                        EmpresaAseguradoDto[] listResultDto = wService.SyncEmpresaAsegurado(empresaAsegurado.Arreglo());
                        AgregaListaEmpresaAsegurado(listResultDto, listEmpresaAsegurado);
                        empresaAsegurado = new EmpresaAseguradoRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends a partial final batch when one remains.
                if (empresaAsegurado.Count != 0)
                {
                    EmpresaAseguradoDto[] listResultDto = wService.SyncEmpresaAsegurado(empresaAsegurado.Arreglo());
                    AgregaListaEmpresaAsegurado(listResultDto, listEmpresaAsegurado);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listEmpresaAsegurado;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPersonaAutorizada through SyncPersonaAutorizada in fifty-row batches and
        /// returns the replies.
        /// </summary>
        public List<PersonaAutorizadaDto> EnvioPersonasAutorizadas()
        {
            int i = 0;
            PersonaAutorizadaRows personaAutorizada = new PersonaAutorizadaRows();
            List<PersonaAutorizadaDto> listPersonaAutorizada = new List<PersonaAutorizadaDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the PersonaAutorizada row count.
            prgBarSync.Maximum = DatosPersonaAutorizada.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                personaAutorizada = new PersonaAutorizadaRows();

                foreach (PersonaAutorizadaDto personaAseguradoDtoRow in DatosPersonaAutorizada)
                {
                    // The fifty-row threshold applies here as well: the row that finds 49 buffered
                    // triggers the call.
                    if (personaAutorizada.Count < 49)
                        personaAutorizada.Add(personaAseguradoDtoRow);
                    else
                    {
                        personaAutorizada.Add(personaAseguradoDtoRow);
                        // Reply rows are appended by AgregaListaPersonaAutorizada before the
                        // buffer is renewed.
                        PersonaAutorizadaDto[] listResultDto = wService.SyncPersonaAutorizada(personaAutorizada.Arreglo());
                        AgregaListaPersonaAutorizada(listResultDto, listPersonaAutorizada);
                        personaAutorizada = new PersonaAutorizadaRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }


                // Sends the leftover rows. A single row, for example, is sent here alone.
                if (personaAutorizada.Count != 0)
                {
                    PersonaAutorizadaDto[] listResultDto = wService.SyncPersonaAutorizada(personaAutorizada.Arreglo());
                    AgregaListaPersonaAutorizada(listResultDto, listPersonaAutorizada);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPersonaAutorizada;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosEvDProgramacionNinoExamen through SyncEvDProgramacionNinoExamen in batches of
        /// fifty and returns the replies.
        /// </summary>
        public List<EvDProgramacionNinoExamenDto> EnvioEvDProgramacionNinoExamen()
        {
            int i = 0;
            EvDProgramacionNinoExamenRows evDProgramacionNinoExamen = new EvDProgramacionNinoExamenRows();
            List<EvDProgramacionNinoExamenDto> listEvDProgramacionNinoExamen = new List<EvDProgramacionNinoExamenDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the number of EvDProgramacionNinoExamen rows.
            prgBarSync.Maximum = DatosEvDProgramacionNinoExamen.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                evDProgramacionNinoExamen = new EvDProgramacionNinoExamenRows();

                foreach (EvDProgramacionNinoExamenDto evDProgramacionNinoExamenDtoRow in DatosEvDProgramacionNinoExamen)
                {
                    // Buffers up to 49 rows, then sends on the fiftieth.
                    if (evDProgramacionNinoExamen.Count < 49)
                        evDProgramacionNinoExamen.Add(evDProgramacionNinoExamenDtoRow);
                    else
                    {
                        evDProgramacionNinoExamen.Add(evDProgramacionNinoExamenDtoRow);
                        // One service call per 50 rows. Each can take up to the 420000-millisecond
                        // limit.
                        EvDProgramacionNinoExamenDto[] listResultDto = wService.SyncEvDProgramacionNinoExamen(evDProgramacionNinoExamen.Arreglo());
                        AgregaListaEvDProgramacionNinoExamen(listResultDto, listEvDProgramacionNinoExamen);
                        evDProgramacionNinoExamen = new EvDProgramacionNinoExamenRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }


                // Sends the final partial batch.
                if (evDProgramacionNinoExamen.Count != 0)
                {
                    EvDProgramacionNinoExamenDto[] listResultDto = wService.SyncEvDProgramacionNinoExamen(evDProgramacionNinoExamen.Arreglo());
                    AgregaListaEvDProgramacionNinoExamen(listResultDto, listEvDProgramacionNinoExamen);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listEvDProgramacionNinoExamen;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosEvDRespuestaExamen through SyncEvDRespuestaExamen in fifty-row batches and
        /// returns the replies.
        /// </summary>
        public List<EvDRespuestaExamenDto> EnvioEvDRespuestaExamen()
        {
            int i = 0;
            EvDRespuestaExamenRows evDRespuestaExamen = new EvDRespuestaExamenRows();
            List<EvDRespuestaExamenDto> listEvDRespuestaExamen = new List<EvDRespuestaExamenDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the EvDRespuestaExamen row count.
            prgBarSync.Maximum = DatosEvDRespuestaExamen.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                evDRespuestaExamen = new EvDRespuestaExamenRows();

                foreach (EvDRespuestaExamenDto evDRespuestaExamenDtoRow in DatosEvDRespuestaExamen)
                {
                    // Rows accumulate until 49. The next row completes a batch of 50 and sends it.
                    if (evDRespuestaExamen.Count < 49)
                        evDRespuestaExamen.Add(evDRespuestaExamenDtoRow);
                    else
                    {
                        evDRespuestaExamen.Add(evDRespuestaExamenDtoRow);
                        // Replies are appended in order by AgregaListaEvDRespuestaExamen.
                        EvDRespuestaExamenDto[] listResultDto = wService.SyncEvDRespuestaExamen(evDRespuestaExamen.Arreglo());
                        AgregaListaEvDRespuestaExamen(listResultDto, listEvDRespuestaExamen);
                        evDRespuestaExamen = new EvDRespuestaExamenRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Tail batch, such as the 3 rows left from 53.
                if (evDRespuestaExamen.Count != 0)
                {
                    EvDRespuestaExamenDto[] listResultDto = wService.SyncEvDRespuestaExamen(evDRespuestaExamen.Arreglo());
                    AgregaListaEvDRespuestaExamen(listResultDto, listEvDRespuestaExamen);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listEvDRespuestaExamen;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosNinoResponsable through SyncNinoResponsable in fifty-row batches and returns
        /// the replies.
        /// </summary>
        public List<NinoResponsableDto> EnvioNinoResponsable()
        {
            int i = 0;
            NinoResponsableRows ninoResponsable = new NinoResponsableRows();
            List<NinoResponsableDto> listNinoResponsable = new List<NinoResponsableDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the NinoResponsable row count.
            prgBarSync.Maximum = DatosNinoResponsable.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                ninoResponsable = new NinoResponsableRows();

                foreach (NinoResponsableDto ninoResponsableDtoRow in DatosNinoResponsable)
                {
                    // The fifty-row threshold applies: rows are buffered below 49, and the next
                    // one sends.
                    if (ninoResponsable.Count < 49)
                        ninoResponsable.Add(ninoResponsableDtoRow);
                    else
                    {
                        ninoResponsable.Add(ninoResponsableDtoRow);
                        // Full-batch call. Its reply goes to AgregaListaNinoResponsable.
                        NinoResponsableDto[] listResultDto = wService.SyncNinoResponsable(ninoResponsable.Arreglo());
                        AgregaListaNinoResponsable(listResultDto, listNinoResponsable);
                        ninoResponsable = new NinoResponsableRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends the remainder, if any.
                if (ninoResponsable.Count != 0)
                {
                    NinoResponsableDto[] listResultDto = wService.SyncNinoResponsable(ninoResponsable.Arreglo());
                    AgregaListaNinoResponsable(listResultDto, listNinoResponsable);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listNinoResponsable;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }




        /// <summary>
        /// Sends DatosAsistenciaPersonaAut through the service method SyncAsistenciasPersonalAut in
        /// batches of fifty and returns the replies.
        /// </summary>
        public List<AsistenciaPersonaAutDto> EnvioAsistenciasPersonasAut()
        {
            int i = 0;
            AsistenciaPersonaAutRows asistencia = new AsistenciaPersonaAutRows();
            List<AsistenciaPersonaAutDto> listAsistencias = new List<AsistenciaPersonaAutDto>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals this collection's row count.
            prgBarSync.Maximum = DatosAsistenciaPersonaAut.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;


            try
            {
                asistencia = new AsistenciaPersonaAutRows();

                foreach (AsistenciaPersonaAutDto asistenciaDtoRow in DatosAsistenciaPersonaAut)
                {
                    // Buffers below 49 rows. At 49 it adds one more and sends 50.
                    if (asistencia.Count < 49)
                        asistencia.Add(asistenciaDtoRow);
                    else
                    {
                        asistencia.Add(asistenciaDtoRow);
                        // Replies are appended by AgregaListaAsistenciaPersonaAut.
                        AsistenciaPersonaAutDto[] listResultDto = wService.SyncAsistenciasPersonalAut(asistencia.Arreglo());
                        AgregaListaAsistenciaPersonaAut(listResultDto, listAsistencias);
                        asistencia = new AsistenciaPersonaAutRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends the leftover rows after the loop.
                if (asistencia.Count != 0)
                {
                    AsistenciaPersonaAutDto[] listResultDto = wService.SyncAsistenciasPersonalAut(asistencia.Arreglo());
                    AgregaListaAsistenciaPersonaAut(listResultDto, listAsistencias);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listAsistencias;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }



        /// <summary>
        /// Sends DatosNinosTallaPeso in batches of fifty. The service replies with strings that
        /// AgregaListaNinosTallaPeso turns into NinosTallaPesoDtoSync objects, so the result list
        /// is built from parsed JSON.
        /// </summary>
        public List<NinosTallaPesoDtoSync> EnvioNinoTallaPeso()
        {
            int i = 0;
            NinosTallaPesoRows ninosTallaPeso = new NinosTallaPesoRows();
            List<NinosTallaPesoDtoSync> listNinosTallaPeso = new List<NinosTallaPesoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the NinosTallaPeso row count.
            prgBarSync.Maximum = DatosNinosTallaPeso.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                ninosTallaPeso = new NinosTallaPesoRows();

                foreach (NinosTallaPesoDtoSync ninoTallaPesoDtoRow in DatosNinosTallaPeso)
                {
                    // The fifty-row threshold applies: the row that finds 49 buffered triggers
                    // SyncNinoTallaPeso.
                    if (ninosTallaPeso.Count < 49)
                        ninosTallaPeso.Add(ninoTallaPesoDtoRow);
                    else
                    {
                        ninosTallaPeso.Add(ninoTallaPesoDtoRow);
                        // The reply is an array of strings, one JSON document per result. A string
                        // that fails to parse throws inside AgregaListaNinosTallaPeso and ends the
                        // run.
                        String[] listResultDto = wService.SyncNinoTallaPeso(ninosTallaPeso.Arreglo());
                        AgregaListaNinosTallaPeso(listResultDto, listNinosTallaPeso);
                        ninosTallaPeso = new NinosTallaPesoRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends and parses the final partial batch.
                if (ninosTallaPeso.Count != 0)
                {
                    String[] listResultDto = wService.SyncNinoTallaPeso(ninosTallaPeso.Arreglo());
                    AgregaListaNinosTallaPeso(listResultDto, listNinosTallaPeso);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listNinosTallaPeso;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. This includes parse errors from the JSON replies.
                throw e;
            }
        }


        /// <summary>
        /// Sends DatosDiscapacidadNino through SyncDiscapacidadNino and returns the replies parsed
        /// from JSON strings into DiscapacidadNinoDtoSync.
        /// </summary>
        public List<DiscapacidadNinoDtoSync> EnvioDiscapacidadNino()
        {
            int i = 0;
            DiscapacidadNinoRows discapacidadNino = new DiscapacidadNinoRows();
            List<DiscapacidadNinoDtoSync> listDiscapacidadNino = new List<DiscapacidadNinoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the DiscapacidadNino row count.
            prgBarSync.Maximum = DatosDiscapacidadNino.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                discapacidadNino = new DiscapacidadNinoRows();

                foreach (DiscapacidadNinoDtoSync discapacidadNinoDtoRow in DatosDiscapacidadNino)
                {
                    
                    // Buffers below 49 rows. The next row completes a batch of 50.
                    if (discapacidadNino.Count < 49)
                        discapacidadNino.Add(discapacidadNinoDtoRow);
                    else
                    {
                        discapacidadNino.Add(discapacidadNinoDtoRow);
                        // String replies, parsed one by one by AgregaListaDiscapacidadNino.
                        String[] listResultDto = wService.SyncDiscapacidadNino(discapacidadNino.Arreglo());
                        AgregaListaDiscapacidadNino(listResultDto, listDiscapacidadNino);
                        discapacidadNino = new DiscapacidadNinoRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the rows left after the last full batch.
                if (discapacidadNino.Count != 0)
                {
                    String[] listResultDto = wService.SyncDiscapacidadNino(discapacidadNino.Arreglo());
                    AgregaListaDiscapacidadNino(listResultDto, listDiscapacidadNino);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listDiscapacidadNino;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }


        /// <summary>
        /// Sends DatosJustificacion through SyncJustificacion. The string replies are parsed with
        /// JsonConvert in AgregaListaJustificacion.
        /// </summary>
        public List<JustificacionDtoSync> EnvioJustificacion()
        {
            int i = 0;
            JustificacionRows justificacion = new JustificacionRows();
            List<JustificacionDtoSync> listJustificacion = new List<JustificacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the Justificacion row count.
            prgBarSync.Maximum = DatosJustificacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
		justificacion = new JustificacionRows();

		foreach (JustificacionDtoSync justificacionAuxRow in DatosJustificacion)
		{
		    // Same threshold: below 49 buffer, otherwise add the fiftieth row and send.
		    if (justificacion.Count< 49)
		        justificacion.Add(justificacionAuxRow);
		    else
		    {
		        justificacion.Add(justificacionAuxRow);
		        // JSON string replies for this batch of 50.
		        String[] listResultDto = wService.SyncJustificacion(justificacion.Arreglo());
		        AgregaListaJustificacion(listResultDto, listJustificacion);
		        justificacion = new JustificacionRows();
		    }
		    prgBarSync.PerformStep();
		    i++;
		}

		// Count > 0 is equivalent to the != 0 checks elsewhere, since Count is never negative.
		if (justificacion.Count > 0)
		{
		    String[] listResultDto = wService.SyncJustificacion(justificacion.Arreglo());
		    AgregaListaJustificacion(listResultDto, listJustificacion);
		}

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listJustificacion;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }


        /// <summary>
        /// Appends one batch reply to the running result list in array order. An empty reply adds
        /// nothing. A null reply throws at Length, and the exception leaves through the calling
        /// Envio method.
        /// </summary>
        public void AgregaListaAsegurados(AseguradoDto[] listResultDto, List<AseguradoDto> listAsegurados)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listAsegurados.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Copies the batch reply into the result list in order. It is called once per batch, so
        /// the list grows batch after batch.
        /// </summary>
        public void AgregaListaPersonal(PersonalDto[] listResultDto, List<PersonalDto> listPersonal)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonal.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the PersonalIngreso reply elements in order to the caller's list.
        /// </summary>
        public void AgregaListaPersonalIngreso(PersonalIngresoDto[] listResultDto, List<PersonalIngresoDto> listPersonalIngreso)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalIngreso.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the PersonalBaja reply elements in order. The same list receives every batch of
        /// a run.
        /// </summary>
        public void AgregaListaPersonalBaja(PersonalBajaDto[] listResultDto, List<PersonalBajaDto> listPersonalBaja)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalBaja.Add(listResultDto[i]);
            }
        }



        /// <summary>
        /// Appends the PersonalSala reply elements in order.
        /// </summary>
        public void AgregaListaPersonalSala(PersonalSalaDto[] listResultDto, List<PersonalSalaDto> listPersonalSala)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonalSala.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the IndicadorPersonal reply elements in order.
        /// </summary>
        public void AgregaListaIndicadorPersonal(IndicadorPersonalSyncDto[] listResultDto, List<IndicadorPersonalSyncDto> listIndicadorPersonal)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listIndicadorPersonal.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the Nino reply elements in order.
        /// </summary>
        public void AgregaListaNinos(NinoDto[] listResultDto, List<NinoDto> listNinos)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listNinos.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the SalaNino reply elements in order.
        /// </summary>
        public void AgregaListaSalaNino(SalaNinoDto[] listResultDto, List<SalaNinoDto> listSalaNino)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listSalaNino.Add(listResultDto[i]);
            }
        }
        /// <summary>
        /// Appends the Asistencia reply elements in order.
        /// </summary>
        public void AgregaListaAsistencia(AsistenciaDto[] listResultDto, List<AsistenciaDto> listAsistencia)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listAsistencia.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the Solicitud reply elements in order.
        /// </summary>
        public void AgregaListaSolicitud(SolicitudDto[] listResultDto, List<SolicitudDto> listSolicitud)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listSolicitud.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the Baja reply elements in order.
        /// </summary>
        public void AgregaListaBaja(BajaDto[] listResultDto, List<BajaDto> listBaja)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listBaja.Add(listResultDto[i]);
            }
        }

        /// <summary>
        /// Appends the EmpresaAsegurado reply elements in order.
        /// </summary>
        public void AgregaListaEmpresaAsegurado(EmpresaAseguradoDto[] listResultDto, List<EmpresaAseguradoDto> listEmpresaAsegurado)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEmpresaAsegurado.Add(listResultDto[i]);                
            }
        }
        /// <summary>
        /// Appends the PersonaAutorizada reply elements in order.
        /// </summary>
        public void AgregaListaPersonaAutorizada(PersonaAutorizadaDto[] listResultDto, List<PersonaAutorizadaDto> listPersonaAutorizada)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPersonaAutorizada.Add(listResultDto[i]);
            }
        }
        /// <summary>
        /// Appends the EvDProgramacionNinoExamen reply elements in order.
        /// </summary>
        public void AgregaListaEvDProgramacionNinoExamen(EvDProgramacionNinoExamenDto[] listResultDto, List<EvDProgramacionNinoExamenDto> listEvDProgramacionNinoExamen)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEvDProgramacionNinoExamen.Add(listResultDto[i]);
            }
        }
        /// <summary>
        /// Appends the EvDRespuestaExamen reply elements in order.
        /// </summary>
        public void AgregaListaEvDRespuestaExamen(EvDRespuestaExamenDto[] listResultDto, List<EvDRespuestaExamenDto> listEvDRespuestaExamen)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listEvDRespuestaExamen.Add(listResultDto[i]);
            }
        }
        /// <summary>
        /// Appends the NinoResponsable reply elements in order.
        /// </summary>
        public void AgregaListaNinoResponsable(NinoResponsableDto[] listResultDto, List<NinoResponsableDto> listNinoResponsable)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listNinoResponsable.Add(listResultDto[i]);
            }
        }
        /// <summary>
        /// Appends the AsistenciaPersonaAut reply elements in order.
        /// </summary>
        public void AgregaListaAsistenciaPersonaAut(AsistenciaPersonaAutDto[] listResultDto, List<AsistenciaPersonaAutDto> listAsistenciaPersonaAut)
        {
            for (int i = 0; i < listResultDto.Length; i++)
            {
               listAsistenciaPersonaAut.Add(listResultDto[i]);               
            }
        }
        /// <summary>
        /// Turns each reply string into one NinosTallaPesoDtoSync and appends it, so the number of
        /// results equals the number of strings returned. A new serializer is built for every
        /// batch.
        /// </summary>
        public void AgregaListaNinosTallaPeso(String[] listResultDto, List<NinosTallaPesoDtoSync> listNinosTallaPeso)
        {
            // JavaScriptSerializer comes from System.Web.Script.Serialization, the same parser
            // used by the Pca, CartillaVacunacion, ExamenMedico and Version readers.
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
               listNinosTallaPeso.Add(jsonSerializer.Deserialize<NinosTallaPesoDtoSync>(listResultDto[i]));
            }
        }
        /// <summary>
        /// Parses each reply string into a DiscapacidadNinoDtoSync and appends it in order. A
        /// string that is not valid JSON throws, which ends the whole send.
        /// </summary>
        public void AgregaListaDiscapacidadNino(String[] listResultDto, List<DiscapacidadNinoDtoSync> listDiscapacidadNino)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();
            
            for (int i = 0; i < listResultDto.Length; i++)
            {
                listDiscapacidadNino.Add(jsonSerializer.Deserialize<DiscapacidadNinoDtoSync>(listResultDto[i]));
            }
        }
        /// <summary>
        /// Uses Newtonsoft JsonConvert, unlike the other string readers. A reply string holding the
        /// JSON literal null adds a null entry to the list.
        /// </summary>
        public void AgregaListaJustificacion(String[] listResultDto, List<JustificacionDtoSync> listJustificacion)
        {

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listJustificacion.Add(JsonConvert.DeserializeObject<JustificacionDtoSync>(listResultDto[i]));
            }
        }
        #region "PCA"
        /// <summary>
        /// Pending rows for EnvioPca_ConcentradoRaciones. Like the other Pca collections, it is
        /// read only through Count and enumeration and is not emptied by a send.
        /// </summary>
        private Pca_ConcentradoRacionesRows datosPca_ConcentradoRaciones = new Pca_ConcentradoRacionesRows();
        public Pca_ConcentradoRacionesRows DatosPca_ConcentradoRaciones
        {
            get { return datosPca_ConcentradoRaciones; }
            set { datosPca_ConcentradoRaciones = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_Censo.
        /// </summary>
        private Pca_CensoRows datosPca_Censo = new Pca_CensoRows();

        public Pca_CensoRows DatosPca_Censo
        {
            get { return datosPca_Censo; }
            set { datosPca_Censo = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_Censo_Detalle.
        /// </summary>
        private Pca_Censo_DetalleRows datosPca_Censo_Detalle = new Pca_Censo_DetalleRows();

        public Pca_Censo_DetalleRows DatosPca_Censo_Detalle
        {
            get { return datosPca_Censo_Detalle; }
            set { datosPca_Censo_Detalle = value; }
        }


        /// <summary>
        /// Rows for EnvioPca_CatProveedor.
        /// </summary>
        private Pca_CatProveedorRows datosPca_CatProveedor = new Pca_CatProveedorRows();

        public Pca_CatProveedorRows DatosPca_CatProveedor
        {
            get { return datosPca_CatProveedor; }
            set { datosPca_CatProveedor = value; }
        }
        
        /// <summary>
        /// Rows for EnvioPca_OrdenCompra.
        /// </summary>
        private Pca_OrdenCompraRows datosPca_OrdenCompra = new Pca_OrdenCompraRows();

        public Pca_OrdenCompraRows DatosPca_OrdenCompra
        {
            get { return datosPca_OrdenCompra; }
            set { datosPca_OrdenCompra = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_OrdenCompra_Detalle.
        /// </summary>
        private Pca_OrdenCompra_DetalleRows datosPca_OrdenCompra_Detalle = new Pca_OrdenCompra_DetalleRows();

        public Pca_OrdenCompra_DetalleRows DatosPca_OrdenCompra_Detalle
        {
            get { return datosPca_OrdenCompra_Detalle; }
            set { datosPca_OrdenCompra_Detalle = value; }
        }
        
        /// <summary>
        /// Rows for EnvioPca_MinutaDesarrollada.
        /// </summary>
        private Pca_MinutaDesarrolladaRows datosPca_MinutaDesarrollada = new Pca_MinutaDesarrolladaRows();

        public Pca_MinutaDesarrolladaRows DatosPca_MinutaDesarrollada
        {
            get { return datosPca_MinutaDesarrollada; }
            set { datosPca_MinutaDesarrollada = value; }
        }
        
        /// <summary>
        /// Rows for EnvioPca_MinutaDesarrollada_Detalle.
        /// </summary>
        private Pca_MinutaDesarrollada_DetalleRows datosPca_MinutaDesarrollada_Detalle = new Pca_MinutaDesarrollada_DetalleRows();

        public Pca_MinutaDesarrollada_DetalleRows DatosPca_MinutaDesarrollada_Detalle
        {
            get { return datosPca_MinutaDesarrollada_Detalle; }
            set { datosPca_MinutaDesarrollada_Detalle = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_IntercambioTiempoAlimentacion.
        /// </summary>
        private Pca_IntercambioTiempoAlimentacionRows datosPca_IntercambioTiempoAlimentacion = new Pca_IntercambioTiempoAlimentacionRows();

        public Pca_IntercambioTiempoAlimentacionRows DatosPca_IntercambioTiempoAlimentacion
        {
            get { return datosPca_IntercambioTiempoAlimentacion; }
            set { datosPca_IntercambioTiempoAlimentacion = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_ControlFrutasMinutaDesarrollada.
        /// </summary>
        private Pca_ControlFrutasMinutaDesarrolladaRows datosPca_ControlFrutasMinutaDesarrollada = new Pca_ControlFrutasMinutaDesarrolladaRows();

        public Pca_ControlFrutasMinutaDesarrolladaRows DatosPca_ControlFrutasMinutaDesarrollada
        {
            get { return datosPca_ControlFrutasMinutaDesarrollada; }
            set { datosPca_ControlFrutasMinutaDesarrollada = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_StockAlimentos_Detalle. Its element type is
        /// Pca_StockAlimentos_DetalleDtoDSync.
        /// </summary>
        private Pca_StockAlimentos_DetalleRows datosPca_StockAlimentos_Detalle = new Pca_StockAlimentos_DetalleRows();

        public Pca_StockAlimentos_DetalleRows DatosPca_StockAlimentos_Detalle
        {
            get { return datosPca_StockAlimentos_Detalle; }
            set { datosPca_StockAlimentos_Detalle = value; }
        }

        /// <summary>
        /// Rows for EnvioPca_MovimientosStock.
        /// </summary>
        private Pca_MovimientosStockRows datosPca_MovimientosStock = new Pca_MovimientosStockRows();

        public Pca_MovimientosStockRows DatosPca_MovimientosStock
        {
            get { return datosPca_MovimientosStock; }
            set { datosPca_MovimientosStock = value; }
        }



        /// <summary>
        /// Parses each JSON reply string into a Pca_ConcentradoRacionesDtoSync and appends it in
        /// reply order.
        /// </summary>
        public void AgregaListaPca_ConcentradoRaciones(String[] listResultDto, List<Pca_ConcentradoRacionesDtoSync> listPca_ConcentradoRaciones)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_ConcentradoRaciones.Add(jsonSerializer.Deserialize<Pca_ConcentradoRacionesDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_Censo reply string and appends the result. One serializer is used per
        /// batch.
        /// </summary>
        public void AgregaListaPca_Censo(String[] listResultDto, List<Pca_CensoDtoSync> listPca_Censo)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_Censo.Add(jsonSerializer.Deserialize<Pca_CensoDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_Censo_Detalle reply string in order.
        /// </summary>
        public void AgregaListaPca_Censo_Detalle(String[] listResultDto, List<Pca_Censo_DetalleDtoSync> listPca_Censo_Detalle)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_Censo_Detalle.Add(jsonSerializer.Deserialize<Pca_Censo_DetalleDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_CatProveedor reply string in order.
        /// </summary>
        public void AgregaListaPca_CatProveedor(String[] listResultDto, List<Pca_CatProveedorDtoSync> listPca_CatProveedor)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_CatProveedor.Add(jsonSerializer.Deserialize<Pca_CatProveedorDtoSync>(listResultDto[i]));
            }
        }


        /// <summary>
        /// Parses each Pca_OrdenCompra reply string in order.
        /// </summary>
        public void AgregaListaPca_OrdenCompra(String[] listResultDto, List<Pca_OrdenCompraDtoSync> listPca_OrdenCompra)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_OrdenCompra.Add(jsonSerializer.Deserialize<Pca_OrdenCompraDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_OrdenCompra_Detalle reply string in order.
        /// </summary>
        public void AgregaListaPca_OrdenCompra_Detalle(String[] listResultDto, List<Pca_OrdenCompra_DetalleDtoSync> listPca_OrdenCompra_Detalle)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_OrdenCompra_Detalle.Add(jsonSerializer.Deserialize<Pca_OrdenCompra_DetalleDtoSync>(listResultDto[i]));
            }
        }


        /// <summary>
        /// Parses each Pca_MinutaDesarrollada reply string in order.
        /// </summary>
        public void AgregaListaPca_MinutaDesarrollada(String[] listResultDto, List<Pca_MinutaDesarrolladaDtoSync> listPca_MinutaDesarrollada)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_MinutaDesarrollada.Add(jsonSerializer.Deserialize<Pca_MinutaDesarrolladaDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_MinutaDesarrollada_Detalle reply string in order.
        /// </summary>
        public void AgregaListaPca_MinutaDesarrollada_Detalle(String[] listResultDto, List<Pca_MinutaDesarrollada_DetalleDtoSync> listPca_MinutaDesarrollada_Detalle)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_MinutaDesarrollada_Detalle.Add(jsonSerializer.Deserialize<Pca_MinutaDesarrollada_DetalleDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_IntercambioTiempoAlimentacion reply string in order.
        /// </summary>
        public void AgregaListaPca_IntercambioTiempoAlimentacion(String[] listResultDto, List<Pca_IntercambioTiempoAlimentacionDtoSync> listPca_IntercambioTiempoAlimentacion)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_IntercambioTiempoAlimentacion.Add(jsonSerializer.Deserialize<Pca_IntercambioTiempoAlimentacionDtoSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_ControlFrutasMinutaDesarrollada reply string in order.
        /// </summary>
        public void AgregaListaPca_ControlFrutasMinutaDesarrollada(String[] listResultDto, List<Pca_ControlFrutasMinutaDesarrolladaDtoSync> listPca_ControlFrutasMinutaDesarrollada)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_ControlFrutasMinutaDesarrollada.Add(jsonSerializer.Deserialize<Pca_ControlFrutasMinutaDesarrolladaDtoSync>(listResultDto[i]));
            }
        }


        /// <summary>
        /// Parses each reply string into Pca_StockAlimentos_DetalleDtoDSync, the same type the
        /// matching Datos collection holds.
        /// </summary>
        public void AgregaListaPca_StockAlimentos_Detalle(String[] listResultDto, List<Pca_StockAlimentos_DetalleDtoDSync> listPca_StockAlimentos_Detalle)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_StockAlimentos_Detalle.Add(jsonSerializer.Deserialize<Pca_StockAlimentos_DetalleDtoDSync>(listResultDto[i]));
            }
        }

        /// <summary>
        /// Parses each Pca_MovimientosStock reply string in order.
        /// </summary>
        public void AgregaListaPca_MovimientosStock(String[] listResultDto, List<Pca_MovimientosStockDtoSync> listPca_MovimientosStock)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listPca_MovimientosStock.Add(jsonSerializer.Deserialize<Pca_MovimientosStockDtoSync>(listResultDto[i]));
            }
        }


        /// <summary>
        /// Sends DatosPca_ConcentradoRaciones through SyncPca_ConcentradoRaciones in fifty-row
        /// batches and returns the replies parsed from JSON strings.
        /// </summary>
        public List<Pca_ConcentradoRacionesDtoSync> EnvioPca_ConcentradoRaciones()
        {

            int i = 0;
            Pca_ConcentradoRacionesRows pca_concentradoraciones = new Pca_ConcentradoRacionesRows();
            List<Pca_ConcentradoRacionesDtoSync> listPca_ConcentradoRacionesAux = new List<Pca_ConcentradoRacionesDtoSync>();

            // Resets the shared proxy's Url and its 420000-millisecond per-call limit.
            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the ConcentradoRaciones row count.
            prgBarSync.Maximum = DatosPca_ConcentradoRaciones.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {

                pca_concentradoraciones = new Pca_ConcentradoRacionesRows();

                foreach (Pca_ConcentradoRacionesDtoSync Pca_ConcentradoRacionesDtoRow in DatosPca_ConcentradoRaciones)
                {
                    // Below 49 buffered rows, the row is only added. The row that finds 49
                    // completes and sends a batch of 50.
                    if (pca_concentradoraciones.Count < 49)
                        pca_concentradoraciones.Add(Pca_ConcentradoRacionesDtoRow);
                    else
                    {
                        pca_concentradoraciones.Add(Pca_ConcentradoRacionesDtoRow);
                        // String replies are parsed immediately, so a bad string stops the run
                        // before later batches are sent.
                        String[] listResultDto = wService.SyncPca_ConcentradoRaciones(pca_concentradoraciones.Arreglo());
                        AgregaListaPca_ConcentradoRaciones(listResultDto, listPca_ConcentradoRacionesAux);
                        pca_concentradoraciones = new Pca_ConcentradoRacionesRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the tail batch, such as the 20 rows left from 70.
                if (pca_concentradoraciones.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_ConcentradoRaciones(pca_concentradoraciones.Arreglo());
                    AgregaListaPca_ConcentradoRaciones(listResultDto, listPca_ConcentradoRacionesAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_ConcentradoRacionesAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }


        /// <summary>
        /// Sends DatosPca_Censo through SyncPca_Censo in batches of fifty and returns the parsed
        /// replies.
        /// </summary>
        public List<Pca_CensoDtoSync> EnvioPca_Censo()
        {

            int i = 0;
            Pca_CensoRows pca_censo = new Pca_CensoRows();
            List<Pca_CensoDtoSync> listPca_CensoAux = new List<Pca_CensoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the Pca_Censo row count.
            prgBarSync.Maximum = DatosPca_Censo.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {

                

                pca_censo = new Pca_CensoRows();

                foreach (Pca_CensoDtoSync Pca_CensoDtoRow in DatosPca_Censo)
                {
                    // The fifty-row threshold applies.
                    if (pca_censo.Count < 49)
                        pca_censo.Add(Pca_CensoDtoRow);
                    else
                    {
                        pca_censo.Add(Pca_CensoDtoRow);
                        // One call per 50 rows, followed by parsing of the string reply.
                        String[] listResultDto = wService.SyncPca_Censo(pca_censo.Arreglo());
                        AgregaListaPca_Censo(listResultDto, listPca_CensoAux);
                        pca_censo = new Pca_CensoRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the remaining rows.
                if (pca_censo.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_Censo(pca_censo.Arreglo());
                    AgregaListaPca_Censo(listResultDto, listPca_CensoAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_CensoAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_Censo_Detalle through SyncPca_Censo_Detalle in batches of fifty and
        /// returns the parsed replies.
        /// </summary>
        public List<Pca_Censo_DetalleDtoSync> EnvioPca_Censo_Detalle()
        {

            int i = 0;
            Pca_Censo_DetalleRows pca_censo_detalle = new Pca_Censo_DetalleRows();
            List<Pca_Censo_DetalleDtoSync> listPca_Censo_DetalleAux = new List<Pca_Censo_DetalleDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the Censo_Detalle row count.
            prgBarSync.Maximum = DatosPca_Censo_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {

                pca_censo_detalle = new Pca_Censo_DetalleRows();

                foreach (Pca_Censo_DetalleDtoSync Pca_Censo_DetalleDtoRow in DatosPca_Censo_Detalle)
                {
                    // Buffers to 49 rows. The next row sends a batch of 50.
                    if (pca_censo_detalle.Count < 49)
                        pca_censo_detalle.Add(Pca_Censo_DetalleDtoRow);
                    else
                    {
                        pca_censo_detalle.Add(Pca_Censo_DetalleDtoRow);
                        // Full-batch call. Its string reply goes to AgregaListaPca_Censo_Detalle.
                        String[] listResultDto = wService.SyncPca_Censo_Detalle(pca_censo_detalle.Arreglo());
                        AgregaListaPca_Censo_Detalle(listResultDto, listPca_Censo_DetalleAux);
                        pca_censo_detalle = new Pca_Censo_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }


                // Sends the leftover rows, if any.
                if (pca_censo_detalle.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_Censo_Detalle(pca_censo_detalle.Arreglo());
                    AgregaListaPca_Censo_Detalle(listResultDto, listPca_Censo_DetalleAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_Censo_DetalleAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_CatProveedor through SyncPca_CatProveedor in batches of fifty and returns
        /// the parsed replies.
        /// </summary>
        public List<Pca_CatProveedorDtoSync> EnvioPca_CatProveedor()
        {

            int i = 0;
            Pca_CatProveedorRows pca_cat_proveedor = new Pca_CatProveedorRows();
            List<Pca_CatProveedorDtoSync> listPca_CatProveedorAux = new List<Pca_CatProveedorDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the CatProveedor row count.
            prgBarSync.Maximum = DatosPca_CatProveedor.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {



                pca_cat_proveedor = new Pca_CatProveedorRows();

                foreach (Pca_CatProveedorDtoSync Pca_CatProveedorDtoRow in DatosPca_CatProveedor)
                {
                    // Same fifty-row threshold.
                    if (pca_cat_proveedor.Count < 49)
                        pca_cat_proveedor.Add(Pca_CatProveedorDtoRow);
                    else
                    {
                        pca_cat_proveedor.Add(Pca_CatProveedorDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_CatProveedor(pca_cat_proveedor.Arreglo());
                        AgregaListaPca_CatProveedor(listResultDto, listPca_CatProveedorAux);
                        pca_cat_proveedor = new Pca_CatProveedorRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the final partial batch.
                if (pca_cat_proveedor.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_CatProveedor(pca_cat_proveedor.Arreglo());
                    AgregaListaPca_CatProveedor(listResultDto, listPca_CatProveedorAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_CatProveedorAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_OrdenCompra through SyncPca_OrdenCompra in batches of fifty and returns
        /// the parsed replies.
        /// </summary>
        public List<Pca_OrdenCompraDtoSync> EnvioPca_OrdenCompra()
        {

            int i = 0;
            Pca_OrdenCompraRows pca_orden_compra = new Pca_OrdenCompraRows();
            List<Pca_OrdenCompraDtoSync> listPca_OrdenCompraAux = new List<Pca_OrdenCompraDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the OrdenCompra row count.
            prgBarSync.Maximum = DatosPca_OrdenCompra.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                

                pca_orden_compra = new Pca_OrdenCompraRows();

                foreach (Pca_OrdenCompraDtoSync Pca_OrdenCompraDtoRow in DatosPca_OrdenCompra)
                {
                    // Buffers below 49 rows, then sends on the fiftieth.
                    if (pca_orden_compra.Count < 49)
                        pca_orden_compra.Add(Pca_OrdenCompraDtoRow);
                    else
                    {
                        pca_orden_compra.Add(Pca_OrdenCompraDtoRow);
                        // Full-batch call. Its reply is parsed by AgregaListaPca_OrdenCompra.
                        String[] listResultDto = wService.SyncPca_OrdenCompra(pca_orden_compra.Arreglo());
                        AgregaListaPca_OrdenCompra(listResultDto, listPca_OrdenCompraAux);
                        pca_orden_compra = new Pca_OrdenCompraRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends any remaining rows.
                if (pca_orden_compra.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_OrdenCompra(pca_orden_compra.Arreglo());
                    AgregaListaPca_OrdenCompra(listResultDto, listPca_OrdenCompraAux);
                }


                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_OrdenCompraAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_OrdenCompra_Detalle through SyncPca_OrdenCompra_Detalle in batches of
        /// fifty and returns the parsed replies.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleDtoSync> EnvioPca_OrdenCompra_Detalle()
        {

            int i = 0;
            Pca_OrdenCompra_DetalleRows pca_orden_compra_detalle = new Pca_OrdenCompra_DetalleRows();
            List<Pca_OrdenCompra_DetalleDtoSync> listPca_OrdenCompra_DetalleAux = new List<Pca_OrdenCompra_DetalleDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the OrdenCompra_Detalle row count.
            prgBarSync.Maximum = DatosPca_OrdenCompra_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {



                pca_orden_compra_detalle = new Pca_OrdenCompra_DetalleRows();

                foreach (Pca_OrdenCompra_DetalleDtoSync Pca_OrdenCompra_DetalleDtoRow in DatosPca_OrdenCompra_Detalle)
                {
                    // Same fifty-row threshold.
                    if (pca_orden_compra_detalle.Count < 49)
                        pca_orden_compra_detalle.Add(Pca_OrdenCompra_DetalleDtoRow);
                    else
                    {
                        pca_orden_compra_detalle.Add(Pca_OrdenCompra_DetalleDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_OrdenCompra_Detalle(pca_orden_compra_detalle.Arreglo());
                        AgregaListaPca_OrdenCompra_Detalle(listResultDto, listPca_OrdenCompra_DetalleAux);
                        pca_orden_compra_detalle = new Pca_OrdenCompra_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the tail batch.
                if (pca_orden_compra_detalle.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_OrdenCompra_Detalle(pca_orden_compra_detalle.Arreglo());
                    AgregaListaPca_OrdenCompra_Detalle(listResultDto, listPca_OrdenCompra_DetalleAux);
                }


                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_OrdenCompra_DetalleAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_MinutaDesarrollada through SyncPca_MinutaDesarrollada in batches of fifty
        /// and returns the parsed replies.
        /// </summary>
        public List<Pca_MinutaDesarrolladaDtoSync> EnvioPca_MinutaDesarrollada()
        {

            int i = 0;
            Pca_MinutaDesarrolladaRows pca_minuta_desarrollada = new Pca_MinutaDesarrolladaRows();
            List<Pca_MinutaDesarrolladaDtoSync> listPca_MinutaDesarrolladaAux = new List<Pca_MinutaDesarrolladaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the MinutaDesarrollada row count.
            prgBarSync.Maximum = DatosPca_MinutaDesarrollada.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {

                pca_minuta_desarrollada = new Pca_MinutaDesarrolladaRows();

                foreach (Pca_MinutaDesarrolladaDtoSync Pca_MinutaDesarrolladaDtoRow in DatosPca_MinutaDesarrollada)
                {
                    // Buffers to 49 rows. The fiftieth sends the batch.
                    if (pca_minuta_desarrollada.Count < 49)
                        pca_minuta_desarrollada.Add(Pca_MinutaDesarrolladaDtoRow);
                    else
                    {
                        pca_minuta_desarrollada.Add(Pca_MinutaDesarrolladaDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_MinutaDesarrollada(pca_minuta_desarrollada.Arreglo());
                        AgregaListaPca_MinutaDesarrollada(listResultDto, listPca_MinutaDesarrolladaAux);
                        pca_minuta_desarrollada = new Pca_MinutaDesarrolladaRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }


                // Sends the leftover rows.
                if (pca_minuta_desarrollada.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_MinutaDesarrollada(pca_minuta_desarrollada.Arreglo());
                    AgregaListaPca_MinutaDesarrollada(listResultDto, listPca_MinutaDesarrolladaAux);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_MinutaDesarrolladaAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_MinutaDesarrollada_Detalle through SyncPca_MinutaDesarrollada_Detalle in
        /// batches of fifty and returns the parsed replies.
        /// </summary>
        public List<Pca_MinutaDesarrollada_DetalleDtoSync> EnvioPca_MinutaDesarrollada_Detalle()
        {

            int i = 0;
            Pca_MinutaDesarrollada_DetalleRows pca_minuta_desarrollada_detalle = new Pca_MinutaDesarrollada_DetalleRows();
            List<Pca_MinutaDesarrollada_DetalleDtoSync> listPca_MinutaDesarrollada_DetalleAux = new List<Pca_MinutaDesarrollada_DetalleDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals this collection's row count.
            prgBarSync.Maximum = DatosPca_MinutaDesarrollada_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
              
                pca_minuta_desarrollada_detalle = new Pca_MinutaDesarrollada_DetalleRows();

                foreach (Pca_MinutaDesarrollada_DetalleDtoSync Pca_MinutaDesarrollada_DetalleDtoRow in DatosPca_MinutaDesarrollada_Detalle)
                {
                    // Same fifty-row threshold.
                    if (pca_minuta_desarrollada_detalle.Count < 49)
                        pca_minuta_desarrollada_detalle.Add(Pca_MinutaDesarrollada_DetalleDtoRow);
                    else
                    {
                        pca_minuta_desarrollada_detalle.Add(Pca_MinutaDesarrollada_DetalleDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_MinutaDesarrollada_Detalle(pca_minuta_desarrollada_detalle.Arreglo());
                        AgregaListaPca_MinutaDesarrollada_Detalle(listResultDto, listPca_MinutaDesarrollada_DetalleAux);
                        pca_minuta_desarrollada_detalle = new Pca_MinutaDesarrollada_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }


                // Sends the final partial batch.
                if (pca_minuta_desarrollada_detalle.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_MinutaDesarrollada_Detalle(pca_minuta_desarrollada_detalle.Arreglo());
                    AgregaListaPca_MinutaDesarrollada_Detalle(listResultDto, listPca_MinutaDesarrollada_DetalleAux);
                }


                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_MinutaDesarrollada_DetalleAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_IntercambioTiempoAlimentacion through
        /// SyncPca_IntercambioTiempoAlimentacion in batches of fifty and returns the parsed
        /// replies.
        /// </summary>
        public List<Pca_IntercambioTiempoAlimentacionDtoSync> EnvioPca_IntercambioTiempoAlimentacion()
        {

            int i = 0;
            Pca_IntercambioTiempoAlimentacionRows pca_IntercambioTiempoAlimentacion = new Pca_IntercambioTiempoAlimentacionRows();
            List<Pca_IntercambioTiempoAlimentacionDtoSync> listPca_IntercambioTiempoAlimentacionAux = new List<Pca_IntercambioTiempoAlimentacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is this collection's row count.
            prgBarSync.Maximum = DatosPca_IntercambioTiempoAlimentacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                

                pca_IntercambioTiempoAlimentacion = new Pca_IntercambioTiempoAlimentacionRows();

                foreach (Pca_IntercambioTiempoAlimentacionDtoSync Pca_IntercambioTiempoAlimentacionDtoRow in DatosPca_IntercambioTiempoAlimentacion)
                {
                    // Buffers below 49 rows. The next row completes a batch of 50.
                    if (pca_IntercambioTiempoAlimentacion.Count < 49)
                        pca_IntercambioTiempoAlimentacion.Add(Pca_IntercambioTiempoAlimentacionDtoRow);
                    else
                    {
                        pca_IntercambioTiempoAlimentacion.Add(Pca_IntercambioTiempoAlimentacionDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_IntercambioTiempoAlimentacion(pca_IntercambioTiempoAlimentacion.Arreglo());
                        AgregaListaPca_IntercambioTiempoAlimentacion(listResultDto, listPca_IntercambioTiempoAlimentacionAux);
                        pca_IntercambioTiempoAlimentacion = new Pca_IntercambioTiempoAlimentacionRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the remaining rows.
                if (pca_IntercambioTiempoAlimentacion.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_IntercambioTiempoAlimentacion(pca_IntercambioTiempoAlimentacion.Arreglo());
                    AgregaListaPca_IntercambioTiempoAlimentacion(listResultDto, listPca_IntercambioTiempoAlimentacionAux);
                }


                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_IntercambioTiempoAlimentacionAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_ControlFrutasMinutaDesarrollada through
        /// SyncPca_ControlFrutasMinutaDesarrollada in batches of fifty and returns the parsed
        /// replies.
        /// </summary>
        public List<Pca_ControlFrutasMinutaDesarrolladaDtoSync> EnvioPca_ControlFrutasMinutaDesarrollada()
        {

            int i = 0;
            Pca_ControlFrutasMinutaDesarrolladaRows pca_ControlFrutasMinutaDesarrollada = new Pca_ControlFrutasMinutaDesarrolladaRows();
            List<Pca_ControlFrutasMinutaDesarrolladaDtoSync> listPca_ControlFrutasMinutaDesarrolladaAux = new List<Pca_ControlFrutasMinutaDesarrolladaDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals this collection's row count.
            prgBarSync.Maximum = DatosPca_ControlFrutasMinutaDesarrollada.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                
                pca_ControlFrutasMinutaDesarrollada = new Pca_ControlFrutasMinutaDesarrolladaRows();

                foreach (Pca_ControlFrutasMinutaDesarrolladaDtoSync Pca_ControlFrutasMinutaDesarrolladaDtoRow in DatosPca_ControlFrutasMinutaDesarrollada)
                {
                    // Same fifty-row threshold.
                    if (pca_ControlFrutasMinutaDesarrollada.Count < 49)
                        pca_ControlFrutasMinutaDesarrollada.Add(Pca_ControlFrutasMinutaDesarrolladaDtoRow);
                    else
                    {
                        pca_ControlFrutasMinutaDesarrollada.Add(Pca_ControlFrutasMinutaDesarrolladaDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_ControlFrutasMinutaDesarrollada(pca_ControlFrutasMinutaDesarrollada.Arreglo());
                        AgregaListaPca_ControlFrutasMinutaDesarrollada(listResultDto, listPca_ControlFrutasMinutaDesarrolladaAux);
                        pca_ControlFrutasMinutaDesarrollada = new Pca_ControlFrutasMinutaDesarrolladaRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the tail batch.
                if (pca_ControlFrutasMinutaDesarrollada.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_ControlFrutasMinutaDesarrollada(pca_ControlFrutasMinutaDesarrollada.Arreglo());
                    AgregaListaPca_ControlFrutasMinutaDesarrollada(listResultDto, listPca_ControlFrutasMinutaDesarrolladaAux);
                }



                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_ControlFrutasMinutaDesarrolladaAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_StockAlimentos_Detalle through SyncPca_StockAlimentos_Detalle in batches
        /// of fifty and returns the replies as Pca_StockAlimentos_DetalleDtoDSync.
        /// </summary>
        public List<Pca_StockAlimentos_DetalleDtoDSync> EnvioPca_StockAlimentos_Detalle()
        {

            int i = 0;
            Pca_StockAlimentos_DetalleRows pca_StockAlimentos_Detalle = new Pca_StockAlimentos_DetalleRows();
            List<Pca_StockAlimentos_DetalleDtoDSync> listPca_StockAlimentos_DetalleAux = new List<Pca_StockAlimentos_DetalleDtoDSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the StockAlimentos_Detalle row count.
            prgBarSync.Maximum = DatosPca_StockAlimentos_Detalle.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                

                pca_StockAlimentos_Detalle = new Pca_StockAlimentos_DetalleRows();

                foreach (Pca_StockAlimentos_DetalleDtoDSync Pca_StockAlimentos_DetalleDtoRow in DatosPca_StockAlimentos_Detalle)
                {
                    // Buffers to 49 rows, then sends on the fiftieth.
                    if (pca_StockAlimentos_Detalle.Count < 49)
                        pca_StockAlimentos_Detalle.Add(Pca_StockAlimentos_DetalleDtoRow);
                    else
                    {
                        pca_StockAlimentos_Detalle.Add(Pca_StockAlimentos_DetalleDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_StockAlimentos_Detalle(pca_StockAlimentos_Detalle.Arreglo());
                        AgregaListaPca_StockAlimentos_Detalle(listResultDto, listPca_StockAlimentos_DetalleAux);
                        pca_StockAlimentos_Detalle = new Pca_StockAlimentos_DetalleRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the leftover rows.
                if (pca_StockAlimentos_Detalle.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_StockAlimentos_Detalle(pca_StockAlimentos_Detalle.Arreglo());
                    AgregaListaPca_StockAlimentos_Detalle(listResultDto, listPca_StockAlimentos_DetalleAux);
                }


                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_StockAlimentos_DetalleAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }

        /// <summary>
        /// Sends DatosPca_MovimientosStock through SyncPca_MovimientosStock in batches of fifty and
        /// returns the parsed replies.
        /// </summary>
        public List<Pca_MovimientosStockDtoSync> EnvioPca_MovimientosStock()
        {

            int i = 0;
            Pca_MovimientosStockRows pca_MovimientosStock = new Pca_MovimientosStockRows();
            List<Pca_MovimientosStockDtoSync> listPca_MovimientosStockAux = new List<Pca_MovimientosStockDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;
            
            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the MovimientosStock row count.
            prgBarSync.Maximum = DatosPca_MovimientosStock.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                

                pca_MovimientosStock = new Pca_MovimientosStockRows();

                foreach (Pca_MovimientosStockDtoSync Pca_MovimientosStockDtoRow in DatosPca_MovimientosStock)
                {
                    // Same fifty-row threshold.
                    if (pca_MovimientosStock.Count < 49)
                        pca_MovimientosStock.Add(Pca_MovimientosStockDtoRow);
                    else
                    {
                        pca_MovimientosStock.Add(Pca_MovimientosStockDtoRow);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncPca_MovimientosStock(pca_MovimientosStock.Arreglo());
                        AgregaListaPca_MovimientosStock(listResultDto, listPca_MovimientosStockAux);
                        pca_MovimientosStock = new Pca_MovimientosStockRows();
                    }
                    prgBarSync.PerformStep();
                    i++;

                }

                // Sends the final partial batch.
                if (pca_MovimientosStock.Count != 0)
                {
                    String[] listResultDto = wService.SyncPca_MovimientosStock(pca_MovimientosStock.Arreglo());
                    AgregaListaPca_MovimientosStock(listResultDto, listPca_MovimientosStockAux);
                }


                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listPca_MovimientosStockAux;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }
        }
        #endregion

        #region "isConnected"
        /// <summary>
        /// Looks only at this machine's own addresses and never contacts UrlServer or the service.
        /// It returns true when the first address found for the host name differs from the loopback
        /// address, and false otherwise.
        /// </summary>
        public Boolean isConnected()
        {
            try
            {
                string strHostName = "";
                // Name of the local machine, which is then resolved to its own addresses.
                strHostName = Dns.GetHostName();
                // Resolves the local host name to its address list. Only element 0 of that list is
                // used below.
                IPHostEntry iphostentry = Dns.GetHostByName(strHostName);
                // Compares the text of the first address with the text of IPAddress.Loopback,
                // 127.0.0.1. An empty address list throws at index 0 and is caught below.
                return (iphostentry.AddressList[0].ToString() != IPAddress.Loopback.ToString());
            }
            catch
            {
                // Any exception from the name lookup, the resolution or the indexing becomes false
                // instead of propagating.
                return false;
            }

        }
        #endregion

        #region CartillaVacunacionSync

        /// <summary>
        /// Rows for EnvioCartillaVacunacion. It starts empty, so that method returns an empty list
        /// until rows are assigned.
        /// </summary>
        private CartillaVacunacionRows datosCartillaVacunacion = new CartillaVacunacionRows();
        public CartillaVacunacionRows DatosCartillaVacunacion
        {
            get { return datosCartillaVacunacion; }
            set { datosCartillaVacunacion = value; }
        }

        /// <summary>
        /// Parses each reply string into a CartillaVacunacionDtoSync and appends it in reply order.
        /// A string that does not parse throws.
        /// </summary>
        public void AgregaListaCartillaVacunacion(String[] listResultDto, List<CartillaVacunacionDtoSync> listCartillaVacunacion)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listCartillaVacunacion.Add(jsonSerializer.Deserialize<CartillaVacunacionDtoSync>(listResultDto[i]));
            }
        }
        /// <summary>
        /// Sends DatosCartillaVacunacion through SyncCartillaVacunacion in fifty-row batches and
        /// returns the parsed replies.
        /// </summary>
        public List<CartillaVacunacionDtoSync> EnvioCartillaVacunacion()
        {
            int i = 0;
            CartillaVacunacionRows mCartillaVacunacionRows = new CartillaVacunacionRows();
            List<CartillaVacunacionDtoSync> listCartillaVacunacion = new List<CartillaVacunacionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the CartillaVacunacion row count.
            prgBarSync.Maximum = DatosCartillaVacunacion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                mCartillaVacunacionRows = new CartillaVacunacionRows();

                foreach (CartillaVacunacionDtoSync itCartillaVacunacionDtoSync in DatosCartillaVacunacion)
                {
                    // Below 49 buffered rows the row is only added. At 49, the fiftieth row is
                    // added and the batch is sent. Example: 101 rows give two calls of 50 and one
                    // call of 1.
                    if (mCartillaVacunacionRows.Count < 49)
                        mCartillaVacunacionRows.Add(itCartillaVacunacionDtoSync);
                    else
                    {
                        mCartillaVacunacionRows.Add(itCartillaVacunacionDtoSync);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncCartillaVacunacion(mCartillaVacunacionRows.Arreglo());
                        AgregaListaCartillaVacunacion(listResultDto, listCartillaVacunacion);
                        mCartillaVacunacionRows = new CartillaVacunacionRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends the remaining 1 to 49 rows, if any.
                if (mCartillaVacunacionRows.Count != 0)
                {
                    String[] listResultDto = wService.SyncCartillaVacunacion(mCartillaVacunacionRows.Arreglo());
                    AgregaListaCartillaVacunacion(listResultDto, listCartillaVacunacion);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listCartillaVacunacion;
            }
            catch (Exception e)
            {

                // Thrown again to the caller. Earlier batches stay sent.
                throw e;
            }

        }
        #endregion

        #region ExamenMedicoSync

        /// <summary>
        /// Rows for EnvioExamenMedico. It is read only through Count and enumeration.
        /// </summary>
        private ExamenMedicoRows datosExamenMedico = new ExamenMedicoRows();
        public ExamenMedicoRows DatosExamenMedico
        {
            get { return datosExamenMedico; }
            set { datosExamenMedico = value; }
        }

        /// <summary>
        /// Parses each ExamenMedico reply string in order into the caller's list.
        /// </summary>
        public void AgregaListaExamenMedico(String[] listResultDto, List<ExamenMedicoDtoSync> listExamenMedico)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listExamenMedico.Add(jsonSerializer.Deserialize<ExamenMedicoDtoSync>(listResultDto[i]));
            }
        }
        /// <summary>
        /// Sends DatosExamenMedico through SyncExamenMedico in fifty-row batches and returns the
        /// parsed replies.
        /// </summary>
        public List<ExamenMedicoDtoSync> EnvioExamenMedico()
        {
            int i = 0;
            ExamenMedicoRows mExamenMedicoRows = new ExamenMedicoRows();
            List<ExamenMedicoDtoSync> listExamenMedico = new List<ExamenMedicoDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Bar range equals the ExamenMedico row count.
            prgBarSync.Maximum = DatosExamenMedico.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                mExamenMedicoRows = new ExamenMedicoRows();

                foreach (ExamenMedicoDtoSync itExamenMedicoDtoSync in DatosExamenMedico)
                {
                    // Same fifty-row threshold as every other sender.
                    if (mExamenMedicoRows.Count < 49)
                        mExamenMedicoRows.Add(itExamenMedicoDtoSync);
                    else
                    {
                        mExamenMedicoRows.Add(itExamenMedicoDtoSync);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncExamenMedico(mExamenMedicoRows.Arreglo());
                        AgregaListaExamenMedico(listResultDto, listExamenMedico);
                        mExamenMedicoRows = new ExamenMedicoRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends the tail batch.
                if (mExamenMedicoRows.Count != 0)
                {
                    String[] listResultDto = wService.SyncExamenMedico(mExamenMedicoRows.Arreglo());
                    AgregaListaExamenMedico(listResultDto, listExamenMedico);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listExamenMedico;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }

        }
        #endregion
        #region VersionSync

        /// <summary>
        /// Rows for EnvioVersion.
        /// </summary>
        private VersionRows datosVersion = new VersionRows();
        public VersionRows DatosVersion
        {
            get { return datosVersion; }
            set { datosVersion = value; }
        }

        /// <summary>
        /// Parses each Version reply string in order into the caller's list.
        /// </summary>
        public void AgregaListaVersion(String[] listResultDto, List<VersionDtoSync> listVersion)
        {
            JavaScriptSerializer jsonSerializer = new JavaScriptSerializer();

            for (int i = 0; i < listResultDto.Length; i++)
            {
                listVersion.Add(jsonSerializer.Deserialize<VersionDtoSync>(listResultDto[i]));
            }
        }
        /// <summary>
        /// Sends DatosVersion through SyncVersion in fifty-row batches and returns the parsed
        /// replies.
        /// </summary>
        public List<VersionDtoSync> EnvioVersion()
        {
            int i = 0;
            VersionRows mVersionRows = new VersionRows();
            List<VersionDtoSync> listVersion = new List<VersionDtoSync>();

            wService.Url = UrlServer;
            wService.Timeout = 420 * 1000;

            if (prgBarSync == (ProgressBar)null)
                prgBarSync = new ProgressBar();

            // Maximum is the Version row count. With no rows, the bar stays at 0 and no call is
            // made.
            prgBarSync.Maximum = DatosVersion.Count;
            prgBarSync.Step = 1;
            prgBarSync.Value = 0;

            try
            {
                mVersionRows = new VersionRows();

                foreach (VersionDtoSync itVersionDtoSync in DatosVersion)
                {
                    // Buffers to 49 rows. The fiftieth triggers SyncVersion.
                    if (mVersionRows.Count < 49)
                        mVersionRows.Add(itVersionDtoSync);
                    else
                    {
                        mVersionRows.Add(itVersionDtoSync);
                        // Full-batch call with a string reply.
                        String[] listResultDto = wService.SyncVersion(mVersionRows.Arreglo());
                        AgregaListaVersion(listResultDto, listVersion);
                        mVersionRows = new VersionRows();
                    }
                    prgBarSync.PerformStep();
                    i++;
                }

                // Sends the leftover rows.
                if (mVersionRows.Count != 0)
                {
                    String[] listResultDto = wService.SyncVersion(mVersionRows.Arreglo());
                    AgregaListaVersion(listResultDto, listVersion);
                }

                // Final step at Maximum.
                prgBarSync.PerformStep();
                return listVersion;
            }
            catch (Exception e)
            {

                // Thrown again to the caller.
                throw e;
            }

        }
        #endregion
    }
}
