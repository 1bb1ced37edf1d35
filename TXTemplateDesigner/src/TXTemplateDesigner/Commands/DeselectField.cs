/*
 * Clears the field selection in both the template editor and the mail merge, then updates the user
 * interface for that state.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class DeselectField : Command
    {
        public DeselectField()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            te.DeselectField();
            TemplateDesigner.Instance.MailMerge.DeselectField();
            // This runs last, after both selections are cleared, so the interface reflects the
            // deselected state.
            TemplateDesigner.Instance.AdaptGuiState("DeselectField");
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
