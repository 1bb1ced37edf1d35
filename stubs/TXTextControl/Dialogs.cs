// Stand-in for the outside word-processing control's attribute dialogs (namespace TXTextControl):
// small real dialogs, each a PropertyGrid over the object it formats.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace TXTextControl
{
    /// <summary>The format of the selected paragraphs; indents in twips.</summary>
    public class ParagraphFormat
    {
        private readonly RichTextBox box;

        internal ParagraphFormat(RichTextBox box)
        {
            this.box = box;
        }

        public System.Windows.Forms.HorizontalAlignment Alignment
        {
            get { return box.SelectionAlignment; }
            set { box.SelectionAlignment = value; }
        }

        public int LeftIndent
        {
            get { return box.SelectionIndent * TextFrame.TwipsPerPixel; }
            set { box.SelectionIndent = value / TextFrame.TwipsPerPixel; }
        }

        public int RightIndent
        {
            get { return box.SelectionRightIndent * TextFrame.TwipsPerPixel; }
            set { box.SelectionRightIndent = value / TextFrame.TwipsPerPixel; }
        }

        public int HangingIndent
        {
            get { return box.SelectionHangingIndent * TextFrame.TwipsPerPixel; }
            set { box.SelectionHangingIndent = value / TextFrame.TwipsPerPixel; }
        }

        /// <summary>The space above the paragraphs, in twips; kept, not laid out.</summary>
        public int TopDistance { get; set; }
    }

    /// <summary>The document's tab positions, in twips.</summary>
    public class TabFormat
    {
        private readonly TextControl tx;

        internal TabFormat(TextControl tx)
        {
            this.tx = tx;
        }

        public int[] Positions
        {
            get { return tx.TabPositions; }
            set
            {
                tx.TabPositions = value;
                tx.SelectionTabs = value.Select(t => t / TextFrame.TwipsPerPixel).ToArray();
            }
        }
    }

    /// <summary>A table's ID and whether the tables show grid lines.</summary>
    public class TableFormat
    {
        private readonly TableCollection tables;
        private readonly Table table;

        internal TableFormat(TableCollection tables, Table table)
        {
            this.tables = tables;
            this.table = table;
        }

        public int ID
        {
            get { return table.ID; }
            set { table.ID = value; }
        }

        public bool GridLines
        {
            get { return tables.GridLines; }
            set { tables.GridLines = value; }
        }
    }

    /// <summary>Which headers and footers the section has; Apply adds and removes them as chosen.</summary>
    public class HeaderFooterFormat
    {
        private readonly HeaderFooterCollection items;
        private HeaderFooterType types;

        internal HeaderFooterFormat(HeaderFooterCollection items)
        {
            this.items = items;
            foreach (HeaderFooter item in items) types |= item.Type;
        }

        public bool Header
        {
            get { return Has(HeaderFooterType.HeaderBlank); }
            set { Set(HeaderFooterType.HeaderBlank, value); }
        }

        public bool Footer
        {
            get { return Has(HeaderFooterType.Footer); }
            set { Set(HeaderFooterType.Footer, value); }
        }

        public bool FirstPageHeader
        {
            get { return Has(HeaderFooterType.HeaderFirstPage); }
            set { Set(HeaderFooterType.HeaderFirstPage, value); }
        }

        public bool FirstPageFooter
        {
            get { return Has(HeaderFooterType.FooterFirstPage); }
            set { Set(HeaderFooterType.FooterFirstPage, value); }
        }

        private bool Has(HeaderFooterType type)
        {
            return (types & type) != 0;
        }

        private void Set(HeaderFooterType type, bool value)
        {
            types = value ? types | type : types & ~type;
        }

        internal void Apply()
        {
            items.Remove(~types & (HeaderFooterType)15);
            items.Add(types);
        }
    }

    /// <summary>The page size and margins, in hundredths of an inch.</summary>
    public class PageFormat
    {
        private readonly TextControl tx;

        internal PageFormat(TextControl tx)
        {
            this.tx = tx;
        }

        public Size PageSize
        {
            get { return tx.PageSize; }
            set { tx.PageSize = value; }
        }

        public int LeftMargin
        {
            get { return tx.PageMargins.Left; }
            set { tx.PageMargins.Left = value; }
        }

        public int TopMargin
        {
            get { return tx.PageMargins.Top; }
            set { tx.PageMargins.Top = value; }
        }

        public int RightMargin
        {
            get { return tx.PageMargins.Right; }
            set { tx.PageMargins.Right = value; }
        }

        public int BottomMargin
        {
            get { return tx.PageMargins.Bottom; }
            set { tx.PageMargins.Bottom = value; }
        }
    }

    /// <summary>The search dialog: Find Next selects the next match after the selection.</summary>
    internal static class FindDialog
    {
        internal static void Show(TextControl tx, bool replace)
        {
            using (Form dialog = new Form())
            {
                TextBox what = new TextBox { Name = "FindWhat", Location = new Point(12, 12), Width = 200, Text = tx.SelectedText };
                TextBox with = new TextBox { Name = "ReplaceWith", Location = new Point(12, 72), Width = 200, Visible = replace };
                Button replaceAll = new Button { Text = "Replace All", Location = new Point(220, 70), Visible = replace };
                Label status = new Label { Location = new Point(12, 44), Width = 200 };
                replaceAll.Click += delegate
                {
                    int count = 0, at = 0;
                    while (what.Text.Length > 0 && at < tx.TextLength && (at = tx.Find(what.Text, at, RichTextBoxFinds.None)) >= 0)
                    {
                        tx.Select(at, what.Text.Length);
                        tx.SelectedText = with.Text;
                        at += with.Text.Length;
                        count++;
                    }
                    status.Text = count + " replaced.";
                };
                Button next = new Button { Text = "Find Next", Location = new Point(220, 10) };
                Button close = new Button { Text = "Close", DialogResult = DialogResult.Cancel, Location = new Point(220, 40) };
                next.Click += delegate
                {
                    int at = what.Text.Length == 0 ? -1 : tx.Find(what.Text, tx.SelectionStart + tx.SelectedText.Length, RichTextBoxFinds.None);
                    if (at < 0 && what.Text.Length > 0) at = tx.Find(what.Text, 0, RichTextBoxFinds.None);
                    status.Text = at < 0 ? "Not found." : "";
                    if (at >= 0) tx.Select(at, what.Text.Length);
                };
                dialog.Text = replace ? "Replace" : "Find";
                dialog.FormBorderStyle = FormBorderStyle.FixedDialog;
                dialog.MinimizeBox = false;
                dialog.MaximizeBox = false;
                dialog.ShowInTaskbar = false;
                dialog.ClientSize = new Size(310, replace ? 106 : 76);
                dialog.Controls.AddRange(new Control[] { what, next, close, status, with, replaceAll });
                dialog.AcceptButton = next;
                dialog.CancelButton = close;
                dialog.ShowDialog();
            }
        }
    }

    /// <summary>A named character and paragraph format.</summary>
    public class FormattingStyle
    {
        public FormattingStyle(string name, Font font, System.Windows.Forms.HorizontalAlignment alignment)
        {
            Name = name;
            Font = font;
            Alignment = alignment;
            ForeColor = Color.Black;
        }

        [ReadOnly(true)]
        public string Name { get; private set; }
        public Font Font { get; set; }
        public Color ForeColor { get; set; }
        public System.Windows.Forms.HorizontalAlignment Alignment { get; set; }

        internal void Apply(RichTextBox box)
        {
            box.SelectionFont = Font;
            box.SelectionColor = ForeColor;
            box.SelectionAlignment = Alignment;
        }

        public override string ToString()
        {
            return Name;
        }
    }

    public class FormattingStyleCollection : List<FormattingStyle>
    {
        internal FormattingStyleCollection()
        {
            Add(new FormattingStyle("[Normal]", new Font("Arial", 10F), System.Windows.Forms.HorizontalAlignment.Left));
            Add(new FormattingStyle("Heading 1", new Font("Arial", 16F, FontStyle.Bold), System.Windows.Forms.HorizontalAlignment.Left));
            Add(new FormattingStyle("Heading 2", new Font("Arial", 13F, FontStyle.Bold), System.Windows.Forms.HorizontalAlignment.Left));
        }
    }

    /// <summary>
    /// A dialog with a PropertyGrid over the object it formats; Cancel puts back the values the
    /// object had.
    /// </summary>
    internal class AttributeDialog : Form
    {
        internal readonly PropertyGrid Grid = new PropertyGrid();
        internal readonly Panel Side = new Panel();

        internal AttributeDialog(string title, object target)
        {
            Text = title;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(380, 360);
            Grid.Dock = DockStyle.Fill;
            Grid.ToolbarVisible = false;
            Grid.SelectedObject = target;
            Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(214, 8) };
            Button cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(296, 8) };
            Panel buttons = new Panel { Dock = DockStyle.Bottom, Height = 40 };
            buttons.Controls.AddRange(new Control[] { ok, cancel });
            Side.Dock = DockStyle.Left;
            Side.Width = 0;
            Controls.AddRange(new Control[] { Grid, Side, buttons });
            AcceptButton = ok;
            CancelButton = cancel;
        }

        internal static DialogResult Show(string title, object target)
        {
            using (AttributeDialog dialog = new AttributeDialog(title, target))
            {
                return dialog.Run(target);
            }
        }

        internal DialogResult Run(object target)
        {
            PropertyDescriptor[] properties = TypeDescriptor.GetProperties(target).Cast<PropertyDescriptor>().Where(p => !p.IsReadOnly).ToArray();
            object[] saved = properties.Select(p => p.GetValue(target)).ToArray();
            DialogResult result = ShowDialog();
            if (result != DialogResult.OK)
            {
                for (int i = 0; i < properties.Length; i++) properties[i].SetValue(target, saved[i]);
            }
            return result;
        }
    }

    /// <summary>The styles dialog: a list of the styles beside the grid of the chosen one.</summary>
    internal static class StylesDialog
    {
        internal static DialogResult Show(TextControl tx)
        {
            using (AttributeDialog dialog = new AttributeDialog("Styles", tx.Styles[0]))
            {
                ListBox list = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
                list.Items.AddRange(tx.Styles.ToArray());
                list.SelectedIndex = 0;
                list.SelectedIndexChanged += delegate { dialog.Grid.SelectedObject = list.SelectedItem; };
                dialog.Side.Width = 120;
                dialog.Side.Controls.Add(list);
                DialogResult result = dialog.ShowDialog();
                if (result == DialogResult.OK) ((FormattingStyle)list.SelectedItem).Apply(tx);
                return result;
            }
        }
    }
}
