/*
 * Opens the text frame attributes dialog of the current template editor's text control. It does
 * nothing when no editor is open, and Reverse is empty.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class FormatTextFrame : Command
    {
        public FormatTextFrame() : base() { }

        public override void Invoke()
        {
            var editor = TemplateDesigner.Instance.TemplateEditor;

            if (editor != null)
                editor.TX.TextFrameAttributesDialog();
        }

        public override void Reverse() { ;}
    }
}
