/*
 * Shows the product title and version in a fixed, centred window. Built with about set to false,
 * it has no border, and a timer closes it 1.5 seconds after it loads. Built with about set to
 * true, it gets an OK button that both Enter and Esc trigger, and it stays out of the taskbar.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    /// <summary>
    /// The splash screen, which closes itself after a moment; as the About box it stays until
    /// the user closes it.
    /// </summary>
    public class SplashScreen : Form
    {
        /// <summary>
        /// Created only in splash mode; it stays null in the About box.
        /// </summary>
        private Timer timer;

        public SplashScreen()
            : this(false)
        {
        }

        public SplashScreen(bool about)
        {
            Label title = new Label();
            title.Text = "TX Text Control Template Designer";
            title.Font = new Font("Arial", 14F, FontStyle.Bold);
            title.Location = new Point(20, 30);
            title.Size = new Size(380, 30);
            Label version = new Label();
            // Application.ProductVersion comes from the assembly's version attributes, so the
            // label changes with each build.
            version.Text = "Version " + Application.ProductVersion;
            version.Location = new Point(20, 70);
            version.Size = new Size(380, 20);
            Controls.AddRange(new Control[] { title, version });
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(420, 160);
            ShowInTaskbar = !about;
            MinimizeBox = false;
            MaximizeBox = false;
            if (about)
            {
                Text = "About";
                Button ok = new Button();
                ok.Text = "OK";
                ok.DialogResult = DialogResult.OK;
                ok.Location = new Point(325, 120);
                Controls.Add(ok);
                AcceptButton = ok;
                CancelButton = ok;
            }
            else
            {
                // Replaces the FixedDialog border set above, so the splash has no frame or
                // caption.
                FormBorderStyle = FormBorderStyle.None;
                timer = new Timer();
                timer.Interval = 1500;
                // The timer is stopped first so it cannot tick again while the form closes.
                timer.Tick += delegate { timer.Stop(); Close(); };
                // Starting in Load counts the 1500 ms from when the form loads rather than from
                // construction.
                Load += delegate { timer.Start(); };
            }
        }
    }
}
