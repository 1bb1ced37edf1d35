/*
 * Selects the whole table that contains the editor's current input position.
 */
using TXTextControl;
using TXTemplateDesigner;
using TXTemplateDesigner.MailMerge;

namespace TXTemplateDesigner.Commands
{
    class SelectTable : Command
    {
        public SelectTable() : base() { }

        public override void Invoke()
        {
            var editor = TemplateDesigner.Instance.TemplateEditor;
            if (editor == null)
                return;

            var tx = editor.TX;
            // GetItem with no arguments looks up the table at the input position. It returns null
            // when the input position is outside any table, and then nothing is selected.
            Table table = tx.Tables.GetItem();
            if (table != null)
            {
                table.Select();
            }
        }

        public override void Reverse() { }
    }
}
