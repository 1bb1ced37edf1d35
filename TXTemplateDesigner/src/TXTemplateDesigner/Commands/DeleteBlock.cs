/*
 * Removes the merge block currently selected in the open template editor. When no editor is open
 * or no block is selected, nothing happens.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class DeleteBlock : Command
    {
        public DeleteBlock()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            // delete currently selected block
            MergeBlock block = te.SelectedBlock;
            // SelectedBlock may be null when no block is selected, so DeleteBlock is only called
            // with a real block.
            if (block != null)
                te.DeleteBlock(block);
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
