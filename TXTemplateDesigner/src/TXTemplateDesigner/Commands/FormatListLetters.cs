using System;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Formats the selection as small letters list.
    /// </summary>
    class FormatListLetters : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public FormatListLetters()
            : base()
        {
        }

        /// <summary>
        /// Formats the selection as small letters list.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;
			// Small letters give a, b, c; type must be numbered first.
			TXTextControl.TextControl tX = doc.TX;

            // select numbered list type
            tX.Selection.ListFormat.Type =
                TXTextControl.ListType.Numbered;

            // select number format
            tX.Selection.ListFormat.NumberFormat =
                TXTextControl.NumberFormat.Letters;
        }

        public override void Reverse()
        {
        }
    }
}
