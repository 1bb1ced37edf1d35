/*
 * Gathers the column names used by application fields in the open template and passes them to the
 * database explorer, which updates its grids. Each field's first parameter, with double quotes
 * removed, becomes one name. Duplicates and list order are kept. If reading the fields throws, the
 * names collected so far are still sent.
 */
using System.Collections.Generic;
using TXTextControl;

namespace TXTemplateDesigner.Commands
{
    class UpdateDbExistingFields : Command
    {
        public UpdateDbExistingFields()
        {
        }

        public override void Invoke()
        {
            TemplateEditor te = TemplateDesigner.Instance.TemplateEditor;
            if (te == null) return;
            TextControl tx = te.TX;

            // create new column name list
            List<string> cols = new List<string>();

            try
            {
                // Any exception while enumerating fields is swallowed, so the explorer can receive
                // a partial list or an empty one.
                foreach (ApplicationField field in tx.ApplicationFields)
                {
                    // A field with no parameters names no column.
                    if (field.Parameters.Length > 0)
                        cols.Add(field.Parameters[0].Replace("\"", ""));
                }
            }
            catch
            {
            }

            // select database manager
            PanelDatabaseExplorer dbexp = TemplateDesigner.Instance.DatabaseExplorer;

            // update database grids
            dbexp.UpdateExistingFields(cols.ToArray());
        }

        #region NOT IMPLEMENTED

        public override void Reverse()
        {
        }

        #endregion
    }
}
