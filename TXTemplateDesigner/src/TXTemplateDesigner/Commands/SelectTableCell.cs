using System.Linq;

namespace TXTemplateDesigner.Commands
{
    /// <summary>
    /// Selects the cell which is current within the open template document.
    /// </summary>
    class SelectTableCell : Command
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        public SelectTableCell()
            : base()
        {
        }

        /// <summary>
        /// Selects the cell which is current within the open template document.
        /// </summary>
        public override void Invoke()
        {
			TemplateEditor doc = TemplateDesigner.Instance.TemplateEditor;
			// Nothing to select when no template is open.
			if (doc == null)
				return;
			TXTextControl.TextControl tX = doc.TX;

            // GetItem without arguments returns the table at the cursor, or null outside any
            // table.
            TXTextControl.Table currentTable = tX.Tables.GetItem();

            // abort if cursor outside tables
            if (currentTable == null)
                return;

            // select current cell
            currentTable.Cells.GetItem().Select();
        }

        public override void Reverse()
        {
        }
    }
}
