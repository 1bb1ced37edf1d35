/*
 * Command that opens the text control's formatting styles dialog in the active editor and returns
 * early when there is none. Any exception raised while fetching the editor or showing the dialog
 * is caught and passed to the designer's ErrorMessage instead of reaching the caller.
 */
using System;
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class FormatStyles : Command
    {
        #region Constructor

        public FormatStyles()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            try
            {
                TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
                if (tEditor == null)
                    return;

                tEditor.TX.FormattingStylesDialog();
            }
            catch (Exception ex)
            {
                TemplateDesigner.Instance.ErrorMessage(ex);
            }
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
