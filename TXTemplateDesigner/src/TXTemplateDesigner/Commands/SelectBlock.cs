namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Moves the cursor to the block item selected in the mail merge panel.
    /// </summary>
    class SelectBlock : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public SelectBlock() 
            : base()
        {
        }

        /// <summary>
        /// Moves the cursor to the block item selected in the mail merge panel.
        /// </summary>
        public override void Invoke()
        {
            // select cursor to bounds of block field code
            // selected within MailMerge look. 
            TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
            if (doc == null)
                return;

            // The panel's selection drives the editor, the reverse of SelectField.
            PanelMailMerge blocks = TemplateDesigner.Instance.MailMerge;
            MergeBlock block = blocks.SelectedBlock;

            // Without a block selected in the panel the cursor is left where it is.
            if (block != null)
                doc.SelectedBlock = block ;
        }

        public override void Reverse()
        {
        }
    }
}
