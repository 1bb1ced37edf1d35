/*
 * Command that opens the text control's section format dialog, passing 0, for the active editor.
 * The editor check runs before the try block. Any exception from the dialog is caught and reported
 * through the designer's ErrorMessage rather than thrown to the caller.
 */
using System;
using System.Windows.Forms;

namespace TXTemplateDesigner.Commands
{
    class SetupPage : Command
    {
        #region Constructor

        public SetupPage()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor == null)
                return;

            try
            {
                tEditor.TX.SectionFormatDialog(0);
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
