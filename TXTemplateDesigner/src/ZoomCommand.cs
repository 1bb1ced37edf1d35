using System.Windows.Forms;

/// <summary>
/// Represents a zoom command.
/// </summary>
internal class ZoomCommand : ReversibleCommand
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

        // zoom to 200%
        textControl.ZoomFactor = 200;
    }
}
