using System.Drawing;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    /// <summary>The designer's small modal dialogs: a fixed frame with an accept and a Cancel button.</summary>
    public class DesignerDialog : Form
    {
        /// <summary>
        /// Adds the accept button (closing with okResult) at ok and Cancel beside it, and sizes the
        /// dialog.
        /// </summary>
        protected Button AddButtons(string okText, DialogResult okResult, Point ok, Size clientSize)
        {
            Button accept = new Button { Text = okText, DialogResult = okResult, Location = ok };
            Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(ok.X + 82, ok.Y) };
            Controls.AddRange(new Control[] { accept, cancel });
            AcceptButton = accept;
            CancelButton = cancel;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            MinimizeBox = false;
            MaximizeBox = false;
            ClientSize = clientSize;
            return accept;
        }
    }
}
