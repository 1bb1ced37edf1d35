/*
 * Command that moves focus to the active template editor if one exists. With no editor open Invoke
 * has no effect, and Reverse is empty.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class FocusTemplateEditor : Command
    {
        #region Constructor

        public FocusTemplateEditor()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
                tEditor.Focus();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
