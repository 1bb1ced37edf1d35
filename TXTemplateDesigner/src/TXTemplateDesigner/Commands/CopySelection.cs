using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Copies the selection into the clipboard.
    /// </summary>
    class CopySelection : Command
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public CopySelection() : base() { }

        /// <summary>
        /// Copies the selection into the clipboard.
        /// </summary>
        public override void Invoke()
        {
            // get document
            TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
            if (doc == null)
                return;
            TXTextControl.TextControl tX = doc.TX;
            // Copies only the current selection; with nothing selected the clipboard content
            // depends on the text control.
            tX.Copy();
        }

        public override void Reverse()
        {
        }
    }
}
