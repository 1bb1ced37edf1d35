/*
 * Command that calls the text control's Find on the active template editor. It has no effect
 * without an open editor, and Reverse is empty.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class OpenFindDialog : Command
    {
        #region Constructor

        public OpenFindDialog()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
                tEditor.TX.Find();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
