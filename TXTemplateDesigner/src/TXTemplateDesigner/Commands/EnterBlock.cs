/*
 * Command that enters the currently selected merge block through the template editor; Reverse is
 * empty, so it cannot be undone.
 */
namespace TXTemplateDesigner.Commands
{
    internal class EnterBlock : Command
    {
        public override void Invoke()
        {
            TemplateEditor editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
            {
                return;
            }

            MergeBlock block = editor.SelectedBlock;
            if (block != null)
            {
                // Enters through the block's End field.
                editor.EnterField(block.End);
            }
        }

        public override void Reverse()
        {
        }
    }
}
