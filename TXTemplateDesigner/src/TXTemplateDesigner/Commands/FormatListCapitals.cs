using System;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Formats the selection as capital letters list.
    /// </summary>
    class FormatListCapitals : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public FormatListCapitals()
            : base()
        {
        }

        /// <summary>
        /// Formats the selection as capital letters list.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;
			// Capital letters give A, B, C; type must be numbered first.
			TXTextControl.TextControl tX = doc.TX;

            // select numbered list type
            tX.Selection.ListFormat.Type =
                TXTextControl.ListType.Numbered;

            // select number format
            tX.Selection.ListFormat.NumberFormat =
                TXTextControl.NumberFormat.CapitalLetters;
        }

        public override void Reverse()
        {
        }
    }
}
