/*
 * Command that formats the editor's current selection as a numbered list with Arabic numerals;
 * Reverse is empty.
 */
namespace TXTemplateDesigner.Commands
{
    internal class FormatListArabic : Command
    {
        public override void Invoke()
        {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
            {
                return;
            }

            // List settings go through the TextControl's Selection, affecting only selected text.
            TXTextControl.TextControl textControl = editor.TX;
            textControl.Selection.ListFormat.Type = TXTextControl.ListType.Numbered;
            textControl.Selection.ListFormat.NumberFormat = TXTextControl.NumberFormat.ArabicNumbers;
        }

        public override void Reverse()
        {
        }
    }
}
