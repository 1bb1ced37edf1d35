// Stand-in for the outside word-processing control's bars (namespace TXTextControl): plain
// controls that a TextControl is attached to. Only the status bar shows anything: the input
// position of the attached control.
using System.Windows.Forms;

namespace TXTextControl
{
    /// <summary>The formatting toolbar: a plain strip here.</summary>
    public class ButtonBar : Panel
    {
    }

    /// <summary>The ruler: a plain strip here.</summary>
    public class RulerBar : Panel
    {
    }

    /// <summary>Shows the line and column of the attached TextControl's input position.</summary>
    public class StatusBar : Label
    {
        internal void Show(TextControl tx)
        {
            int pos = tx.SelectionStart;
            int line = tx.GetLineFromCharIndex(pos);
            Text = "Line " + (line + 1) + ", Column " + (pos - tx.GetFirstCharIndexFromLine(line) + 1);
        }
    }
}
