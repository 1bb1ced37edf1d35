namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Deletes the current merge block within the sync-connected Template Editor.
    /// </summary>
    class DeleteMergeBlock : Macro
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public DeleteMergeBlock()
            : base(new Command[]
                    {
                        new DeleteBlock(),
                        new UpdateBlockLists(),
                        new FocusTemplateEditor()
                    }
            )
        {
        }
    }
}
