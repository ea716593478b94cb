/*
 * A fixed, centred dialog with a progress bar and a Detener button. The button only sets a flag,
 * which the caller reads through getStopPressed, so a stop takes effect only when the caller next
 * checks.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BELDETOR.Biometria
{
    /// <summary>
    /// Progress of a fingerprint search, with a button that stops it. The search polls
    /// getStopPressed between records.
    /// </summary>
    public class ProgressForm : Form
    {
        private ProgressBar pbAvance;
        private Button btnDetener;
        /// <summary>
        /// Only the button sets this, and nothing in this class clears it. After one press, every
        /// later getStopPressed call returns true.
        /// </summary>
        private bool stopPressed = false;

        public ProgressForm()
        {
            pbAvance = new ProgressBar();
            pbAvance.Location = new Point(12, 12);
            pbAvance.Size = new Size(276, 23);
            btnDetener = new Button();
            btnDetener.Text = "Detener";
            btnDetener.Location = new Point(213, 45);
            btnDetener.Click += new EventHandler(btnDetener_Click);
            Controls.Add(pbAvance);
            Controls.Add(btnDetener);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            // With ControlBox off, the caption bar has no close button.
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(300, 80);
        }

        private void btnDetener_Click(object sender, EventArgs e)
        {
            stopPressed = true;
        }

        public void setTitle(string title)
        {
            Text = title;
        }

        /// <summary>Percent done, 0 to 100.</summary>
        public void setProgress(int progress)
        {
            // Clamps to the bar's range, which is 0 to 100 by default. For example, 130 becomes
            // 100 and -5 becomes 0. Setting Value outside Minimum..Maximum would throw.
            pbAvance.Value = Math.Max(pbAvance.Minimum, Math.Min(pbAvance.Maximum, progress));
        }

        public bool getStopPressed()
        {
            return stopPressed;
        }
    }
}
