/*
 * Runs a Windows service that launches a data sync a fixed number of times a day, at hours spread
 * between a configured start and end hour. CargaValores reads the configuration and
 * CalculaLanzamientos turns it into dtMonitor, one row per launch hour with a launched flag. Every
 * 30 minutes the monitor timer checks whether the earliest unlaunched hour has arrived; if so it
 * hands over to the sync timer and stops itself. The sync timer probes the server, runs the sync,
 * flags that hour, saves the last-sync time and re-enables the monitor, so only one timer is
 * active at a time.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.ServiceProcess;
using System.Timers;
using System.Xml;
using System.Windows.Forms;

namespace BELDETORSyncWindowsService
{
    public partial class BELDETORSyncWindowsService : System.ServiceProcess.ServiceBase
    {
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Writes to the service's own event log; its source and log name are set in OnStart,
        /// before any entry is written.
        /// </summary>
        private System.Diagnostics.EventLog oEventos = new EventLog ();
        /// <summary>
        /// Every 30 minutes decides whether a launch hour is due; it is disabled while the sync
        /// timer is running.
        /// </summary>
        private System.Timers.Timer timerMonitoreoLanza;
        /// <summary>
        /// Fires 10 minutes after being started and performs the sync; only the monitor timer
        /// starts it.
        /// </summary>
        private System.Timers.Timer timerBELDETORSync;
        
        private AldeVan.LogSync log;
               
        /// <summary>
        /// Number of launch hours per day, which is also the number of rows CalculaLanzamientos
        /// builds.
        /// </summary>
        private int numIntentos = 0;
        /// <summary>
        /// Date the launched flags in dtMonitor belong to; a different current date means they must
        /// be reset.
        /// </summary>
        private DateTime fechaMonitor = System.DateTime.Today;
        /// <summary>
        /// Remembers across a pause whether the sync timer was running, so OnContinue restores only
        /// that timer's state.
        /// </summary>
        private bool syncActivoAlPausar = false;
        /// <summary>
        /// Only the hour part, before the first ':', is used by CalculaLanzamientos; the same
        /// applies to horaFin.
        /// </summary>
        private string horaInicio = "";
        private string horaFin = "";
        /// <summary>
        /// Empty means no previous sync, so every launch hour starts unlaunched.
        /// </summary>
        private string ultimaSync = "";

        AldeVan.PruebaServicioWeb objPruebaServicio = new AldeVan.PruebaServicioWeb();
        /// <summary>
        /// Columns are "Hora" (Int16) and "Lanzado" ("0" or "1"), added in OnStart.
        /// </summary>
        private DataTable dtMonitor = new DataTable();
        private DataSet dsConfig = new DataSet();
        AldeVan.DatasetConfigWindowsSrv objDatasetConfig = new AldeVan.DatasetConfigWindowsSrv();		

        public BELDETORSyncWindowsService()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Sets up the event log, the monitor table and both timers, but starts only the monitor;
        /// any failure is logged, the timers are stopped and the exception is rethrown so the start
        /// fails.
        /// </summary>
        protected override void OnStart(string[] args)
        {
            try
            {
                // The source must be registered before oEventos can write under it, so it is
                // created on the first run.
                if (!EventLog.Exists("BELDETORSyncSmartClientWindowsService"))
                {
                    EventLog.CreateEventSource("BeldetorSyncSrvW", "BELDETORSyncSmartClientWindowsService");
                }
                //Configurando el origen
                oEventos.Source = "BeldetorSyncSrvW";
                oEventos.Log = "BELDETORSyncSmartClientWindowsService";

                timerMonitoreoLanza = new System.Timers.Timer();
                timerBELDETORSync = new System.Timers.Timer();

                DataColumn dc = new DataColumn("Hora");
                dc.DataType = System.Type.GetType("System.Int16");
                DataColumn dc2 = new DataColumn("Lanzado");

                // Clearing first stops a second OnStart on the same instance from adding columns
                // with duplicate names, which DataTable rejects.
                dtMonitor.Columns.Clear();

                dtMonitor.Columns.Add(dc);
                dtMonitor.Columns.Add(dc2);

                CargaValores();
                
                //                                                   HORA   MIN   SEG   MMS
                //Cada 30 minutos revisa la tabla que monitorea el lanzamiento de la sincronización
                timerMonitoreoLanza.Interval = (1000 * 60 * 30);
                timerMonitoreoLanza.Elapsed += new ElapsedEventHandler(timerMonitoreoLanza_Elapsed);
                // The first check comes 30 minutes after start, not immediately.
                timerMonitoreoLanza.Start();
                
                // The interval is 600,000 ms, 10 minutes; the timer is not started here.
                timerBELDETORSync.Interval = 60000 * 10;
                timerBELDETORSync.Elapsed += new ElapsedEventHandler(timerBELDETORSync_Elapsed);

            }
            catch (Exception exception)
            {
                EscribeEnLog("El Servicio de Sincronización del sistema IxdeVio "
                    + "no ha podido ser iniciado.  Mensaje:  " + exception.Message);

                //Lanzo MENSAJE DE ERROR                
                oEventos.WriteEntry("El Servicio de Sincronización del sistema IxdeVio "
                    + "no ha podido ser iniciado.  Mensaje:  " + exception.Message
                        , EventLogEntryType.Error);
                                       
                // Stops both timers before rethrowing, so nothing fires on a service that failed
                // to start.
                OnStop();
                throw;
            }
        }

        protected override void OnPause()
        {
            // Saved before disabling, since afterwards Enabled is always false.
            syncActivoAlPausar = timerBELDETORSync.Enabled;
            timerMonitoreoLanza.Enabled = false;
            timerBELDETORSync.Enabled = false;
            base.OnPause();
        }

        protected override void OnContinue()
        {
            // Reloads the config and rebuilds the schedule before resuming. The monitor comes back
            // on, and the sync timer only if it was running when the service paused.
            CargaValores();
            timerMonitoreoLanza.Enabled = true;
            timerBELDETORSync.Enabled = syncActivoAlPausar;
            
            base.OnContinue();
        }

        protected override void OnStop()
        {
            timerMonitoreoLanza.Stop();
            timerBELDETORSync.Stop();
        }

        # region timers

        /// <summary>
        /// Resets the flags once per new day, then starts the sync timer when the current hour has
        /// reached the earliest unlaunched launch hour.
        /// </summary>
        private void timerMonitoreoLanza_Elapsed(object sender, ElapsedEventArgs e)
        {
            //Busca si ya se lanzó en ese espacio de 30 minutos
            //Si alguna vez cruza el tiempo en su monitoreo ya se lanza automáticamente
            //En el timer de sincronización

            //Si ya es otro dia, primero modifico el estado a 0 de todos de la tabla monitor

            if (System.DateTime.Today != fechaMonitor)
            {
                // A date different from the one the flags belong to means a new day, so all flags
                // are cleared once for that day.
                fechaMonitor = System.DateTime.Today;
                for (int i = 0; i <= dtMonitor.Rows.Count - 1; i++)
                {
                    dtMonitor.Rows[i]["Lanzado"] = "0";
                }

                // Commits the reset so the rows carry no pending changes before they are queried.
                dtMonitor.AcceptChanges();
            }

            // ********** Cálculo hora de ejecución programada **************//

            if (dtMonitor.Select("Lanzado='0'", "").Length < 1)
            {
                // No incrementa tráfico de red si ya no hay lanzamientos por hacer
                return;
            }
            else
            {
                // Example: with rows 8, 11, 14 and 17 where 8 and 11 are flagged "1", this yields
                // "14".
                string minHora = dtMonitor.Compute("min(Hora)", "Lanzado='0'").ToString();

                // The Enabled check stops a second start while a sync launch is already pending.
                if ((System.DateTime.Now.Hour >= int.Parse(minHora)) && (timerBELDETORSync.Enabled == false))
                {
                    timerBELDETORSync.Start();
                    // The monitor stays off until the sync handler re-enables it in its finally
                    // block.
                    timerMonitoreoLanza.Enabled = false;
                    return;
                }
            }

        }

        /// <summary>
        /// Reads the server addresses from Servers.xml, and if the BELDETOR server answers, runs
        /// the sync and marks the earliest unlaunched hour as done.
        /// </summary>
        private void timerBELDETORSync_Elapsed(object sender, ElapsedEventArgs e)
        {
            XmlDocument xml = new XmlDocument();

            string rutaXmlServers;

            XmlNode rootServers;
            XmlNode serverBELDETOR;
            XmlNode serverPlaCA;

            try
            {
                // The service folder stands at the root of the system drive (SystemDrive, e.g. "C:").
                rutaXmlServers = Environment.GetEnvironmentVariable("SystemDrive") + @"\BeldetorSyncSrvW\Servers.xml";
                xml.Load(rutaXmlServers);

                rootServers = xml.DocumentElement;
                // Selects the first Server element anywhere under the root whose Name child has
                // the given text.
                serverBELDETOR = rootServers.SelectSingleNode("descendant::Server[Name='BELDETORSync']");
                serverPlaCA = rootServers.SelectSingleNode("descendant::Server[Name='PlaCASync']");
            }
            catch (FileNotFoundException fnfe)
            {
                EscribeEnLog("No se encontró el archivo Servers.xml para su lectura. " + fnfe.ToString());
                return;
            }

            string AddressBELDETOR = serverBELDETOR.SelectSingleNode("Address").InnerText;
            string AddressPlaCA = serverPlaCA.SelectSingleNode("Address").InnerText;

            // Only the BELDETOR address is probed; the PlaCA address is passed on unchecked.
            if (DetectaRed(AddressBELDETOR))
            {
                try
                {
                    // Disabled before the sync runs so the timer cannot fire again while the sync
                    // is still working.
                    timerBELDETORSync.Enabled = false;

                    // *********** Realizo la sincronización
                    
                  AldeVan.DataSync sincroniza = new AldeVan.DataSync();
                  sincroniza.SincronizaIxdeVio(AddressBELDETOR, null, null, null, AddressPlaCA);

                    // *********** Actualiza tabla de monitoreo de la sincronización
              
                  int hora = int.Parse(dtMonitor.Compute("min(Hora)", "Lanzado='0'").ToString());
                  // Only the earliest unlaunched hour is flagged per run. If it is 17:00 and both
                  // 14 and 17 are open, 14 is flagged, and the next monitor tick starts another
                  // sync for 17.
                  for (int i = 0; i <= dtMonitor.Rows.Count - 1; i++)
                  {
                      if (int.Parse(dtMonitor.Rows[i]["Hora"].ToString()) == hora)
                      {
                          dtMonitor.Rows[i]["Lanzado"] = "1";
                          dtMonitor.AcceptChanges();
                      }
                  }

                  try
                  {
                      // Its failure is logged separately, so the hour stays flagged even if the
                      // last-sync time cannot be saved.
                      objDatasetConfig.GuardaUltimaSync();
                  }
                  catch (Exception es)
                  {
                      EscribeEnLog("No fué posible Guardar el archivo de configuracion ConfigBeldetorSyncWindowsService.xml.   " + es.Message);

                  }
                  
              }
              catch (Exception ex)
              {
                  EscribeEnLog("No fué posible lanzar el proceso de sincronizacion.   Hora: " + System.DateTime.Now.ToShortTimeString() + ".  " + ex.Message);
              }
              finally
              {
                  // Runs only when the probe succeeds. When it fails, the sync timer stays enabled
                  // and the monitor stays off, so the probe repeats every 10 minutes until the
                  // server answers.
                  timerMonitoreoLanza.Enabled = true;
              }

            }
        }


        #endregion


        #region métodos de apoyo y validaciones


        /// <summary>
        /// Loads the four settings from the first row of the config dataset, falling back to the
        /// defaults if the file is missing or cannot be read, and always rebuilds the launch
        /// schedule afterwards.
        /// </summary>
        private void CargaValores()
        {

            try
            {

                dsConfig = objDatasetConfig.ObtenValoresDataset();

                // Any parse failure here goes to the general catch, which logs it and switches
                // every setting to its default.
                numIntentos = int.Parse(ValidaCadena(dsConfig.Tables[0].Rows[0]["NumIntentos"], tipoValor.NumIntentos));
                horaInicio = ValidaCadena(dsConfig.Tables[0].Rows[0]["HoraInicio"], tipoValor.HoraInicio);
                horaFin = ValidaCadena(dsConfig.Tables[0].Rows[0]["HoraFin"], tipoValor.HoraFin);
                ultimaSync = ValidaCadena(dsConfig.Tables[0].Rows[0]["UltimaSync"], tipoValor.UltimaSync);
            }
            catch (FileNotFoundException fnfe)
            {
                // A missing file is not logged; a default dataset is created in its place.
                System.Console.WriteLine(fnfe.Message);
                dsConfig = objDatasetConfig.CreaDatasetDefault();
                CargaValoresDefault();
            }
            catch (Exception oEx)
            {
                EscribeEnLog("No se ha podido cargar el Archivo ConfigBeldetorSyncWindowsService.xml, " +
                " Se utilizan parámetros por Default en BELDETORSyncWindowsService.  " + System.DateTime.Now + oEx.Message);

                CargaValoresDefault();
            }
            // Runs on every path, so the schedule always matches the values just loaded.
            CalculaLanzamientos();
        }

        /// <summary>
        /// With ultimaSync emptied, CalculaLanzamientos marks every hour as unlaunched.
        /// </summary>
        private void CargaValoresDefault()
        {

            numIntentos = objDatasetConfig.NumIntentosDefault;
            horaInicio = objDatasetConfig.HoraInicioDefault;
            horaFin = objDatasetConfig.HoraFinDefault;
            ultimaSync = "";
        }

        /// <summary>
        /// Builds numIntentos rows whose hours run from the start hour to one hour before the end
        /// hour in steps of ceil(span / (numIntentos - 1)). Example: start "08:00", end "18:00", 4
        /// tries gives 8, 11, 14, 17.
        /// </summary>
        private void CalculaLanzamientos()
        {
            dtMonitor.Rows.Clear();
            // A rebuilt table is valid for today, so the monitor will not reset it again until the
            // date changes.
            fechaMonitor = System.DateTime.Today;

            char[] char_spli_hora = { ':' };
            char[] char_spli_fecha = { '/' };
            char[] char_spli_ultsync = { '|' };


            double horaIni = int.Parse((horaInicio.Split(char_spli_hora))[0]);
            // The last launch hour is one hour before the end hour, so with an end of 18 the last
            // launch is at 17.
            int horaFi = int.Parse((horaFin.Split(char_spli_hora))[0]) - 1;

            int dia = 0;
            int hora = 0;
            if (!ultimaSync.Equals(""))
            {
                // The text before the first '/' is read as the day of the month; the text after
                // the first '|' and before the next ':' is read as the hour.
                dia = int.Parse((ultimaSync.Split(char_spli_fecha))[0].Trim());
                hora = int.Parse((ultimaSync.Split(char_spli_ultsync))[1].Split(char_spli_hora)[0].Trim());
            }


            // In the example, ceil((17 - 8) / 3) = 3.
            double dHorario = Math.Ceiling((horaFi - horaIni) / (numIntentos - 1));


            for (int i = 0; i <= numIntentos - 1; i++)
            {


                DataRow drNuevoMonitor = dtMonitor.NewRow();

                double auxHora = horaIni + dHorario;

                if (i == 0)
                {
                    drNuevoMonitor["Hora"] = horaIni.ToString();
                }
                else
                {
                    // The last row is pinned to horaFi, so the ceiling cannot push the final
                    // launch past it.
                    if (i == numIntentos - 1)
                    {
                        drNuevoMonitor["Hora"] = horaFi.ToString();
                    }
                    else
                    {
                        drNuevoMonitor["Hora"] = auxHora.ToString();
                        horaIni = auxHora;
                    }
                }



                if (!ultimaSync.Equals(""))
                {
                    // Only the day of the month is compared; a last sync at hour 12 today flags 8
                    // and 11 as launched and leaves 14 and 17 open.
                    if (dia == System.DateTime.Now.Day)
                    {
                        //Si ya se lanzó hoy componemos la sincro que ya a lanzado						
                        if (int.Parse(drNuevoMonitor["Hora"].ToString()) <= hora)
                        {
                            drNuevoMonitor["Lanzado"] = "1";
                        }
                        else
                        {
                            drNuevoMonitor["Lanzado"] = "0";
                        }
                    }
                    else
                    {
                        drNuevoMonitor["Lanzado"] = "0";
                    }
                }
                else
                {
                    drNuevoMonitor["Lanzado"] = "0";
                }

                dtMonitor.Rows.Add(drNuevoMonitor);
                dtMonitor.AcceptChanges();
            }
        }
        
        /// <summary>
        /// Returns true only when the test call answers "OK" in any letter case; any other answer
        /// or an exception is logged and gives false.
        /// </summary>
        private bool DetectaRed(string AddressUrl)
        {
            try
            {
                string mensaje = objPruebaServicio.PruebServicio(AddressUrl);
                if (mensaje.ToUpper() == "OK")
                {
                    return true;
                }
                else
                {
                    EscribeEnLog(mensaje);
                    return false;
                }
            }
            catch (Exception ex)
            {
                EscribeEnLog(ex.Message);
                return false;
            }
        }
        
        /// <summary>
        /// Returns the value as text. If it is DBNull or empty, it substitutes the matching default
        /// and also writes that default back into the config dataset.
        /// </summary>
        private string ValidaCadena(Object valor, tipoValor tipo)
        {
            string respuesta = "";

            if (valor.Equals(DBNull.Value) || valor.ToString().Equals(""))
            {
                switch (tipo)
                {
                    case tipoValor.HoraInicio:
                        respuesta = objDatasetConfig.HoraInicioDefault;
                        dsConfig.Tables[0].Rows[0]["HoraInicio"] = respuesta;
                        break;
                    case tipoValor.HoraFin:
                        respuesta = objDatasetConfig.HoraFinDefault;
                        dsConfig.Tables[0].Rows[0]["HoraFin"] = respuesta;
                        break;
                    case tipoValor.UltimaSync:
                        respuesta = "";
                        dsConfig.Tables[0].Rows[0]["UltimaSync"] = respuesta;
                        break;
                    case tipoValor.NumIntentos:
                        // If parsing fails, the default count is used.
                        try
                        {
                            respuesta = int.Parse(valor.ToString()).ToString();
                        }
                        catch
                        {
                            respuesta = objDatasetConfig.NumIntentosDefault.ToString();
                        }
                        dsConfig.Tables[0].Rows[0]["NumIntentos"] = respuesta;
                        break;
                }

                // Commits the substituted value so the dataset shows no pending change for it.
                dsConfig.AcceptChanges();
                return respuesta;
            }
            else
            {
                return valor.ToString();
            }
        }
        
        # region Log

        /// <summary>
        /// The LogSync instance is created on first use and reused for every later message.
        /// </summary>
        private void EscribeEnLog(string mensaje)
        {
            if (log == null)
            {
                log = new AldeVan.LogSync();
            }

            log.EscribeLogSync(mensaje);


        }

        /// <summary>
        /// Builds a day/month/year string with day and month padded to two digits; day 5 of month 3
        /// gives "05/03/" followed by the year.
        /// </summary>
        private string Fecha()
        {
            string Dia = System.DateTime.Now.Day.ToString();
            string Mes = System.DateTime.Now.Month.ToString();

            if (Dia.Length < 2)
            {
                Dia = "0" + Dia;
            }

            if (Mes.Length < 2)
            {
                Mes = "0" + Mes;
            }

            return Dia + "/" + Mes + "/" + System.DateTime.Now.Year.ToString();

        }
        # endregion

        /// <summary>
        /// Tells ValidaCadena which setting's default to apply and which config column to write it
        /// to.
        /// </summary>
        private enum tipoValor
        {
            HoraInicio=0,
            HoraFin=1, 
            UltimaSync=2, 
            NumIntentos=3
        }
        # endregion

    }
}
