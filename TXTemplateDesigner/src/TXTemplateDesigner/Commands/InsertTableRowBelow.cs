/*
 * Adds one row to the table at the editor's current input position.
 */
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class InsertTableRowBelow : Command
    {
        public InsertTableRowBelow() : base() { }

        public override void Invoke()
        {
            var editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
                return;

            var tx = editor.TX;
            Table table = tx.Tables.GetItem();
            // Nothing happens if the input position is outside a table, or if the table reports
            // that no row can be added.
            if (table != null && table.Rows.CanAdd)
            {
                table.Rows.Add(TableAddPosition.After, 1);
            }
        }

        public override void Reverse() { }
    }
}
