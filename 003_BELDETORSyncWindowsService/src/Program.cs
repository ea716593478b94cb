/*
 * Entry point for the service process. It hands one instance of the sync service to
 * ServiceBase.Run, which runs it under the service control manager until it is stopped.
 */
using System.Configuration.Install;
using System.ServiceProcess;

namespace BELDETORSyncWindowsService
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        static void Main()
        {
            ServiceBase[] ServicesToRun;
            ServicesToRun = new ServiceBase[] 
            { 
                new BELDETORSyncWindowsService() 
            };
            ServiceBase.Run(ServicesToRun);
        }

    }
}
