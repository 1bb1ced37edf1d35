using System;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Formats the selection as small roman list.
    /// </summary>
    class FormatListSmallRoman : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public FormatListSmallRoman()
            : base()
        {
        }

        /// <summary>
        /// Formats the selection as small roman list.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            // Type must be set to numbered first; the number format only affects numbered lists.
            if (editor == null) return;

            // Small roman gives i, ii, iii, iv; the selection's list level is left unchanged.
            TXTextControl.TextControl tX = editor.TX;

            // select numbered list type
            tX.Selection.ListFormat.Type = 
                TXTextControl.ListType.Numbered;

            // select number format
            tX.Selection.ListFormat.NumberFormat = 
                TXTextControl.NumberFormat.RomanNumbers;
        }

        public override void Reverse()
        {
        }
    }
}
