namespace BELDETORSyncWindowsService
{
    partial class BELDETORSyncWindowsService
    {
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            // 
            // BELDETORSyncWindowsService
            // 
            this.CanPauseAndContinue = true;
            this.ServiceName = "BELDETORSyncWindowsService";
        }
    }
}
