/*
 * Inserts a new column to the left of the current column when the cursor is inside a table and a
 * column can be added.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class InsertTableColumnLeft : Command
    {
        public InsertTableColumnLeft()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;

            TextControl tx = te.TX;
            // A null result means the cursor is not in a table, and then no column is added.
            Table t = tx.Tables.GetItem();

            // TableAddPosition.Before places the new column left of the current one.
            if (t != null && t.Columns.CanAdd)
                t.Columns.Add(TableAddPosition.Before);
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
