/*
 * Offers three mutually exclusive break choices in a small dialog and, on OK, runs the matching
 * insert command. The constructor lays out the choices, preselects the page break and attaches
 * InsertBreak to the Click of the control that AddButtons returns.
 */
using System.Drawing;
using System.Windows.Forms;
using TXTemplateDesigner.Commands;

namespace TXTemplateDesigner
{
    /// <summary>
    /// Insert › Break: a page break, a section starting on a new line, or a section starting on a
    /// new page.
    /// </summary>
    public class dlg_insertBreak : DesignerDialog
    {
        /// <summary>
        /// All three radio buttons share the dialog as their container, so checking one clears the
        /// other two.
        /// </summary>
        private RadioButton rbPageBreak = new RadioButton();
        private RadioButton rbSectionNewLine = new RadioButton();
        private RadioButton rbSectionNewPage = new RadioButton();

        public dlg_insertBreak()
        {
            Text = "Insert Break";
            // Each choice is placed 28 pixels below the one before it. Each is 22 pixels high,
            // which leaves a 6-pixel gap.
            AddChoice(rbPageBreak, "Page break", 12);
            AddChoice(rbSectionNewLine, "Section break, new line", 40);
            AddChoice(rbSectionNewPage, "Section break, new page", 68);
            rbPageBreak.Checked = true;
            AddButtons("OK", DialogResult.OK, new Point(60, 104), new Size(230, 140)).Click += delegate { InsertBreak(); };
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
            // The final else covers the new-page choice and any state in which neither of the
            // first two choices is checked.
            if (rbPageBreak.Checked)
                new InsertPageBreak().Invoke();
            else if (rbSectionNewLine.Checked)
                new InsertSectionAtNewLine().Invoke();
            else
                new InsertSectionAtNewPage().Invoke();
        }
    }
}
