/*
 * Drives the setup form's backup job against files the test lays out on disk, then checks the
 * result. Each test gets a fresh temporary current folder, and the service state file under the
 * temp folder's ServiceManager is saved in the constructor and put back in Dispose. The Aceptar
 * helper sets the form's delay to zero, reads its backup folder and clicks through the biometric
 * question. Each test then checks the copied files, the service state and the progress grid.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using SetupBELDETOR;
using Xunit;

namespace CSharp.Tests.SetupBELDETOR
{
    /// <summary>
    /// The "Aceptar" job on folders the test makes. The program's Windows paths are plain names in
    /// the current folder under Mono, so the test makes them in a fresh current folder.
    /// </summary>
    public class frmSetupBELDETORTests : IDisposable
    {
        /// <summary>
        /// The GUID name keeps repeated runs from sharing a folder; Dispose deletes it recursively.
        /// </summary>
        private readonly string carpeta = Path.Combine(Path.GetTempPath(), "SetupBELDETOR-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Captured at field initialization, before the constructor changes the current folder, so
        /// Dispose can return to it.
        /// </summary>
        private readonly string anterior = Environment.CurrentDirectory;
        private readonly string servicio = Path.Combine(Path.GetTempPath(), "ServiceManager", "MSSQL$BELDETOR");
        /// <summary>
        /// Must match the data folder the form uses on the same bitness, or the form's copy finds
        /// none of the files written here.
        /// </summary>
        private readonly string rutaDatos = Environment.Is64BitOperatingSystem
            ? @"C:\Program Files (x86)\Microsoft SQL Server\MSSQL10_50.BELDETOR\MSSQL\DATA"
            : @"C:\Program Files\Microsoft SQL Server\MSSQL10_50.BELDETOR\MSSQL\DATA";
        private readonly string rutaLicencias = Environment.Is64BitOperatingSystem
            ? @"C:\Program Files (x86)\DRARONO\BELDETOR .NET\Neurotechnology"
            : @"C:\Program Files\DRARONO\BELDETOR .NET\Neurotechnology";

        // The SQL Server stand-in registers MSSQL$BELDETOR at its start; the tests leave it as found.
        private readonly string servicioPrevio;

        public frmSetupBELDETORTests()
        {
            // Read before any test touches the file, so Dispose can restore the earlier contents,
            // or delete a file that did not exist before.
            servicioPrevio = File.Exists(servicio) ? File.ReadAllText(servicio) : null;
            Directory.CreateDirectory(carpeta);
            // Set only after the folder exists; from here on every relative path, including the
            // backslash paths, resolves inside carpeta.
            Environment.CurrentDirectory = carpeta;
        }

        public void Dispose()
        {
            // Restored before the delete, so later code does not run inside a folder that no
            // longer exists.
            Environment.CurrentDirectory = anterior;
            Directory.Delete(carpeta, true);
            if (servicioPrevio != null) File.WriteAllText(servicio, servicioPrevio);
            else if (File.Exists(servicio)) File.Delete(servicio);
        }

        // Shows the form, answers the biometric question with "Si" and runs Aceptar; returns the backup folder.
        private string Aceptar(frmSetupBELDETOR form)
        {
            // timeSleep is set to 0 through reflection so the job's pauses take no time. If no
            // private instance field has that name, GetField returns null and the SetValue call
            // throws.
            typeof(frmSetupBELDETOR).GetField("timeSleep", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(form, 0);
            // Read before the click; the tests look for the copies in this folder.
            string respaldo = (string)typeof(frmSetupBELDETOR).GetField("rutaRespaldo", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
            // PerformClick fires only on a visible, enabled button, so the form is shown first.
            form.Show();
            ((RadioButton)form.Controls["rbtSi"]).Checked = true;
            ((Button)form.Controls["btnContinuar"]).PerformClick();
            // Checking the button text and the label confirms that the job ran to its end before
            // any test looks at the files.
            Assert.Equal("Continuar", form.Controls["btnContinuar"].Text);
            Assert.Equal("Proceso de respaldo finalizado", form.Controls["lblInfo"].Text);
            return respaldo;
        }

        [Fact]
        public void Aceptar_RespaldaBaseDeDatosYLicencias()
        {
            Directory.CreateDirectory(rutaDatos);
            // Only the BDSIAG files are expected in the backup. The differently cased LDF name
            // checks that the match ignores case, and master.mdf must be left behind.
            File.WriteAllText(Path.Combine(rutaDatos, "BDSIAG.mdf"), "mdf");
            File.WriteAllText(Path.Combine(rutaDatos, "bdsiag.LDF"), "ldf");
            File.WriteAllText(Path.Combine(rutaDatos, "master.mdf"), "otra");
            Directory.CreateDirectory(rutaLicencias);
            // The backslash join matches the path the form is expected to build; under Mono the
            // result is a single folder name that contains a backslash.
            Directory.CreateDirectory(rutaLicencias + @"\Licenses");
            // The .lic file and the Licenses subfolder are expected in the backup, while leeme.txt
            // is not.
            File.WriteAllText(Path.Combine(rutaLicencias, "Extractor.lic"), "lic");
            File.WriteAllText(Path.Combine(rutaLicencias, "leeme.txt"), "txt");
            File.WriteAllText(Path.Combine(rutaLicencias + @"\Licenses", "Matcher.dat"), "dat");
            Directory.CreateDirectory(Path.GetDirectoryName(servicio));
            // Running is written first, so the later check shows whether the form started the
            // service again after stopping it.
            File.WriteAllText(servicio, "Running");

            using (frmSetupBELDETOR form = new frmSetupBELDETOR())
            {
                string respaldo = Aceptar(form);

                Assert.Equal("mdf", File.ReadAllText(Path.Combine(respaldo, "BDSIAG.mdf")));
                Assert.True(File.Exists(Path.Combine(respaldo, "bdsiag.LDF")));
                Assert.False(File.Exists(Path.Combine(respaldo, "master.mdf")));
                Assert.True(File.Exists(Path.Combine(respaldo, "Extractor.lic")));
                Assert.False(File.Exists(Path.Combine(respaldo, "leeme.txt")));
                Assert.True(File.Exists(Path.Combine(respaldo + @"\Licenses", "Matcher.dat")));
                // The service was stopped for the copy and started again.
                Assert.Equal("Running", File.ReadAllText(servicio));
                DataGridView grid = (DataGridView)form.Controls["dgvProgress"];
                // Two rows are expected; the first reports the database backup folder, and the
                // second is not checked here.
                Assert.Equal(2, grid.Rows.Count);
                Assert.Equal("El respaldo de la BD se encuentra en " + respaldo, grid.Rows[0].Cells["Informacion"].Value);
            }
        }

        [Fact]
        public void Aceptar_SinCarpetaDeDatos_VuelveAIniciarElServicio()
        {
            // No data folder is created, so the database copy fails while the service is marked
            // Running.
            Directory.CreateDirectory(Path.GetDirectoryName(servicio));
            File.WriteAllText(servicio, "Running");
            using (frmSetupBELDETOR form = new frmSetupBELDETOR())
            {
                Aceptar(form);

                // The copy fails, and the service stopped for it runs again.
                Assert.Equal("Running", File.ReadAllText(servicio));
                DataGridView grid = (DataGridView)form.Controls["dgvProgress"];
                // The first row carries the failure message, which names the DATA folder.
                Assert.Contains("DATA", (string)grid.Rows[0].Cells["Informacion"].Value);
            }
        }

        [Fact]
        public void Aceptar_SinServicioNiLicencias_LoDiceEnElGrid()
        {
            // With no service file and no license folder, the grid holds a single row, and that
            // row names the license folder.
            if (File.Exists(servicio)) File.Delete(servicio);
            using (frmSetupBELDETOR form = new frmSetupBELDETOR())
            {
                Aceptar(form);

                DataGridView grid = (DataGridView)form.Controls["dgvProgress"];
                Assert.Equal(1, grid.Rows.Count);
                Assert.Contains("Neurotechnology", (string)grid.Rows[0].Cells["Informacion"].Value);
            }
        }
    }
}
