/*
 * Installer that the installation tools discover through RunInstaller. It registers the service to
 * run as LocalSystem and start automatically, and it disposes its component container when it is
 * disposed.
 */
using System.ComponentModel;
using System.Configuration.Install;
using System.ServiceProcess;

namespace BELDETORSyncWindowsService
{
    [RunInstaller(true)]
    public partial class ProjectInstaller : System.Configuration.Install.Installer
    {
        public ProjectInstaller()
        {
            InitializeComponent();

        }
        protected override void Dispose(bool disposing)
        {

            if (disposing && (components != null))
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }
    }
}
