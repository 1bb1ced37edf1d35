/*
 * Collects a row count and a column count through two spin boxes, both limited to 1 to 100. The
 * defaults are 3 rows and 2 columns, and Rows and Columns expose the current values as int.
 */
using System.Drawing;
using System.Windows.Forms;

namespace TXTemplateDesigner
{
    /// <summary>Asks for the number of rows and columns of a new table.</summary>
    public class dlg_tableInsert : DesignerDialog
    {
        private NumericUpDown nudRows = new NumericUpDown();
        private NumericUpDown nudColumns = new NumericUpDown();

        public dlg_tableInsert()
        {
            Text = "Insert Table";
            AddInput("Rows:", nudRows, 12, 3);
            AddInput("Columns:", nudColumns, 42, 2);
            AddButtons("OK", DialogResult.OK, new Point(40, 80), new Size(210, 116));
        }

        /// <summary>
        /// The label sits 2 pixels lower than its spinner so that the texts line up. The spinner's
        /// Name is the caption without its colon, for example "Rows". Minimum and Maximum are set
        /// before Value, because a Value outside the range throws.
        /// </summary>
        private void AddInput(string caption, NumericUpDown input, int y, int value)
        {
            Controls.Add(new Label { Text = caption, Location = new Point(12, y + 2), Size = new Size(80, 20) });
            input.Name = caption.TrimEnd(':');
            input.Location = new Point(100, y);
            input.Minimum = 1;
            input.Maximum = 100;
            input.Value = value;
            Controls.Add(input);
        }

        public int Rows
        {
            // The spinner holds values from 1 to 100, so the cast to int never overflows.
            get { return (int)nudRows.Value; }
        }

        public int Columns
        {
            get { return (int)nudColumns.Value; }
        }
    }
}
