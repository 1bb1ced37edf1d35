/*
 * Command that lowers the list level of the current selection in the active editor by one and
 * moves its left indent back by the hanging indent. It does nothing when no editor is open.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class DecreaseListLevel : Command
    {
        #region Constructor

        public DecreaseListLevel()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
            {
                TXTextControl.TextControl tx = TemplateDesigner.Instance.TemplateEditor.TX;
                tx.Selection.ListFormat.Level -= 1;
                // Example: level 2 with left indent 720 and hanging indent 360 becomes level 1
                // with left indent 360.
                tx.Selection.ListFormat.LeftIndent -= tx.Selection.ListFormat.HangingIndent;
            }
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
