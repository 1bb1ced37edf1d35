/*
 * Removes the table row at the current input position in the open template, if the cursor is
 * inside a table and the row can be removed.
 */
using System.Collections.Generic;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class DeleteTableRow : Command
    {
        public DeleteTableRow()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;

            TextControl tx = te.TX;
            // GetItem with no argument gives the table at the current input position, or null when
            // the cursor is outside any table.
            Table t = tx.Tables.GetItem();

            // CanRemove is checked first so Remove is only called when the row can be removed.
            if (t != null && t.Rows.CanRemove)
                t.Rows.Remove();
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
