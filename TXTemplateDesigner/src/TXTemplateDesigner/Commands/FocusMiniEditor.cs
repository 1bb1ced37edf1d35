/*
 * Moves keyboard focus to the open template editor's mini editor, and does nothing when no editor
 * is open.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class FocusMiniEditor : Command
    {
        public FocusMiniEditor()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            te.FocusMiniEditor();
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
