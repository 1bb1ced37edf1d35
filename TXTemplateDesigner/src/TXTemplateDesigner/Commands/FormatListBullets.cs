using System;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Formats the selection as bullet list.
    /// </summary>
    class FormatListBullets : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public FormatListBullets()
            : base()
        {
        }

        /// <summary>
        /// Formats the selection as bullet list.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            // Every command here returns quietly when no template is open, because menus and
            // shortcuts may still fire.
            if (editor == null) return;

            // Only the list type is set; the bullet style stays whatever the control already uses.
            TXTextControl.TextControl tX = editor.TX;

            // select bullet type
            tX.Selection.ListFormat.Type = TXTextControl.ListType.Bulleted;
        }

        public override void Reverse()
        {
        }
    }
}
