/*
 * Command that makes the active editor rebuild its application fields through
 * UpdateApplicationFields. CommandHistory runs it after each successful undo and redo, and it does
 * nothing without an editor.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class UpdateFieldLists : Command
    {
        #region Constructor

        public UpdateFieldLists()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
                tEditor.UpdateApplicationFields();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
