/*
 * Shows a fixed-layout dialog for one merge field. The constructor lays out label and input rows,
 * then copies the field's current values into the inputs. Clicking Apply writes every input back
 * onto the field before the dialog closes with DialogResult.Yes; Cancel leaves the field
 * untouched. The format list is filled from the enum's names, so the selected item always parses
 * back to a member.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using TXTemplateDesigner.MailMerge;

namespace TXTemplateDesigner
{
    /// <summary>
    /// Edits a merge field: its name, text, the texts before and after it, its text format and
    /// whether it is mapped and keeps its formatting. Apply writes them to the field and returns
    /// DialogResult.Yes.
    /// </summary>
    public class MergeFieldDialog : DesignerDialog
    {
        /// <summary>
        /// The field being edited; it is changed in place only by apply_Click.
        /// </summary>
        private MergeField _field;
        private TextBox tbName = new TextBox();
        private TextBox tbText = new TextBox();
        private TextBox tbBefore = new TextBox();
        private TextBox tbAfter = new TextBox();
        private ComboBox cbFormat = new ComboBox();
        private CheckBox chkMapped = new CheckBox();
        private CheckBox chkPreserve = new CheckBox();

        public MergeFieldDialog(MergeField field)
        {
            _field = field;
            Text = "Merge Field";
            AddRow("Name:", tbName, 12);
            AddRow("Text:", tbText, 40);
            AddRow("Text before:", tbBefore, 68);
            AddRow("Text after:", tbAfter, 96);
            AddRow("Text format:", cbFormat, 124);
            cbFormat.DropDownStyle = ComboBoxStyle.DropDownList;
            // The items are the enum's names, so the constructor can select by
            // TextFormat.ToString() and apply_Click can parse the chosen string back.
            cbFormat.Items.AddRange(Enum.GetNames(typeof(MergeField.TextFormatOptions)));
            chkMapped.Text = "Mapped";
            chkMapped.Location = new Point(110, 154);
            chkPreserve.Text = "Preserve formatting";
            chkPreserve.Location = new Point(110, 178);
            chkPreserve.Width = 180;
            Controls.AddRange(new Control[] { chkMapped, chkPreserve });
            // The accept button sits at x 132 and Cancel 82 px to its right, at x 214. The Click
            // handler runs before the DialogResult closes the dialog.
            AddButtons("Apply", DialogResult.Yes, new Point(132, 212), new Size(300, 248)).Click += new EventHandler(apply_Click);

            tbName.Text = field.Name;
            tbText.Text = field.Text;
            tbBefore.Text = field.TextBefore;
            tbAfter.Text = field.TextAfter;
            cbFormat.SelectedItem = field.TextFormat.ToString();
            chkMapped.Checked = field.Mapped;
            chkPreserve.Checked = field.PreserveFormatting;
        }

        private void AddRow(string caption, Control input, int y)
        {
            // The label sits 3 px lower than its input so the two texts line up on the same row.
            Controls.Add(new Label { Text = caption, Location = new Point(12, y + 3), Size = new Size(95, 20) });
            // The control name comes from the caption: "Text before:" loses its space and then its
            // trailing colon, giving "Textbefore".
            input.Name = caption.Replace(" ", "").TrimEnd(':');
            input.Location = new Point(110, y);
            input.Width = 178;
            Controls.Add(input);
        }

        private void apply_Click(object sender, EventArgs e)
        {
            _field.Name = tbName.Text;
            _field.Text = tbText.Text;
            _field.TextBefore = tbBefore.Text;
            _field.TextAfter = tbAfter.Text;
            _field.TextFormat = (MergeField.TextFormatOptions)Enum.Parse(typeof(MergeField.TextFormatOptions), (string)cbFormat.SelectedItem);
            _field.Mapped = chkMapped.Checked;
            _field.PreserveFormatting = chkPreserve.Checked;
        }
    }
}
