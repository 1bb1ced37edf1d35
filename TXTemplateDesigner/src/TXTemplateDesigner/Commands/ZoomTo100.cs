/*
 * Command that sets the zoom factor of the active editor's text control to 100 and returns early
 * when no editor is open. Reverse is empty, so the previous zoom is not restored.
 */
using System.Windows.Forms;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class ZoomTo100 : Command
    {
        #region Constructor

        public ZoomTo100()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor == null)
                return;

            TextControl tx = tEditor.TX;
            tx.ZoomFactor = 100;
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
