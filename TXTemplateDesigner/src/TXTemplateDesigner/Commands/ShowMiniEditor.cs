/*
 * Shows the open template editor's mini editor, and hides it again when reversed. Both directions
 * do nothing when no editor is open.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class ShowMiniEditor : Command
    {
        public ShowMiniEditor()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            te.ShowMiniEditor();
        }

        /// <summary>
        /// Undoes Invoke by hiding the mini editor.
        /// </summary>
        public override void Reverse()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            te.HideMiniEditor();
        }
    }
}
