/*
 * Three document commands act on the active document: one inserts an image, one opens the
 * formatting styles dialog and one deletes a table column. Each does nothing when no document is
 * open, and their Undo methods are empty.
 */
using System;
using System.Windows.Forms;

// Add an image
class InsertImageCommand : ReversibleCommand
{
    internal InsertImageCommand() { }
    internal override void Invoke()
    {
        DocumentHandle otf = TemplateDesigner.Instance.ActiveDocument;
        if (otf != null)
            otf.TxTextControl.Images.Add();
    }
    internal override void Undo() { }
}

// Formatting styles dialog
class ShowFormattingStylesCommand : ReversibleCommand
{
    internal ShowFormattingStylesCommand() { }
    internal override void Invoke()
    {
        try
        {
            DocumentHandle otf = TemplateDesigner.Instance.ActiveDocument;

            if (otf == null)
                return;

            otf.TxTextControl.FormattingStylesDialog();
        }
        catch (Exception e)
        {
            // Only the styles dialog routes exceptions to the designer's internal error handler.
            TemplateDesigner.Instance.HandleInternalError(e);
        }
    }
    internal override void Undo() { }
}

// Remove table column
class DeleteTableColumnCommand : ReversibleCommand
{
    internal DeleteTableColumnCommand() { }
    internal override void Invoke()
    {
        DocumentHandle otf = TemplateDesigner.Instance.ActiveDocument;
        if (otf == null)
            return;

        TXTextControl.TextControl txTX = otf.TxTextControl;

        TXTextControl.Table tbl = txTX.Tables.GetItem();
        // A column is removed only when the cursor is in a table that reports it can lose a
        // column.
        if (tbl != null && tbl.Columns.CanRemove)
            tbl.Columns.Remove();
    }
    internal override void Undo() { }
}
