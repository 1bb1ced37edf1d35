using System.Linq;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Selects the table row containing the cell that is current
    /// within the open template document.
    /// </summary>
    class SelectTableRow : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public SelectTableRow()
            : base()
        {
        }

        /// <summary>
        /// Selects the table row containing the cell that is current
        /// within the open template document.
        /// </summary>
        public override void Invoke()
        {
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			if (doc == null)
				return;
			TXTextControl.TextControl tX = doc.TX;

            // Rows.GetItem returns the row holding the current cell.
            TXTextControl.Table currentTable = tX.Tables.GetItem();

            // abort if cursor isn't in a table
            if (currentTable != null)
                currentTable.Rows.GetItem().Select();
        }

        public override void Reverse()
        {
        }
    }
}
