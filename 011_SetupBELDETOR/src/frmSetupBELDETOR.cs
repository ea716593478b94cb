using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceProcess;
using System.IO;
using System.Windows.Forms;
using System.Diagnostics;
using System.Threading;
using System.Drawing;
using System.ComponentModel;

namespace SetupBELDETOR
{
    public partial class frmSetupBELDETOR : Form
    {
        #region Variables Globales
        //Lista que contendrá los procesos a ejecutar.
        private List<ProcesoInstalacion> procesosEjecutar;
        //Variables para manejar los mensajes.
        private Bitmap espera;
        private Bitmap proceso;
        private Bitmap correcto;
        private Bitmap error;
        //Variable para determinar si existe el servicio SQL
        private bool existeInstanciaSQL = false;
        //Constantes de ruta, nombré de BDs.
        private const string nombrebd = "BDSIAG";
        /// <summary>
        /// This is the service key name, not the display name. ExisteServicioWindows compares it
        /// with ==, so the case must match exactly.
        /// </summary>
        private const string serviceNameSql = "MSSQL$BELDETOR";
        private const string rutaBdBeldetor32Bits = @"C:\Program Files\Microsoft SQL Server\MSSQL10_50.BELDETOR\MSSQL\DATA";
        private const string rutaBdBeldetor64Bits = @"C:\Program Files (x86)\Microsoft SQL Server\MSSQL10_50.BELDETOR\MSSQL\DATA";
        private const string rutaLicencias32Bits = @"C:\Program Files\DRARONO\BELDETOR .NET\Neurotechnology";
        private const string rutaLicencias64Bits = @"C:\Program Files (x86)\DRARONO\BELDETOR .NET\Neurotechnology";
        private const string rutaExcVisualCMasMas = @"C:\Visual C++ Redistributable";
        /// <summary>
        /// Evaluated once, when the form is built, so a run that crosses midnight keeps the earlier
        /// date. Day and month are not zero-padded: day 5 of month 3 gives "5-3-" before the year.
        /// A second run on the same day reuses the same folder.
        /// </summary>
        private string rutaRespaldo = @"C:\Respaldo BELDETOR " + (DateTime.Now.Day.ToString() + "-" + DateTime.Now.Month.ToString() + "-" + DateTime.Now.Year.ToString());
        private string computerName = Environment.MachineName;
        //Variable para determinar si el SO es 32 0 64 bits.
        private bool sistemaOperativo64Bits = Environment.Is64BitOperatingSystem;
        //Variable para reflejar la información del progreso de instalación.
        private string mensaje = "";
        //Tiempo de espera entre ejecución de procesos
        private int timeSleep = 5000;

        //Componentes del Formulario.
        private System.Windows.Forms.Label lblInformacion;
        private System.Windows.Forms.Label lblPreguntaBiometrico;
        private System.Windows.Forms.RadioButton rbtSi;
        private System.Windows.Forms.RadioButton rbtNo;
        private System.Windows.Forms.Button btnContinuar;
        private System.Windows.Forms.DataGridView dgvProgress;
        private System.Windows.Forms.DataGridViewTextBoxColumn Numero;
        private System.Windows.Forms.DataGridViewImageColumn Estado;
        private System.Windows.Forms.DataGridViewTextBoxColumn Nombre;
        private System.Windows.Forms.DataGridViewTextBoxColumn Informacion;
        private System.Windows.Forms.Label lblInfo;
        #endregion
        #region Constructores
        //Constructor.
        public frmSetupBELDETOR()
        {
            InitializeComponent();
        }
        #endregion
        #region Eventos

        //Evento Load del formulario.
        private void frmSetupBELDETOR_Load(object sender, EventArgs e)
        {
            //Determina si existe una instancia de BD corriendo.
            existeInstanciaSQL = ExisteServicioWindows(serviceNameSql);
            //Inicializa los componentes del formulario.
            dgvProgress.Visible = false;
            //Lista que contendrá los procesos a ejecutar.
            procesosEjecutar = new List<ProcesoInstalacion>();
            //Carga de imagenes.
            espera = Recursos.Espera;
            // These images must be loaded before DeterminarProcesos runs, because new rows take
            // espera as their initial Progreso.
            proceso = Recursos.Proceso;
            correcto = Recursos.Correcto;
            error = Recursos.Error;
        }

        //Evento que procesa los pasos de instalción y los procesos a realizar, de igual manera que hace modificaciónes a los componentes del formulario para mostrar el progreso.
        private void btnContinuar_Click(object sender, EventArgs e)
        {
            //Actualiza en el formulario el grid donde se muestra el progreso de la instalción.
            dgvProgress.Visible = true;
            //Inhabilita los radiobutons de biometrico para no perder las preferencías del usuario.
            rbtSi.Enabled = false;
            rbtNo.Enabled = false;
            //Realiza los pasos de instalción.
            switch (btnContinuar.Text)
            {
                // The flow is keyed on the button's caption. "Aceptar" comes from the designer and
                // is replaced by "Continuar" after the run, so the second click closes the form.
                // Any caption change must be made in both places. The form has no control box, so
                // this button is the normal way out.
                case "Aceptar": //Inicio del proceso de instalción.
                    btnContinuar.Enabled = false;
                    this.Cursor = Cursors.AppStarting;
                    DeterminarProcesos();
                    EjecutarProcesos();
                    this.Cursor = Cursors.Default;
                    btnContinuar.Enabled = true;
                    btnContinuar.Text = "Continuar";
                    break;
                case "Continuar": //Termina el proceso de instalación.
                    this.Close();
                    break;
            }
        }
        #endregion
        #region Métodos
        //Método que determina que procesos se ejecutarán y los guarda en la lista procesosEjecutar que será la información para el progreso.
        private void DeterminarProcesos()
        {
            lblInfo.Text = "";
            //Verifica que exista el servicio de SQL y se ejecuta un respaldo de la BD.
            if (existeInstanciaSQL)
            {
                // Numero 1 and 2 are the keys EjecutarProcesos looks up with First(). Each lookup
                // is guarded by the same condition as the Add, because First() throws
                // InvalidOperationException when no entry matches. If both conditions are false
                // the list stays empty and the grid shows no rows.
                procesosEjecutar.Add(new ProcesoInstalacion { Numero = 1, Progreso = espera, Nombre = "Respaldando la Base de Datos de BELDETOR." });
            }
            //Verifica que el lector biométrico se encuntra en la instalación y se hace el proceso de respaldo de licencias.
            if (rbtSi.Checked)
            {
                procesosEjecutar.Add(new ProcesoInstalacion { Numero = 2, Progreso = espera, Nombre = "Respaldando la licencias de lector biométrico." });
            }
        }

        //Método que ejecuta en cadena los procesos de respaldo de acuerdo a lo definido en la lista procesosEjecutar.
        private void EjecutarProcesos()
        {
            //Verifica que exista el servicio de SQL y se ejecuta un respaldo de la BD.
            if (existeInstanciaSQL)
            {
                try
                {
                    procesosEjecutar.Where(p => p.Numero == 1).First().Progreso = proceso;
                    lblInfo.Text = "Deteniendo servicio de SQL Express.";
                    ActualizarGrid();
                    // The whole run executes on the UI thread inside the click handler. The label
                    // and grid repaint only when Refresh forces it; without these calls nothing
                    // would appear until the handler returns.
                    Refresh();
                    // SQL Server keeps its .mdf and .ldf files open while it runs, so they cannot
                    // be copied until the instance has stopped.
                    DetenerServicioSQL(serviceNameSql);
                    // timeSleep is in milliseconds, so each of these waits blocks the UI thread
                    // for 5 s.
                    Thread.Sleep(timeSleep);
                    lblInfo.Text = "Respaldando la Base de Datos de BELDETOR en " + rutaRespaldo;
                    Refresh();
                    // On a 64-bit OS only the Program Files (x86) folder is read, and on a 32-bit
                    // OS only Program Files. No fallback to the other folder is tried.
                    if (sistemaOperativo64Bits) { //SO 2 estaciones 64 bits
                        RespaldarBD(rutaBdBeldetor64Bits);
                    }
                    else { //SO 2 estaciones 32 bits
                        RespaldarBD(rutaBdBeldetor32Bits);
                    }
                    Thread.Sleep(timeSleep);
                    lblInfo.Text = "Iniciando servicio de SQL Express";
                    Refresh();
                    IniciarServicioSQL(serviceNameSql);
                    Thread.Sleep(timeSleep);
                    // Only exceptions from RespaldarBD reach the catch below. Stop and start
                    // failures are caught inside their helpers and shown in lblInfo, so the row
                    // can still be marked correcto.
                    procesosEjecutar.Where(p => p.Numero == 1).First().Progreso = correcto;
                    procesosEjecutar.Where(p => p.Numero == 1).First().Informacion = "El respaldo de la BD se encuentra en " + rutaRespaldo;
                }
                catch (Exception ex)
                {
                    procesosEjecutar.Where(p => p.Numero == 1).First().Progreso = error;
                    procesosEjecutar.Where(p => p.Numero == 1).First().Informacion = ex.Message;
                    IniciarServicioSQL(serviceNameSql);
                }
                // Runs after both success and failure, so the row always leaves the "proceso"
                // state on screen.
                ActualizarGrid();
                Refresh();
            }

            // The licence step does not depend on the outcome of the database step. It runs
            // whenever "Si" was chosen.
            if (rbtSi.Checked)
            {
                procesosEjecutar.Where(p => p.Numero == 2).First().Progreso = proceso;
                lblInfo.Text = "Respaldando la licencias de lector biométrico.";
                ActualizarGrid();
                Refresh();
                //Intenta ejecutar el proceso de licencias biometricios.
                try
                {
                    //Determina los procesos a ejecutar de acuerdo al Sistema Operativo del Equipo
                    if (sistemaOperativo64Bits)
                    { //SO 2 estaciones 64 bits
                        RespaldarLicenciasBiometrico(rutaLicencias64Bits);
                    }
                    else
                    { //SO 2 estaciones 32 bits
                        RespaldarLicenciasBiometrico(rutaLicencias32Bits);
                    }
                    Thread.Sleep(timeSleep);
                    procesosEjecutar.Where(p => p.Numero == 2).First().Progreso = correcto;
                    // RespaldarLicenciasBiometrico may have added "\Licenses" to rutaRespaldo, in
                    // which case this message names that subfolder.
                    procesosEjecutar.Where(p => p.Numero == 2).First().Informacion = "El respaldo de las licencias de lector biométricos se encuentran en " + rutaRespaldo;
                }
                catch (Exception ex)
                {
                    procesosEjecutar.Where(p => p.Numero == 2).First().Progreso = error;
                    procesosEjecutar.Where(p => p.Numero == 2).First().Informacion = ex.Message;
                }
                ActualizarGrid();
                Refresh();

                //Determina los procesos a ejecutar de acuerdo al Sistema Operativo del Equipo
                if (sistemaOperativo64Bits)
                { //SO 2 estaciones 64 bits
                    //Ejecución del instalador de Visual C++ 2012 8x86)
                    if (procesosEjecutar.Any(p => p.Numero == 5))
                    {
                        //Intenta ejecutar el proceso de actualización de C++
                        try
                        {
                            procesosEjecutar.Where(p => p.Numero == 5).First().Progreso = proceso;
                            lblInfo.Text = "Instalacion de Microsoft Visual C++ 2012 Redistributable (x86) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Copiando archivo de instalación de Microsoft Visual C++ 2012 Redistributable (x86) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            
                            var execPath = "";
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Instalando Microsoft Visual C++ 2012 Redistributable (x86) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            EjecutarExec(execPath);
                            Thread.Sleep(timeSleep);
                            procesosEjecutar.Where(p => p.Numero == 5).First().Progreso = correcto;
                        }
                        catch (Exception excep)
                        {
                            procesosEjecutar.Where(p => p.Numero == 5).First().Progreso = error;
                            procesosEjecutar.Where(p => p.Numero == 5).First().Informacion = excep.Message;
                        }
                        ActualizarGrid();
                        Refresh();
                    }
                    //Ejecución del instalador de Visual C++ 2012 (x64)
                    if (procesosEjecutar.Any(p => p.Numero == 6))
                    {
                        //Intenta ejecutar el proceso de actualización de C++
                        try
                        {
                            procesosEjecutar.Where(p => p.Numero == 6).First().Progreso = proceso;
                            lblInfo.Text = "Instalacion de Microsoft Visual C++ 2012 Redistributable (x64) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Copiando archivo de instalación de Microsoft Visual C++ 2012 Redistributable (x64) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            
                            var execPath = "";
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Instalando Microsoft Visual C++ 2012 Redistributable (x64) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            EjecutarExec(execPath);
                            Thread.Sleep(timeSleep);
                            procesosEjecutar.Where(p => p.Numero == 6).First().Progreso = correcto;
                        }
                        catch (Exception excep)
                        {
                            procesosEjecutar.Where(p => p.Numero == 6).First().Progreso = error;
                            procesosEjecutar.Where(p => p.Numero == 6).First().Informacion = excep.Message;
                        }
                        ActualizarGrid();
                        Refresh();
                    }
                    //Ejecución del instalador de Visual C++ 2013 Redistributable (x86)
                    if (procesosEjecutar.Any(p => p.Numero == 7))
                    {
                        //Intenta ejecutar el proceso de actualización de C++
                        try
                        {
                            procesosEjecutar.Where(p => p.Numero == 7).First().Progreso = proceso;
                            lblInfo.Text = "Instalacion de Microsoft Visual C++ 2013 Redistributable (x86) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Copiando archivo de instalación de Microsoft Visual C++ 2013 Redistributable (x86) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            
                            var execPath = "";
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Instalando Microsoft Visual C++ 2013 Redistributable (x86) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            EjecutarExec(execPath);
                            Thread.Sleep(timeSleep);
                            procesosEjecutar.Where(p => p.Numero == 7).First().Progreso = correcto;
                        }
                        catch (Exception excep)
                        {
                            procesosEjecutar.Where(p => p.Numero == 7).First().Progreso = error;
                            procesosEjecutar.Where(p => p.Numero == 7).First().Informacion = excep.Message;
                        }
                        ActualizarGrid();
                        Refresh();
                    }
                    //Ejecución del instalador de Visual C++ 2013 Redistributable (x64)
                    if (procesosEjecutar.Any(p => p.Numero == 8))
                    {
                        //Intenta ejecutar el proceso de actualización de C++
                        try
                        {
                            procesosEjecutar.Where(p => p.Numero == 8).First().Progreso = proceso;
                            lblInfo.Text = "Instalacion de Microsoft Visual C++ 2013 Redistributable (x64) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Copiando archivo de instalación de Microsoft Visual C++ 2013 Redistributable (x64) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            
                            var execPath = "";
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Instalando Microsoft Visual C++ 2013 Redistributable (x64) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            EjecutarExec(execPath);
                            Thread.Sleep(timeSleep);
                            procesosEjecutar.Where(p => p.Numero == 8).First().Progreso = correcto;
                        }
                        catch (Exception excep)
                        {
                            procesosEjecutar.Where(p => p.Numero == 8).First().Progreso = error;
                            procesosEjecutar.Where(p => p.Numero == 8).First().Informacion = excep.Message;
                        }
                        ActualizarGrid();
                        Refresh();
                    }
                }
                else
                { //SO 2 estaciones 32 bits
                  //Ejecución del instalador de Visual C++ 2012 (x86)
                    if (procesosEjecutar.Any(p => p.Numero == 5))
                    {
                        //Intenta ejecutar el proceso de actualización de C++
                        try
                        {
                            procesosEjecutar.Where(p => p.Numero == 5).First().Progreso = proceso;
                            lblInfo.Text = "Instalacion de Microsoft Visual C++ 2012 Redistributable (x86) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Copiando archivo de instalación de Microsoft Visual C++ 2012 Redistributable (x86) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            
                            var execPath = "";
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Instalando Microsoft Visual C++ 2012 Redistributable (x86) - 11.0.60610";
                            ActualizarGrid();
                            Refresh();
                            EjecutarExec(execPath);
                            Thread.Sleep(timeSleep);
                            procesosEjecutar.Where(p => p.Numero == 5).First().Progreso = correcto;
                        }
                        catch (Exception excep)
                        {
                            procesosEjecutar.Where(p => p.Numero == 5).First().Progreso = error;
                            procesosEjecutar.Where(p => p.Numero == 5).First().Informacion = excep.Message;
                        }
                        ActualizarGrid();
                        Refresh();
                    }
                    //Ejecución del instalador de Visual C++ 2013 Redistributable (x86)
                    if (procesosEjecutar.Any(p => p.Numero == 5))
                    {
                        //Intenta ejecutar el proceso de actualización de C++
                        try
                        {
                            procesosEjecutar.Where(p => p.Numero == 7).First().Progreso = proceso;
                            lblInfo.Text = "Instalacion de Microsoft Visual C++ 2013 Redistributable (x86) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Copiando archivo de instalación de Microsoft Visual C++ 2013 Redistributable (x86) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();

                            var execPath = "";
                            Thread.Sleep(timeSleep);
                            lblInfo.Text = "Instalando Microsoft Visual C++ 2013 Redistributable (x86) - 12.0.30501";
                            ActualizarGrid();
                            Refresh();
                            EjecutarExec(execPath);
                            Thread.Sleep(timeSleep);
                            procesosEjecutar.Where(p => p.Numero == 7).First().Progreso = correcto;
                        }
                        catch (Exception excep)
                        {
                            procesosEjecutar.Where(p => p.Numero == 7).First().Progreso = error;
                            procesosEjecutar.Where(p => p.Numero == 7).First().Informacion = excep.Message;
                        }
                        ActualizarGrid();
                        Refresh();
                    }
                }
            }
            // Reached in every case, including when no step was listed.
            lblInfo.Text = "Proceso de respaldo finalizado";
            ActualizarGrid();
            Refresh();
        }

        //Método que valida si existe un servicio determinado.
        private bool ExisteServicioWindows(string nombreServicio)
        {
            //Variable que contendrá la lista de servicios del SO
            var servicios = ServiceController.GetServices();
            // GetServices lists services on the local machine only. The check runs once at Load,
            // so a service installed after the form opens is not seen.
            return servicios.Any(s => s.ServiceName == nombreServicio);
        }
        //Métodos que detiene el servicio SQL de BELDETOR
        private void DetenerServicioSQL(string nombreServicio)
        {
            using(ServiceController srv = new ServiceController(nombreServicio))
            {
                // 30000 ms is the longest wait for the Stopped state. If it is reached,
                // WaitForStatus throws, and that exception is written to lblInfo instead of being
                // rethrown.
                TimeSpan time = TimeSpan.FromMilliseconds(30000);
                // Stop is requested only from Running or StartPending. A service that is already
                // stopped, or in any other state, is left as it is.
                if (srv.Status.Equals(ServiceControllerStatus.Running) || srv.Status.Equals(ServiceControllerStatus.StartPending)) {
                    try
                    {
                        srv.Stop();
                        srv.WaitForStatus(ServiceControllerStatus.Stopped, time);
                    }catch(Exception ex)
                    {
                        lblInfo.Text = ex.Message;
                    }
                }
            }
        }
        //Método que realiza el respaldo de la BD.
        private void RespaldarBD(string rutaFuente)
        {
            //Valida que exista la carpeta de respaldo, si no, la crea.
            if (!Directory.Exists(rutaRespaldo))
            {
                // CreateDirectory also creates missing parent folders.
                Directory.CreateDirectory(rutaRespaldo);
            }

            //Obtiene los archvios de la ruta de BD.
            string[] files = Directory.GetFiles(rutaFuente);

            //Copia los archivos de la BD correspondiente.
            foreach (string s in files)
            {
                // Use static Path methods to extract only the file name from the path.
                var fileName = Path.GetFileName(s);
                // The match is case-insensitive and exact: only BDSIAG.mdf and BDSIAG.ldf are
                // copied, and every other file in the data folder is skipped.
                if (fileName.ToLower() == nombrebd.ToLower() + ".mdf" || fileName.ToLower() == nombrebd.ToLower() + ".ldf")
                {
                    var destFile = Path.Combine(rutaRespaldo, fileName);
                    // The overwrite flag lets a second run on the same day replace the earlier
                    // copies instead of throwing.
                    File.Copy(s, destFile, true);
                }
            }
        }
        //Métodos que inicia el servicio SQL de BELDETOR
        private void IniciarServicioSQL(string nombreServicio)
        {
            using (ServiceController srv = new ServiceController(nombreServicio))
            {
                TimeSpan time = TimeSpan.FromMilliseconds(30000);
                // Start is requested only from Stopped or StopPending, so an instance that is
                // already running is not touched. Failures, including a timeout after 30 s, end up
                // in lblInfo and do not reach the caller.
                if (srv.Status.Equals(ServiceControllerStatus.Stopped) || srv.Status.Equals(ServiceControllerStatus.StopPending))
                {
                    try
                    {
                        srv.Start();
                        srv.WaitForStatus(ServiceControllerStatus.Running, time);
                    }
                    catch (Exception ex)
                    {
                        lblInfo.Text = ex.Message;
                    }
                }
            }
        }
        //Método que realiza el respaldo de archivos del dispositivo biométrico.
        private void RespaldarLicenciasBiometrico(string rutaFuente)
        {
            //Valida que exista la carpeta de respaldo, si no, la crea.
            if (!Directory.Exists(rutaRespaldo))
            {
                Directory.CreateDirectory(rutaRespaldo);
            }

            //Obtiene los archvios de la ruta fuente.
            string[] files = Directory.GetFiles(rutaFuente);

            //Copia los archivos que contengan .lic en el nombre.
            foreach (string s in files)
            {
                // Use static Path methods to extract only the file name from the path.
                var fileName = Path.GetFileName(s);
                // Contains is case-sensitive and matches ".lic" anywhere in the name, so "x.lic"
                // and "x.license" are copied but "X.LIC" is not.
                if (fileName.Contains(".lic"))
                {
                    var destFile = Path.Combine(rutaRespaldo, fileName);
                    File.Copy(s, destFile, true);
                }
            }

            //Copia los archivos de la carpeta Licenses dentro de la ruta fuente.
            rutaFuente = rutaFuente + @"\Licenses";
            if (Directory.Exists(rutaFuente))
            {
                // This changes the field, not a local copy. From here until the form closes,
                // rutaRespaldo ends in "\Licenses".
                rutaRespaldo = rutaRespaldo + @"\Licenses";
                if (!Directory.Exists(rutaRespaldo))
                {
                    Directory.CreateDirectory(rutaRespaldo);
                }
                var sourceDir = rutaFuente;
                DirectoryInfo dir = new DirectoryInfo(sourceDir);
                FileInfo[] files2 = dir.GetFiles();

                foreach (System.IO.FileInfo file in files2)
                {
                    string temppath = Path.Combine(rutaRespaldo, file.Name);
                    // Files are overwritten, so repeated runs replace earlier copies.
                    file.CopyTo(temppath, true);
                }
            }
        }
     
        //Método para actualizar el GRID que muestra el progreso de instalación.
        private void ActualizarGrid()
        {
            //Instancia del BindingSource del GRID de avance de acturalización.
            BindingList<ProcesoInstalacion> bindingSource = new BindingList<ProcesoInstalacion>(procesosEjecutar);
            //Actualiza la información del GRID que mostrará el avance de actualización.
            dgvProgress.AutoGenerateColumns = false;
            dgvProgress.DataSource = bindingSource;
        }
        //Método que extrae el .exe de recursos y lo deja auna ruta física del dispostivo.
        private string ExtraerExec(object exec)
        {
            byte[] resourceByteArray = (byte[])exec;

            if(!Directory.Exists(rutaExcVisualCMasMas))
            {
                Directory.CreateDirectory(rutaExcVisualCMasMas);
            }

            string path = Path.Combine(rutaExcVisualCMasMas, "C++R.exe");
            if (File.Exists(path))
            {
                File.Delete(path);
            }
            using (FileStream fs = new FileStream(path, FileMode.CreateNew, FileAccess.Write))
            {
                fs.Write(resourceByteArray, 0, resourceByteArray.Length);
                fs.Close();
                fs.Dispose();
            }
            return path;
        }
        //Método que funciona como acción de instalación.
        private void EjecutarExec(string execName)
        {
            Process proc = new Process();
            ProcessStartInfo startInfo = new ProcessStartInfo();
            startInfo.FileName = execName;
            startInfo.WindowStyle = ProcessWindowStyle.Normal;
            startInfo.Arguments = "/install /passive /norestart";
            startInfo.UseShellExecute = true;
            startInfo.Verb = "runas";
            proc.StartInfo = startInfo;
            bool result = proc.Start();
            proc.WaitForExit();
        }

        private void EliminarDirectorio(string directorio)
        {
            if (Directory.Exists(directorio))
            {
                Directory.Delete(directorio, true);
            }
        }
        //Método para copiar un directorio
        private void DirectoryCopy(string sourceDirName, string destDirName, bool copySubDirs)
        {
            // Get the subdirectories for the specified directory.
            DirectoryInfo dir = new DirectoryInfo(sourceDirName);
            DirectoryInfo[] dirs = dir.GetDirectories();
            if (!Directory.Exists(destDirName))
            {
                Directory.CreateDirectory(destDirName);
            }
            // Get the files in the directory and copy them to the new location.
            FileInfo[] files = dir.GetFiles();
            foreach (FileInfo file in files)
            {
                string temppath = Path.Combine(destDirName, file.Name);
                file.CopyTo(temppath, false);
            }

            if (copySubDirs)
            {
                foreach (DirectoryInfo subdir in dirs)
                {
                    string temppath = Path.Combine(destDirName, subdir.Name);
                    DirectoryCopy(subdir.FullName, temppath, copySubDirs);
                }
            }
        }
        #endregion
    }
}
