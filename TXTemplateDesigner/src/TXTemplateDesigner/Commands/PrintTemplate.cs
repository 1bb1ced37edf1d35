using System;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Prints the open document.
    /// </summary>
    class PrintTemplate : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public PrintTemplate()
            : base()
        {
        }

        /// <summary>
        /// Prints the template document.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null) return;

            // The window caption becomes the print job title.
            string txtext = editor.Parent.Text;
            
            // A trailing asterisk marks unsaved changes and is dropped so it does not show in the
            // job name; only one is removed.
            if (txtext.EndsWith("*"))
                txtext = txtext.Substring(0, txtext.Length - 1);
                
            // Print shows the print dialog, so the user can still cancel.
            TextControl tX = editor.TX;

            // show print dialog
            tX.Print(txtext);
        }

        public override void Reverse()
        {
        }
    }
}
