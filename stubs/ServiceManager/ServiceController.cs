// Stand-in for the Windows service manager as reached through System.ServiceProcess.ServiceController,
// whose members throw NotImplementedException under Mono. Compiled into a part's own build, it takes
// the place of the framework class there. Each service is a file in <temp>/ServiceManager named after
// the service and holding its status (Running, Stopped ...); a service without a file does not exist.
using System.IO;
using System.Linq;
using System.Threading;

namespace System.ServiceProcess
{
    public class ServiceController : IDisposable
    {
        public static readonly string Carpeta = Path.Combine(Path.GetTempPath(), "ServiceManager");

        public ServiceController(string name)
        {
            ServiceName = name;
        }

        public string ServiceName { get; set; }

        public static ServiceController[] GetServices()
        {
            if (!Directory.Exists(Carpeta))
                return new ServiceController[0];
            return Directory.GetFiles(Carpeta).Select(f => new ServiceController(Path.GetFileName(f))).ToArray();
        }

        private string Archivo
        {
            get { return Path.Combine(Carpeta, ServiceName); }
        }

        public ServiceControllerStatus Status
        {
            get
            {
                if (!File.Exists(Archivo))
                    throw new InvalidOperationException("Service " + ServiceName + " was not found on computer '.'.");
                return (ServiceControllerStatus)Enum.Parse(typeof(ServiceControllerStatus), File.ReadAllText(Archivo).Trim());
            }
        }

        public void Start()
        {
            if (Status != ServiceControllerStatus.Stopped)
                throw new InvalidOperationException("Cannot start service " + ServiceName + " on computer '.'.");
            File.WriteAllText(Archivo, ServiceControllerStatus.Running.ToString());
        }

        public void Stop()
        {
            if (Status == ServiceControllerStatus.Stopped)
                throw new InvalidOperationException("Cannot stop " + ServiceName + " service on computer '.'.");
            File.WriteAllText(Archivo, ServiceControllerStatus.Stopped.ToString());
        }

        public void WaitForStatus(ServiceControllerStatus desiredStatus, TimeSpan timeout)
        {
            DateTime limite = DateTime.Now + timeout;
            while (Status != desiredStatus)
            {
                if (DateTime.Now > limite)
                    throw new System.ServiceProcess.TimeoutException("Time out has expired and the operation has not been completed.");
                Thread.Sleep(100);
            }
        }

        public void Dispose()
        {
        }
    }
}
