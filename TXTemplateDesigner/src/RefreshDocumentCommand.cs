using System.Windows.Forms;


/// <summary>
/// Represents a refresh document command.
/// </summary>
internal class RefreshDocumentCommand : ReversibleCommand
{
    /// <summary>
    /// Method invoked after clicking on the menu item.
    /// </summary>
    internal override void Invoke()
    {
        TemplateDesigner.Instance.RefreshDocument();
    }

    /// <summary>
    /// Empty, so undo does not reverse the refresh.
    /// </summary>
    internal override void Undo()
    {
    }
}
