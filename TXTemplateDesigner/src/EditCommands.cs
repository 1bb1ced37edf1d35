// Inserts a section break that begins on a new page
class InsertSectionBreakCommand : ReversibleCommand
{
    internal InsertSectionBreakCommand() { }
    internal override void Invoke()
    {
        DocumentHandle otf = TemplateDesigner.Instance.ActiveDocument;
        if (otf != null)
            otf.TxTextControl.Sections.Add(TXTextControl.SectionBreakKind.BeginAtNewPage);
    }
    internal override void Undo() { }
}

// Edit menu commands
class EditCommandGroup : CompositeCommand
{
    internal EditCommandGroup() : base(new ReversibleCommand[] { new CmdUndo(), new CmdRedo(), new CmdCut(), new CmdPaste() }) { }
}
