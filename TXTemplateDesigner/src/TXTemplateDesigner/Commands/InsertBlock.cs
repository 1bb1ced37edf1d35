namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Inserts a column-bound block before or after the currently
    /// selected block.
    /// </summary>
    class InsertBlock : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public InsertBlock()
            : base()
        {
        }

        /// <summary>
        /// Inserts a column-bound block before or after the currently
        /// selected block.
        /// </summary>
        public override void Invoke()
        {
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			// CanAddBlock guards against inserting where the editor does not allow a new block.
			if ((doc == null) || !doc.CanAddBlock)
				return;
			doc.InsertBlock();
        }

        public override void Reverse()
        {
        }
    }
}
