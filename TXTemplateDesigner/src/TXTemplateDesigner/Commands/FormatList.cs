using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Formats the selection as numbered list.
    /// </summary>
    class FormatList : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public FormatList()
            : base()
        {
        }

        /// <summary>
        /// Displays a dialog that allows the user to specify the list format.
        /// </summary>
        public override void Invoke()
        {
            // get document
            TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;

            // fire, dialog!
            if (doc != null)
            {
                // show dialog
                doc.TX.ListFormatDialog();
            }
        }

        /// <summary>
        /// Reverse does nothing; list formatting is undone through the text control, not here.
        /// </summary>
        public override void Reverse()
        {
        }
    }
}
