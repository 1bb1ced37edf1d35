/*
 * Command that removes the field currently selected in the active editor through the editor's own
 * DeleteField. It returns quietly when no editor is open or no field is selected, and Reverse does
 * nothing.
 */
using System.Windows.Forms;
using TXTemplateDesigner.MailMerge;

namespace TXTemplateDesigner.Commands
{
    class DeleteField : Command
    {
        #region Constructor

        public DeleteField()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor == null)
                return;

            ApplicationField cField = tEditor.SelectedField;
            if (cField != null)
                tEditor.DeleteField(cField);
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
