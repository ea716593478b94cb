/*
 * Process entry point: hands the single sync service instance to ServiceBase.Run, which blocks
 * while the service control manager drives its start, pause, continue and stop calls.
 */
using System.ServiceProcess;


namespace BELDETORSyncWindowsService
{
    public static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        #region Clases/Metodos
        static void Main()
        {
            ServiceBase[] ServicesToRun;
            ServicesToRun = new ServiceBase[]
			{
				new BELDETORSyncWindowsService()
			};
            ServiceBase.Run(ServicesToRun);
           
        }

        #endregion
    }
}
