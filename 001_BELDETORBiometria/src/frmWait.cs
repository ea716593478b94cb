/*
 * A fixed wait dialog whose only control is a label. setEstado picks the label's message from a
 * TipoEstado value.
 */
using System.Drawing;
using System.Windows.Forms;

namespace BELDETOR.Biometria
{
    /// <summary>
    /// Shown while the fingerprint reader is being loaded or released.
    /// </summary>
    public class frmWait : Form
    {
        public enum TipoEstado
        {
            Cargando = 1,
            Descargando = 2
        }

        private Label lblEstado;

        public frmWait()
        {
            lblEstado = new Label();
            // Dock Fill together with MiddleCenter keeps the text centred in the whole 300x80
            // client area.
            lblEstado.Dock = DockStyle.Fill;
            lblEstado.TextAlign = ContentAlignment.MiddleCenter;
            Controls.Add(lblEstado);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(300, 80);
            Text = "Lector biométrico";
        }

        public void setEstado(TipoEstado estado)
        {
            // Any value other than Cargando shows the releasing message. That includes Descargando
            // and any undefined number cast to TipoEstado.
            lblEstado.Text = estado == TipoEstado.Cargando
                ? "Cargando el lector biométrico, espere por favor..."
                : "Liberando el lector biométrico, espere por favor...";
        }
    }
}
