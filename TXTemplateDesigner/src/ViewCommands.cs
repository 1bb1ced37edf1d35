/// <summary>
/// Three view commands: one sets the active document's zoom to 75 percent and does nothing without
/// a document, one flips the merge-fields view's visibility and refreshes the UI, and one groups
/// the gridline and menu-refresh commands. Undo bodies are empty.
/// </summary>
class ZoomTo75Command : ReversibleCommand
{
    internal ZoomTo75Command() { }
    internal override void Invoke()
    {
        DocumentHandle activeDocument = TemplateDesigner.Instance.ActiveDocument;
        if (activeDocument == null)
            return;

        TXTextControl.TextControl txTX = activeDocument.TxTextControl;
        txTX.ZoomFactor = 75;
    }

    internal override void Undo() { }
}

class ToggleMailMergeViewCommand : ReversibleCommand
{
    internal ToggleMailMergeViewCommand() { }
    internal override void Invoke()
    {
        TemplateDesigner.Instance.MergeFieldsView.Visible = !(TemplateDesigner.Instance.MergeFieldsView.Visible);
        TemplateDesigner.Instance.UpdateUI("miViewMailMerge");
    }
    internal override void Undo() { }
}

class MailMergeCommandGroup : CompositeCommand
{
    internal MailMergeCommandGroup()
        : base(new ReversibleCommand[] { new CmdTableGridlines(), new RefreshMenus() })
    {
    }
}
