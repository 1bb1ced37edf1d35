/*
 * Command that opens the text control's paragraph format dialog in the active template editor. It
 * is skipped without an open editor, and Reverse does nothing.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class FormatParagraph : Command
    {
        #region Constructor

        public FormatParagraph()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
                tEditor.TX.ParagraphFormatDialog();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
