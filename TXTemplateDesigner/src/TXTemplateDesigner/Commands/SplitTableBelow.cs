/*
 * Splits the table at the editor's current input position, after the current row.
 */
using System;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class SplitTableBelow : Command
    {
        public SplitTableBelow() : base() { }

        public override void Invoke()
        {
            var editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
                return;

            var tx = editor.TX;
            Table table = tx.Tables.GetItem();
            // The split runs only when the input position is inside a table and that table reports
            // it can be split.
            if (table != null && table.CanSplit)
            {
                table.Split(TableAddPosition.After);
            }
        }

        public override void Reverse() { }
    }
}
