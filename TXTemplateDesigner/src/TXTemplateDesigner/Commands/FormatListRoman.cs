using System;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Formats the selection as roman list.
    /// </summary>
    class FormatListRoman : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public FormatListRoman()
            : base()
        {
        }

        /// <summary>
        /// Formats the selection as roman list.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            // Type must be numbered before the number format takes effect.
            if (editor == null) return;

            // Roman here means capital numerals, I, II, III, IV, unlike the small roman command.
            TXTextControl.TextControl tX = editor.TX;

            // select numbered list type
            tX.Selection.ListFormat.Type =
                TXTextControl.ListType.Numbered;

            // select number format
            tX.Selection.ListFormat.NumberFormat =
                TXTextControl.NumberFormat.CapitalRomanNumbers;
        }

        public override void Reverse()
        {
        }
    }
}
