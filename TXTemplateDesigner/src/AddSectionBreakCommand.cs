using System.Windows.Forms;

using TXTextControl;


/// <summary>
/// Represents an add section break command.
/// </summary>
internal class AddSectionBreakCommand : ReversibleCommand
{
    /// <summary>
    /// Method invoked after clicking on the menu item.
    /// </summary>
    internal override void Invoke()
    {
        // Runs only when a document is open in the designer; otherwise the command does nothing.
        DocumentHandle designer = TemplateDesigner.Instance.Document;
        if (designer == null)
            return;

        TXTextControl.TextControl textControl = designer.TextControl;

        // insert section break beginning on a new page
        textControl.Sections.Add(
            SectionBreakKind.BeginAtNewPage);
    }
}
