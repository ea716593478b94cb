/*
 * Runs as a Windows service that launches a data synchronisation a configured number of times per
 * day. At start and on continue, CargaValores reads the hour range, attempt count and last sync
 * from the config dataset, and CalculaLanzamientos fills dtMonitor with one row per scheduled hour
 * plus a launched flag. Every 30 minutes the monitor timer finds the earliest unlaunched hour, and
 * once the clock reaches it, it starts the 10-minute sync timer and disables itself. The sync
 * timer reads server addresses from Servers.xml and checks that the online server answers. It then
 * runs the sync, flags that hour, saves the last-sync time and re-enables the monitor, so control
 * passes back and forth between the two timers through dtMonitor.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Xml;
using System.ServiceProcess;
using System.Threading;

using AldeVan; 
using System.IO;


namespace BELDETORSyncWindowsService
{
    public class BELDETORSyncWindowsService : ServiceBase
    {
        /// <summary>
        /// Fires every 30 minutes and decides when a sync is due; it is disabled while the sync
        /// timer handles a launch and re-enabled in that timer's finally block.
        /// </summary>
        private System.Timers.Timer timerMonitoreoLanza;
        /// <summary>
        /// Fires every 10 minutes once the monitor starts it; it keeps retrying while the server
        /// check fails or Servers.xml is missing, and disables itself before running a sync.
        /// </summary>
        private System.Timers.Timer timerBELDETORSync;
        private AldeVan.LogSync log;
        private System.Diagnostics.EventLog oEventos = new System.Diagnostics.EventLog();

        /// <summary>
        /// Number of launches per day, which is also the number of rows CalculaLanzamientos puts in
        /// dtMonitor.
        /// </summary>
        private int numIntentos = 0;
        /// <summary>
        /// Day the launched flags belong to; when the monitor sees a different day it clears the
        /// flags.
        /// </summary>
        private DateTime fechaMonitor = DateTime.Today;
        private string horaInicio = "";
        private string horaFin = "";
        /// <summary>
        /// CalculaLanzamientos reads the day from the text before the first '/' and the hour from
        /// the text between the first '|' and the next ':'.
        /// </summary>
        private string ultimaSync = "";
        /// <summary>
        /// Carries across a pause whether a sync was pending, so OnContinue restores that timer
        /// state.
        /// </summary>
        private bool syncActivoAlPausar = false;

        private AldeVan.PruebaServicioWeb objPruebaServicio = new AldeVan.PruebaServicioWeb();
        /// <summary>
        /// Schedule table: Hora is the launch hour and Lanzado holds "0" or "1" as text, matched as
        /// strings by every filter.
        /// </summary>
        private DataTable dtMonitor = new DataTable();
        private DataSet dsConfig = new DataSet();

        private AldeVan.DatasetConfigWindowsSrv objDatasetConfig = new AldeVan.DatasetConfigWindowsSrv();

        private System.ComponentModel.IContainer components = null;

        public BELDETORSyncWindowsService()
        {
            InitializeComponent();
        }

        #region Manejadores de Eventos para los Timers y Servicios

        protected override void OnStart(string[] args)
        {
            try
            {
                // Creates the custom log and its source on first run; the service runs as
                // LocalSystem, which has the rights CreateEventSource needs.
                if (!EventLog.Exists("BELDETORSyncSmartClientWindowsService"))
                {
                    EventLog.CreateEventSource("BeldetorSyncSrvW", "BELDETORSyncSmartClientWindowsService");
                }
                oEventos.Source = "BeldetorSyncSrvW";
                oEventos.Log = "BELDETORSyncSmartClientWindowsService";

                // Inicializo los timers
                timerMonitoreoLanza = new System.Timers.Timer();
                timerBELDETORSync = new System.Timers.Timer();

                // Hora is typed Int16 so min() and count() work numerically, while Lanzado keeps
                // the default string type.
                DataColumn columnaHora = new DataColumn("Hora");
                columnaHora.DataType = System.Type.GetType("System.Int16");
                DataColumn columnaLanzado = new DataColumn("Lanzado");

                // Clearing the columns first stops a second OnStart on this instance from adding
                // duplicate column names, which DataTable rejects.
                dtMonitor.Columns.Clear();
                dtMonitor.Columns.Add(columnaHora);
                dtMonitor.Columns.Add(columnaLanzado);

                //Carga los datos del XML
                CargaValores();

                /*
                 * El timer de MonitoreoLanza esta configurado a 30 minutos, su objetivo es monitorear
                 * los valores de hora configurados para llamar el servicio de Sincronizacion.
                 */
                timerMonitoreoLanza.Interval = (int)30 * 60 * 1000;
                timerMonitoreoLanza.Elapsed += new System.Timers.ElapsedEventHandler(this.timerMonitoreoLanza_Elapsed);
                timerMonitoreoLanza.Start();

                /*
                 * El timer esta configurado a 10 minutos para realizar la sincronizacion. Reinicializa el contador en cada Sync exitoso
                 */
                timerBELDETORSync.Interval = (int)10 * 60 * 1000;
                // The sync timer is only wired here, not started; the monitor starts it when a
                // launch hour is reached.
                timerBELDETORSync.Elapsed += new System.Timers.ElapsedEventHandler(this.timerBELDETORSync_Elapsed);
            }
            catch (Exception ex)
            {
                EscribeEnLog("El Servicio de Sincronización del sistema IxdeVio no ha podido ser iniciado.  Mensaje:  " + ex.Message);

                oEventos.WriteEntry("El Servicio de Sincronización del sistema IxdeVio no ha podido ser iniciado.  Mensaje:  " + ex.Message, EventLogEntryType.Error);

                // The error goes to both the sync log and the event log, then the rethrow makes
                // the service start fail.
                OnStop();
                throw;
            }

        }

 
        protected override void OnPause()
        {
            // This value must be read before the timers are disabled, or OnContinue could not tell
            // whether a sync was pending.
            syncActivoAlPausar = timerBELDETORSync.Enabled;
            timerMonitoreoLanza.Enabled = false;
            timerBELDETORSync.Enabled = false;
            base.OnPause();
        }

        protected override void OnContinue()
        {
            // Reloading rebuilds dtMonitor and resets fechaMonitor, so the flags are recomputed
            // from the saved last-sync time.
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

        /*Timer que lanza la Sincronizacion, checa la hora del servidor y revisa el Datatable 
          si ya se lanzo alguna que corresponda al campo Hora */
        void timerMonitoreoLanza_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            // On the first tick of a new day every launched flag is cleared so the schedule runs
            // again for that day. Flags are only rewritten while some row still holds '1'.
            if (DateTime.Today != fechaMonitor) //empezar a descartar valores 0 encerados del dia anterior
            {
                fechaMonitor = DateTime.Today;
                if (int.Parse(dtMonitor.Compute("count(Hora)", "Lanzado='1'").ToString()) > 0)
                {
                    for (int i = 0; i <= dtMonitor.Rows.Count - 1; i++) //es un nuevo dia, vuelvo a poner todos los valores en cero
                    {
                        dtMonitor.Rows[i]["Lanzado"] = "0";
                    }
                    dtMonitor.AcceptChanges();
                }
            }
            

            //verificar si hay Lanzados en 0 para detectar si ese proceso debe lanzarse
            if (dtMonitor.Select("Lanzado='0'", "").Length < 1) //Si no hay 0 no hay nada que checar
            {
                // With every hour already launched, nothing more happens until the date changes.
                return;
            }
            else
            {
                //verificar si la hora del servidor es igual o mayor a la configuracion min(Hora) y lanzar los procesos de sync
                string s = dtMonitor.Compute("min(Hora)", "Lanzado='0'").ToString();

                // Example: hours 7, 10, 13, 16 with 7 and 10 launched and the clock at 14:xx give
                // min 13, and 14 >= 13 starts a launch. Each successful sync flags only the
                // earliest hour, so missed hours are caught up one monitor tick and one sync tick
                // at a time.
                if (DateTime.Now.Hour >= int.Parse(s))  //si ya es hora de lanzar
                {
                    // The monitor starts the sync timer only when it is idle, and disabling the
                    // monitor hands control over; the first sync tick comes 10 minutes later.
                    if (!timerBELDETORSync.Enabled)
                    {
                        timerBELDETORSync.Start();
                        timerMonitoreoLanza.Enabled = false;
                    }
                }
            }
        }

        /*Timer que intenta hacer la conexion a la BD, y lanza el proceso de sincronizacion*/
        void timerBELDETORSync_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            XmlDocument xmlDoc = new XmlDocument();
            XmlNode xmlOnLine;
            XmlNode xmlPlaca;
            string ServerOnLine;
            string ServerPlaca;
            try
            {
                // Servers.xml is looked up under the root of the drive that holds the system
                // folder.
                String path = Path.GetPathRoot(Environment.GetFolderPath(Environment.SpecialFolder.System)) + @"\BeldetorSyncSrvW\Servers.xml";
                xmlDoc.Load(path);
                XmlNode root = xmlDoc.DocumentElement;
                // The XPath picks the first Server element, at any depth, whose Name child equals
                // the given text; its Address child is read below.
                xmlOnLine = root.SelectSingleNode("descendant::Server[Name='BELDETORSync']");
                xmlPlaca = root.SelectSingleNode("descendant::Server[Name='PlaCASync']");
            }
            catch (FileNotFoundException ex)
            {
                EscribeEnLog("No se encontró el archivo Servers.xml para su lectura. " + ex.ToString());
                // Returning here leaves the sync timer enabled, so the read is retried on the next
                // 10-minute tick while the monitor stays off.
                return;
            }

            
            ServerOnLine = xmlOnLine.SelectSingleNode("Address").InnerText;
            ServerPlaca = xmlPlaca.SelectSingleNode("Address").InnerText;

            // When the online server does not answer OK, nothing changes: the sync timer keeps
            // running and retries every 10 minutes.
            if (!DetectaRed(ServerOnLine))
            {
            }
            else
            {
                try
                {
                    // Disabled first so no further tick starts a second sync while this one runs.
                    timerBELDETORSync.Enabled = false;
                    DataSync objDatasync = new DataSync();

                    objDatasync.SincronizaIxdeVio(ServerOnLine, null, null, null, ServerPlaca);


                    // Uses the same minimum the monitor compared. Every row with that hour is
                    // flagged, so duplicate hours from CalculaLanzamientos are launched together.
                    int s = int.Parse(dtMonitor.Compute("min(Hora)", "Lanzado='0'").ToString());

                    for (int i = 0; i <= dtMonitor.Rows.Count - 1; i++)
                    {
                        if (int.Parse(dtMonitor.Rows[i]["Hora"].ToString()) == s)
                        {
                            dtMonitor.Rows[i]["Lanzado"] = "1";
                            dtMonitor.AcceptChanges();
                        }
                    }
                    try
                    {
                        // The save is caught on its own, so a failure there still keeps the flags
                        // set in memory.
                        objDatasetConfig.GuardaUltimaSync();
                    }
                    catch (Exception ex)
                    {
                        EscribeEnLog("No fué posible Guardar el archivo de configuracion ConfigBeldetorSyncWindowsService.xml.   " + ex.Message);
                    }
                    
                }
                catch (Exception ex)
                {
                    // If the sync fails, the hour stays unlaunched and the sync timer stays off;
                    // the monitor, re-enabled below, starts it again on its next tick.
                    EscribeEnLog("No fué posible lanzar el proceso de sincronizacion.   Hora: " + DateTime.Now.ToShortTimeString() + ".  " + ex.Message); 
                }
                finally
                {
                    // Runs on success and failure alike, returning control to the monitor.
                    timerMonitoreoLanza.Enabled = true;
                }
            }
        }
        #endregion


        #region Metodos Auxiliares

        private void CargaValores()
        {
            try
            {
                //aqui debo llamar la busqueda del XML para obtener los valores de configuracion.. desde el DatasetConfigWindowsSrv
                dsConfig = objDatasetConfig.ObtenValoresDataset();

                // ValidaCadena substitutes defaults for empty or DBNull fields. A non-empty,
                // non-numeric NumIntentos makes int.Parse throw, which reaches the general catch
                // and switches every value to its default.
                numIntentos = int.Parse(ValidaCadena(dsConfig.Tables[0].Rows[0]["NumIntentos"], tipoValor.NumIntentos));
                horaInicio = ValidaCadena(dsConfig.Tables[0].Rows[0]["HoraInicio"], tipoValor.HoraInicio);
                horaFin = ValidaCadena(dsConfig.Tables[0].Rows[0]["HoraFin"], tipoValor.HoraFin);
                ultimaSync = ValidaCadena(dsConfig.Tables[0].Rows[0]["UltimaSync"], tipoValor.UltimaSync);
            }
            catch (System.IO.FileNotFoundException ex)
            {
                Console.WriteLine(ex.Message);
                // A missing config file makes dsConfig the dataset from CreaDatasetDefault, while
                // the fields take the default properties.
                dsConfig = objDatasetConfig.CreaDatasetDefault();
                CargaValoresDefault();
            }
            catch (Exception ex)
            {
                // Any other failure is logged and the defaults overwrite whatever values were
                // assigned before it.
                EscribeEnLog("No se ha podido cargar el Archivo ConfigBeldetorSyncWindowsService.xml,  Se utilizan parámetros por Default en BELDETORSyncWindowsService.  " + DateTime.Now.ToString() + ex.Message);
                CargaValoresDefault();
            }

            // Runs on every path, so the schedule is always rebuilt from the values just set.
            CalculaLanzamientos();
        }

        private void CargaValoresDefault()
        {
            numIntentos = objDatasetConfig.NumIntentosDefault;
            horaInicio = objDatasetConfig.HoraInicioDefault;
            horaFin = objDatasetConfig.HoraFinDefault;
            ultimaSync = "";
        }



        /// <summary>
        /// Spreads numIntentos launch hours from the start hour to one hour before the end hour.
        /// Example: "7:00", "17:00" and 4 attempts give HInicial 7, HFinal 16 and dRango
        /// ceil(9/3)=3, so the rows are 7, 10, 13, 16. With 5 attempts dRango is ceil(9/4)=3 and
        /// the rows are 7, 10, 13, 16, 16.
        /// </summary>
        private void CalculaLanzamientos()
        {
            //minimo desde las 7 am hasta las 5 pm son 10 horas que quiero checar
            dtMonitor.Rows.Clear();
            // Resetting the day here stops the monitor from clearing flags that were just computed
            // from today's last sync.
            fechaMonitor = DateTime.Today;
            char[] delimH = {':'};
            char[] delimInicio = { '/' };
            char[] delimFin = { '|' };

            // Only the hour before the first ':' is used; the minutes are dropped.
            double HInicial = int.Parse( horaInicio.Split(delimH)[0].ToString() );
            
            // The last launch is one hour before the end hour.
            int HFinal = int.Parse( horaFin.Split(delimH)[0].ToString() ) -1 ;//restamos 1

            //obtengo los valores guardados de ultima sync
            
            int diaSync = 0;
            int ultimaHora = 0;

            if (!ultimaSync.Equals(""))
            {
                diaSync = int.Parse(ultimaSync.Split(delimInicio)[0].ToString().Trim());
                // Example: a value whose text before '/' is "05" and whose time after '|' is
                // "14:30" gives diaSync 5 and ultimaHora 14.
                ultimaHora = int.Parse(ultimaSync.Split(delimFin)[1].ToString().Split(delimH)[0].ToString().Trim());            
            }

            // The division is mixed double and int. With one attempt the divisor is zero and the
            // result goes unused, because the only row takes the i == 0 branch. With zero attempts
            // no rows are added and the monitor returns on every tick.
            double dRango = Math.Ceiling( (HFinal - HInicial) / (numIntentos -1 ));

            for (int i = 0; i <= numIntentos -1; i++) 
            {
                DataRow dr = dtMonitor.NewRow();

                // Middle rows step on from the previous middle value, the first row uses the start
                // hour, and the last row is pinned to HFinal whatever the step.
                double nuevaH = HInicial + dRango;

                if (i == 0)
                {
                    dr["Hora"] = HInicial.ToString();
                }
                else if (i == numIntentos -1)
                {
                    dr["Hora"] = HFinal.ToString();
                }
                else 
                {
                    dr["Hora"] = nuevaH.ToString();
                    HInicial = nuevaH;
                }

                if (!ultimaSync.Equals(""))
                {
                    // Only the day of month is compared. Hours up to the last sync hour are marked
                    // launched, so a reload on that day does not repeat them.
                    if (diaSync == DateTime.Now.Day)
                    {
                        if (int.Parse(dr["Hora"].ToString()) <= ultimaHora)
                        {
                            dr["Lanzado"] = "1";
                        }
                        else dr["Lanzado"] = "0";
                    }
                    else dr["Lanzado"] = "0";
                }
                else dr["Lanzado"] = "0";

                dtMonitor.Rows.Add(dr);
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
                string Disponible = objPruebaServicio.PruebServicio(AddressUrl);
                if (Disponible.ToUpper() == "OK")
                {
                    return true;
                }
                else
                {
                    EscribeEnLog(Disponible);
                    return false;
                }
            }
            catch (Exception e)
            {
                EscribeEnLog(e.Message);
                return false;
            }
        }

        /// <summary>
        /// Returns the value's text unless it is DBNull or empty. In that case it picks a default
        /// for the field, writes it back into dsConfig's first row and commits.
        /// </summary>
        private string ValidaCadena(object valor, tipoValor tipo)
        {
            string sSalida= "";
            if (valor.Equals(DBNull.Value) || (valor.ToString().Equals("")))
            {
                switch (tipo)
                {
                    case tipoValor.HoraInicio:
                        sSalida = objDatasetConfig.HoraInicioDefault;
                        dsConfig.Tables[0].Rows[0]["HoraInicio"] = sSalida;
                        break;
                    case tipoValor.HoraFin:
                        sSalida = objDatasetConfig.HoraFinDefault;
                        dsConfig.Tables[0].Rows[0]["HoraFin"] = sSalida;
                        break;
                    case tipoValor.UltimaSync:
                        sSalida = "";
                        dsConfig.Tables[0].Rows[0]["UltimaSync"] = sSalida;
                        break;
                    case tipoValor.NumIntentos:
                        // An empty or DBNull value always fails int.Parse here, so the default
                        // count is used.
                        try
                        {
                            sSalida = int.Parse(valor.ToString()).ToString();
                        }
                        catch
                        {
                            sSalida = objDatasetConfig.NumIntentosDefault.ToString();
                        }
                        dsConfig.Tables[0].Rows[0]["NumIntentos"] = sSalida;
                        break;
                }
                dsConfig.AcceptChanges();
                
                return sSalida;
            }
            else return valor.ToString();
        }

        enum tipoValor
        {
            HoraInicio,
            HoraFin,
            UltimaSync,
            NumIntentos
        }

        /// <summary>
        /// The log writer is created on first use.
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
           /// Builds day/month/year with a two-digit day and month: day 5 and month 3 give "05/03/"
           /// followed by the year. The day part is what CalculaLanzamientos reads before the first
           /// '/'.
           /// </summary>
           private string Fecha()//sirve para almacenar en ultimasync el dia
        {
            string dia = DateTime.Now.Day.ToString();
            string mes = DateTime.Now.Month.ToString();
            if (dia.Length < 2)
            {
                dia = "0" + dia;
            }
            if (mes.Length < 2)
            {
                mes = "0" + mes;
            }
            return dia + "/" + mes + "/" + DateTime.Now.Year.ToString();
        }

        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// CanPauseAndContinue must be true for the control manager to send pause and continue to
        /// OnPause and OnContinue; ServiceName matches the installer's.
        /// </summary>
        private void InitializeComponent()
        {
            this.CanPauseAndContinue = true;
            this.ServiceName = "BELDETORSyncWindowsService";
        }

    }
}
