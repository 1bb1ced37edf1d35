/*
 * Command that opens the table format dialog only when Tables.GetItem() yields a table. It does
 * nothing when no table is returned or no editor is open, and Reverse is empty.
 */
using System.Windows.Forms;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class ShowTableProps : Command
    {
        #region Constructor

        public ShowTableProps()
        {
        }
        #endregion

        #region Methods

        public override void Invoke()
        {
            TemplateEditor tEditor = TemplateDesigner.Instance.TemplateEditor;
            if (tEditor == null)
                return;

            TextControl tx = tEditor.TX;
            Table tbl = tx.Tables.GetItem();
            if (tbl != null)
                tx.TableFormatDialog();
        }

        public override void Reverse()
        {
        }
        #endregion
    }
}
