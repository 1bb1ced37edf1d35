/*
 * Command that opens the text control's font dialog in the active template editor. It is skipped
 * when no editor is open, and Reverse is empty, so it records no state of its own.
 */
using System.Windows.Forms;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class FormatFont : Command
    {
        #region Constructor

        public FormatFont()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
            {
                tEditor.TX.FontDialog();
            }
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
