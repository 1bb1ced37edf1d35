using System.Windows.Forms;

using TXTextControl;


/// <summary>
/// Represents an add row command.
/// </summary>
internal class AddRowCommand : ReversibleCommand
{
    /// <summary>
    /// Method invoked after clicking on the menu item.
    /// </summary>
    internal override void Invoke()
    {
        // Does nothing when no document is open.
        DocumentHandle designer = TemplateDesigner.Instance.Document;
        if (designer == null)
            return;

        TXTextControl.TextControl textControl = designer.TextControl;
        
        // get table at current selection
        Table tbl = textControl.Tables.GetItem();
        // Null when the selection is not inside a table.
        if (tbl == null)
            return;

        // add row
        if (tbl.Rows.CanAdd)
            tbl.Rows.Add(TableAddPosition.After, 1);
    }
}
