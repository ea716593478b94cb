using System;
using System.Data;
using System.IO;
using System.Reflection;
using System.Timers;
using Xunit;

namespace CSharp.Tests.SyncService
{
    /// <summary>
    /// The sync service's schedule rules, run through the service's own start and timer handlers, in a
    /// fresh current folder. Without MONO_IOMAP (SystemDrive unset) the schedule file is the plain name
    /// "\BeldetorSyncSrvW\ConfigBeldetorSyncWindowsService.xml" there, while XmlDocument.Load reads
    /// "\BeldetorSyncSrvW\Servers.xml" as the URI BeldetorSyncSrvW/Servers.xml under it.
    /// </summary>
    public class BELDETORSyncWindowsServiceTests : IDisposable
    {
        private readonly string carpeta = Path.Combine(Path.GetTempPath(), "SyncService-" + Guid.NewGuid().ToString("N"));
        private readonly string anterior = Environment.CurrentDirectory;
        private readonly BELDETORSyncWindowsService.BELDETORSyncWindowsService servicio = new BELDETORSyncWindowsService.BELDETORSyncWindowsService();

        public BELDETORSyncWindowsServiceTests()
        {
            Directory.CreateDirectory(carpeta);
            Environment.CurrentDirectory = carpeta;
            Environment.SetEnvironmentVariable("SystemDrive", null);
            Directory.CreateDirectory("BeldetorSyncSrvW");
        }

        public void Dispose()
        {
            Llama("OnStop");
            Environment.CurrentDirectory = anterior;
            Directory.Delete(carpeta, true);
        }

        private object Campo(string nombre)
        {
            return servicio.GetType().GetField(nombre, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(servicio);
        }

        private void Llama(string metodo, params object[] args)
        {
            servicio.GetType().GetMethod(metodo, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(servicio, args);
        }

        // Writes the schedule file and starts the service; returns the monitor table as "hora:lanzado" items.
        private string Inicia(string numIntentos, string horaInicio, string horaFin, string ultimaSync)
        {
            var config = new AldeVan.DatasetConfigWindowsSrv();
            DataSet ds = config.CreaDatasetDefault();
            DataRow fila = ds.Tables[0].Rows[0];
            fila["NumIntentos"] = numIntentos;
            fila["HoraInicio"] = horaInicio;
            fila["HoraFin"] = horaFin;
            fila["UltimaSync"] = ultimaSync;
            config.GuardaDataset(ds);
            Llama("OnStart", (object)new string[0]);
            return Monitor();
        }

        private string Monitor()
        {
            string s = "";
            foreach (DataRow r in ((DataTable)Campo("dtMonitor")).Rows)
                s += (s == "" ? "" : " ") + r["Hora"] + ":" + r["Lanzado"];
            return s;
        }

        private Timer Timer(string nombre)
        {
            return (Timer)Campo(nombre);
        }

        private void Fija(string nombre, object valor)
        {
            servicio.GetType().GetField(nombre, BindingFlags.NonPublic | BindingFlags.Instance).SetValue(servicio, valor);
        }

        [Fact]
        public void Horario_reparte_los_intentos_y_marca_los_ya_corridos_hoy()
        {
            string hoy = DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "|11:30";

            Assert.Equal("8:1 11:1 14:0 17:0", Inicia("4", "08:00", "18:00", hoy));
        }

        [Fact]
        public void Monitor_pasa_la_hora_debida_al_timer_de_sincronizacion_y_limpia_de_noche()
        {
            Inicia("2", "00:00", "02:00", "");
            Llama("timerMonitoreoLanza_Elapsed", null, null);

            Assert.True(Timer("timerBELDETORSync").Enabled);
            Assert.False(Timer("timerMonitoreoLanza").Enabled);

            // Every hour run today: nothing is left to launch that day, at any hour; the first tick
            // of a new day clears the flags.
            Llama("OnStop");
            Assert.Equal("0:1 1:1", Inicia("2", "00:00", "02:00", DateTime.Now.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) + "|23:00"));
            Llama("timerMonitoreoLanza_Elapsed", null, null);

            Assert.Equal("0:1 1:1", Monitor());
            Assert.False(Timer("timerBELDETORSync").Enabled);

            Fija("fechaMonitor", DateTime.Today.AddDays(-1));
            Llama("timerMonitoreoLanza_Elapsed", null, null);

            Assert.Equal("0:0 1:0", Monitor());
            Assert.True(Timer("timerBELDETORSync").Enabled);
        }

        [Fact]
        public void Pausa_y_reanuda_deja_el_timer_de_sincronizacion_como_estaba()
        {
            // No hour handed over yet: resuming launches no sync.
            Inicia("1", "23:00", "23:59", "");
            Llama("OnPause");
            Llama("OnContinue");

            Assert.False(Timer("timerBELDETORSync").Enabled);
            Assert.True(Timer("timerMonitoreoLanza").Enabled);

            // A due hour handed to the sync timer before the pause is still being synced after it.
            Llama("OnStop");
            Inicia("2", "00:00", "02:00", "");
            Llama("timerMonitoreoLanza_Elapsed", null, null);
            Llama("OnPause");
            Llama("OnContinue");

            Assert.True(Timer("timerBELDETORSync").Enabled);
        }

        [Fact]
        public void Un_arranque_fallido_no_se_da_por_bueno()
        {
            // A schedule whose start hour does not read as a number: the start fails instead of
            // leaving a service that runs and never syncs.
            var error = Assert.Throws<TargetInvocationException>(() => Inicia("4", "08.00", "18:00", ""));

            Assert.IsType<FormatException>(error.InnerException);
        }

        [Fact]
        public void Sin_enlace_con_central_la_sincronizacion_se_reintenta()
        {
            Inicia("2", "00:00", "02:00", "");
            Llama("timerMonitoreoLanza_Elapsed", null, null);
            File.WriteAllText(Path.Combine("BeldetorSyncSrvW", "Servers.xml"),
                "<Servers><Server><Name>BELDETORSync</Name><Address>http://127.0.0.1:9/SIAGC_WS/BeldetorSyncSmartClient.asmx</Address></Server>" +
                "<Server><Name>PlaCASync</Name><Address>http://127.0.0.1:9/SIAGC_WS/BeldetorSyncSmartClient.asmx</Address></Server></Servers>");

            Llama("timerBELDETORSync_Elapsed", null, null);

            Assert.True(Timer("timerBELDETORSync").Enabled);
            Assert.False(Timer("timerMonitoreoLanza").Enabled);
            Assert.Equal("0:0 1:0", Monitor());
            // The probe's failure is what was logged, not a missing Servers.xml.
            Assert.DoesNotContain("Servers.xml", File.ReadAllText(new AldeVan.LogSync().PathCarpetaLogs));
        }
    }
}
