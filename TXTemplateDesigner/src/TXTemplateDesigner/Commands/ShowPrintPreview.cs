/*
 * Opens a print preview of the open template, using the parent control's caption as the preview
 * title after removing one trailing asterisk.
 */
using System;
using System.Windows.Forms;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class ShowPrintPreview : Command
    {
        public ShowPrintPreview()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            string name = te.Parent.Text;
            // Only a single trailing asterisk is stripped, so a caption of "Report.tx*" gives
            // "Report.tx" and "A**" gives "A*".
            if (name.EndsWith("*"))
                name = name.Substring(0, name.Length - 1);
            TextControl tx = te.TX;
            tx.PrintPreview(name);
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
