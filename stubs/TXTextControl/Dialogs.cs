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

        public HorizontalAlignment Alignment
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
    }

    /// <summary>A named character and paragraph format.</summary>
    public class FormattingStyle
    {
        public FormattingStyle(string name, Font font, HorizontalAlignment alignment)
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
        public HorizontalAlignment Alignment { get; set; }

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
            Add(new FormattingStyle("[Normal]", new Font("Arial", 10F), HorizontalAlignment.Left));
            Add(new FormattingStyle("Heading 1", new Font("Arial", 16F, FontStyle.Bold), HorizontalAlignment.Left));
            Add(new FormattingStyle("Heading 2", new Font("Arial", 13F, FontStyle.Bold), HorizontalAlignment.Left));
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
