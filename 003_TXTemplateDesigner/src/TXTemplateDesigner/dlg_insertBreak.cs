using System.Drawing;
using System.Windows.Forms;
using TXTemplateDesigner.Commands;

namespace TXTemplateDesigner
{
    /// <summary>
    /// Insert › Break: a page break, a section starting on a new line, or a section starting on a
    /// new page.
    /// </summary>
    public class dlg_insertBreak : Form
    {
        private RadioButton rbPageBreak = new RadioButton();
        private RadioButton rbSectionNewLine = new RadioButton();
        private RadioButton rbSectionNewPage = new RadioButton();

        public dlg_insertBreak()
        {
            Text = "Insert Break";
            AddChoice(rbPageBreak, "Page break", 12);
            AddChoice(rbSectionNewLine, "Section break, new line", 40);
            AddChoice(rbSectionNewPage, "Section break, new page", 68);
            rbPageBreak.Checked = true;
            Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(60, 104) };
            Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(142, 104) };
            ok.Click += delegate { InsertBreak(); };
            Controls.AddRange(new Control[] { ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            MinimizeBox = false;
            MaximizeBox = false;
            ClientSize = new Size(230, 140);
        }

        private void AddChoice(RadioButton choice, string text, int y)
        {
            choice.Text = text;
            choice.Location = new Point(12, y);
            choice.Size = new Size(200, 22);
            Controls.Add(choice);
        }

        private void InsertBreak()
        {
            if (rbPageBreak.Checked)
                new InsertPageBreak().Invoke();
            else if (rbSectionNewLine.Checked)
                new InsertSectionAtNewLine().Invoke();
            else
                new InsertSectionAtNewPage().Invoke();
        }
    }
}
