using System;
using System.Windows.Forms;

namespace SetupBELDETOR
{
    static class Program
    {
        /// <summary>
        /// Punto de entrada: muestra el formulario de respaldo.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new frmSetupBELDETOR());
        }
    }
}
