namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Inserts a new column to the right of the column containing the cell that is current
    /// within the open TextControl table if any table exist.
    /// </summary>
    class InsertTableColumnRight : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public InsertTableColumnRight()
            : base()
        {
        }

        /// <summary>
        /// Inserts a new column to the right of the column containing the cell that is current
        /// within the open TextControl table if any table exist.
        /// </summary>
        public override void Invoke()
        {
            // abort if no editor available
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;
			TXTextControl.TextControl tX = doc.TX;

            // CanAdd is false where the control cannot add a column, for example inside merged
            // cells; adding then is skipped.
            TXTextControl.Table currentTable = tX.Tables.GetItem();

            // abort if no table or column add is not possible
            if (currentTable != null && currentTable.Columns.CanAdd)
                currentTable.Columns.Add(TXTextControl.TableAddPosition.After);
        }

        public override void Reverse()
        {
        }
    }
}
