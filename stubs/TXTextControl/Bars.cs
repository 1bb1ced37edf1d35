// Stand-in for the outside word-processing control's bars (namespace TXTextControl): plain
// controls that a TextControl is attached to. Only the status bar shows anything: the input
// position of the attached control.
using System.Windows.Forms;

namespace TXTextControl
{
    /// <summary>The formatting toolbar: a plain strip here.</summary>
    public class ButtonBar : Panel
    {
        public new ButtonBarBorderStyle BorderStyle { get; set; }
        public ButtonStyle ButtonStyle { get; set; }
    }

    /// <summary>The ruler: a plain strip here.</summary>
    public class RulerBar : Panel
    {
        public RulerBarAlignment Alignment { get; set; }
        public new RulerBarBorderStyle BorderStyle { get; set; }
    }

    /// <summary>Shows the line and column of the attached TextControl's input position.</summary>
    public class StatusBar : Label
    {
        public StatusBar()
        {
            LineText = "Line ";
            ColumnText = "Column ";
        }

        public new StatusBarBorderStyle BorderStyle { get; set; }
        public string PageText { get; set; }
        public string SectionText { get; set; }
        public string LineText { get; set; }
        public string ColumnText { get; set; }

        internal void Show(TextControl tx)
        {
            int pos = tx.SelectionStart;
            int line = tx.GetLineFromCharIndex(pos);
            Text = LineText + (line + 1) + ", " + ColumnText + (pos - tx.GetFirstCharIndexFromLine(line) + 1);
        }
    }
}
