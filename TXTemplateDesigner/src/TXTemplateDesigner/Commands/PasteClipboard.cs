/*
 * Command that pastes the clipboard into the active editor's text control at the current
 * selection. Without an editor Invoke returns without doing anything, and Reverse is empty.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class PasteClipboard : Command
    {
        #region Constructor

        public PasteClipboard()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
                tEditor.TX.Paste();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
