/*
 * Command that opens the text control's image attributes dialog in the active template editor.
 * With no editor open nothing happens, and Reverse is empty.
 */
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class FormatImage : Command
    {
        #region Constructor

        public FormatImage()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor != null)
                tEditor.TX.ImageAttributesDialog();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
