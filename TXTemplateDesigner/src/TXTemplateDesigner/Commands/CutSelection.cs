/*
 * Cuts the current selection from the open template's text control; when no template editor is
 * open the command does nothing.
 */
namespace TXTemplateDesigner.Commands
{
    class CutSelection : Command
    {
        public CutSelection()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            // Returning here keeps the text control from being read when no editor is open.
            if (te == null) return;

            TXTextControl.TextControl tx = TemplateDesigner.Instance.TemplateEditor.TX;
            tx.Cut();
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
