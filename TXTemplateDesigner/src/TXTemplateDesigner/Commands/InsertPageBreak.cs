/*
 * Command that replaces the active editor's current selection with a form feed character, which
 * serves as the page break. Selected text is overwritten, and nothing happens without an open
 * editor.
 */
using System.Windows.Forms;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class InsertPageBreak : Command
    {
        #region Constructor

        public InsertPageBreak()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
            {
                tEditor.TX.Selection.Text = "\f";
            }
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
