/*
 * Exercises the template designer's merge fields and merge blocks through its menus, its mail
 * merge panel with the field tree, block tree and property grid, and the mini editors shown for
 * the current selection. Each test relies on the panel being visible, which the constructor
 * ensures. Fields are inserted from the menu and then renamed through the editor's SelectedField,
 * and blocks wrap the current selection in a pair of start and end targets. Later tests call
 * MergeField directly to check how it reads parameters in any order, writes them back in a fixed
 * order, quotes names that contain spaces, and names a field that has no parameters.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TXTemplateDesigner.MailMerge;
using TXTextControl;
using Xunit;

/// <summary>
/// Merge fields and blocks of the C# designer: TemplateEditor, the mail merge panel and the
/// commands as the program joins them, and MergeField's parameter rules.
/// </summary>
public class MergeFieldTests : DesignerTestBase
{
    public MergeFieldTests()
    {
        // The menu item is clicked only when the panel is hidden, so every test starts with the
        // panel visible whatever state it began in.
        if (!Panel.Visible) Menu("miView", "miViewMailMerge");
    }

    /// <summary>
    /// These properties look the controls up again on each access instead of caching them.
    /// </summary>
    Control Panel { get { return Ui.Get<Control>(designer, "pnlMailMerge"); } }
    TreeView Fields { get { return Ui.Get<TreeView>(Panel, "trvFields"); } }
    TreeView Blocks { get { return Ui.Get<TreeView>(Panel, "trvBlocks"); } }
    PropertyGrid Grid { get { return Ui.Get<PropertyGrid>(Panel, "ppgMailMerge"); } }

    MergeField InsertField(string name)
    {
        Menu("miInsert", "miInsertField");
        // The new field is read back through the editor's SelectedField and only then renamed, so
        // the name is set after insertion.
        var field = (MergeField)Ui.Get<object>(Editor, "SelectedField");
        field.Name = name;
        return field;
    }

    [Fact]
    public void Insert_merge_field_lists_it_and_shows_the_mini_editor()
    {
        TX.Text = "Dear ";
        TX.Select(5, 0);
        MergeField field = InsertField("FirstName");
        Assert.Equal("MERGEFIELD", field.TxApplicationField.TypeName);
        Assert.Single(TX.ApplicationFields.Cast<TXTextControl.ApplicationField>());
        // The caret was at zero-based offset 5, just after "Dear ", and the field's Start of 6 is
        // the next one-based position.
        Assert.Equal(6, field.TxApplicationField.Start);
        Assert.Single(Fields.Nodes.Cast<TreeNode>());
        Assert.True(Ui.Get<Control>(Editor, "_fieldEditor").Visible);
        Assert.Equal("FirstName", Ui.Get<Label>(Ui.Get<Control>(Editor, "_fieldEditor"), "lblName").Text);

        // Esc hides the mini editor.
        Ui.Call(Ui.Get<Control>(Editor, "_fieldEditor"), "ProcessCmdKey", new Message(), Keys.Escape);
        Assert.False(Ui.Get<Control>(Editor, "_fieldEditor").Visible);
    }

    [Fact]
    public void Format_merge_field_dialog_changes_parameters_and_text()
    {
        TX.Text = "";
        InsertField("City");
        Ui.Answer(f =>
        {
            Ui.Find<TextBox>(f, "Name").Text = "Town";
            Ui.Find<TextBox>(f, "Text").Text = "«Town»";
            Ui.Find<TextBox>(f, "Textbefore").Text = "in ";
            Ui.Find<ComboBox>(f, "Textformat").SelectedItem = "Uppercase";
            Ui.Accept(f);
        });
        Menu("miFormat", "miFormatField");
        var field = (MergeField)Ui.Get<object>(Editor, "SelectedField");
        // Name comes first, then "\b" with the text before, then "\*" with the format; the choice
        // "Uppercase" is written as "Upper".
        Assert.Equal(new[] { "Town", "\\b in ", "\\* Upper" }, field.TxApplicationField.Parameters);
        Assert.Equal("«Town»", field.TxApplicationField.Text);
        Assert.Contains("«Town»", TX.Text);
        // The dialog edit marks the document as changed.
        Assert.True(Ui.Get<bool>(Editor, "HasChanged"));
        // The panel's field list shows the new name at once.
        Assert.Equal("Town", Fields.Nodes.Cast<TreeNode>().Single().Text);
    }

    [Fact]
    public void Delete_field_and_the_panel_remove_button()
    {
        TX.Text = "";
        InsertField("One");
        TX.Select(TX.TextLength, 0);
        InsertField("Two");
        Assert.Equal(2, Fields.Nodes.Count);
        // Deleting through the Edit menu removes one of the two fields.
        Menu("miEdit", "miEditDeleteField");
        Assert.Single(TX.ApplicationFields.Cast<TXTextControl.ApplicationField>());

        Fields.SelectedNode = Fields.Nodes[0];
        // The node is selected and clicked before Delete is pressed, so the key handler acts on
        // the field that the click made current.
        Ui.Call(Panel, "trvFields_NodeMouseClick", Fields, new TreeNodeMouseClickEventArgs(Fields.Nodes[0], MouseButtons.Left, 1, 0, 0));
        Ui.Call(Panel, "trvFields_KeyDown", Fields, new KeyEventArgs(Keys.Delete));
        // Deleting from the panel removes both the application field and its tree node.
        Assert.Empty(TX.ApplicationFields.Cast<TXTextControl.ApplicationField>());
        Assert.Empty(Fields.Nodes.Cast<TreeNode>());
    }

    [Fact]
    public void Panel_click_moves_into_the_field_and_the_grid_edits_it()
    {
        TX.Text = "";
        InsertField("Alpha");
        TX.Select(TX.TextLength, 0);
        TX.SelectedText = " and ";
        InsertField("Beta");
        TX.Select(0, 0);
        // The node is matched either by its text or by the name of the MergeField in its Tag.
        TreeNode alpha = Fields.Nodes.Cast<TreeNode>().First(n => n.Text == "Alpha" || ((MergeField)n.Tag).Name == "Alpha");
        Ui.Call(Panel, "trvFields_NodeMouseClick", Fields, new TreeNodeMouseClickEventArgs(alpha, MouseButtons.Left, 1, 0, 0));
        var selected = (MergeField)Ui.Get<object>(Editor, "SelectedField");
        Assert.Equal("Alpha", selected.Name);
        // A panel click selects the field in the editor and shows that same object in the property
        // grid.
        Assert.Same(selected, Grid.SelectedObject);

        // Next and Previous of the mini editor.
        Ui.Find<Button>(Ui.Get<Control>(Editor, "_fieldEditor"), "btnNext").PerformClick();
        // Next and Previous step between the two fields, Alpha then Beta, in document order.
        Assert.Equal("Beta", ((MergeField)Ui.Get<object>(Editor, "SelectedField")).Name);
        Ui.Find<Button>(Ui.Get<Control>(Editor, "_fieldEditor"), "btnPrevious").PerformClick();
        Assert.Equal("Alpha", ((MergeField)Ui.Get<object>(Editor, "SelectedField")).Name);
    }

    [Fact]
    public void A_click_into_a_merge_field_selects_it_once_the_button_is_released()
    {
        TX.Text = "Dear ";
        TX.Select(5, 0);
        InsertField("Name");
        TX.Select(0, 0);
        // With the caret at 0, in front of the field, no field is selected.
        Assert.Null(Ui.Get<object>(Editor, "SelectedField"));
        var click = new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0);
        Ui.Call(TX, "OnMouseDown", click);
        // The caret moves between the mouse down and the mouse up, and the field under the caret
        // at release is selected, so the selection is made on button up.
        TX.Select(7, 0);
        Ui.Call(TX, "OnMouseUp", click);
        Assert.Equal("Name", ((MergeField)Ui.Get<object>(Editor, "SelectedField")).Name);
    }

    [Fact]
    public void Merge_block_around_the_selection_renamed_and_deleted()
    {
        TX.Text = "header rows footer";
        // Selects "rows" at zero-based offset 7; the targets then start at one-based positions 8
        // and 12, just before and just after that word.
        TX.Select(7, 4);
        Menu("miInsert", "miInsertBlock");
        var targets = TX.DocumentTargets.Cast<DocumentTarget>().ToList();
        Assert.Equal(new[] { "BlockStart_Block1", "BlockEnd_Block1" }, targets.Select(t => t.TargetName));
        Assert.Equal(new[] { 8, 12 }, targets.Select(t => t.Start));
        Assert.Single(Blocks.Nodes.Cast<TreeNode>());

        var block = (TXTemplateDesigner.MergeBlock)Blocks.Nodes[0].Tag;
        block.Name = "Orders";
        // The grid's change handler is called by hand after the name is set directly, and it
        // renames both targets to follow the block.
        Ui.Call(Panel, "ppgMailMerge_PropertyValueChanged", Grid, null);
        Assert.Equal(new[] { "BlockStart_Orders", "BlockEnd_Orders" }, TX.DocumentTargets.Cast<DocumentTarget>().Select(t => t.TargetName));

        Blocks.SelectedNode = Blocks.Nodes[0];
        Ui.Get<TabControl>(Panel, "tabctrlMailMerge").SelectedIndex = 1;
        // With the Blocks tab active, Remove takes away both targets of the selected block but
        // leaves the text as it was.
        Ui.Get<ToolStripButton>(Panel, "tbbRemove").PerformClick();
        Assert.Empty(TX.DocumentTargets.Cast<DocumentTarget>());
        Assert.Equal("header rows footer", TX.Text);

        // A block inserted after an earlier one was deleted takes a name not yet taken.
        foreach (int start in new[] { 0, 12 })
        {
            // Wraps "header" at 0 and then "footer" at 12 in blocks of their own.
            TX.Select(start, 6);
            Menu("miInsert", "miInsertBlock");
        }
        Blocks.SelectedNode = Blocks.Nodes[0];
        Ui.Get<ToolStripButton>(Panel, "tbbRemove").PerformClick();
        TX.Select(7, 4);
        Menu("miInsert", "miInsertBlock");
        // Names are compared after sorting, so this passes whichever block was Nodes[0] when one
        // was removed.
        Assert.Equal(new[] { "Block2", "Block3" }, Blocks.Nodes.Cast<TreeNode>().Select(n => ((TXTemplateDesigner.MergeBlock)n.Tag).Name).OrderBy(n => n));
    }

    [Fact]
    public void Renaming_a_block_that_is_not_the_last_keeps_it_selected()
    {
        TX.Text = "aaa bbb ccc";
        TX.Select(0, 3);
        Menu("miInsert", "miInsertBlock");
        TX.Select(8, 3);
        Menu("miInsert", "miInsertBlock");
        // The second selection, "ccc" at 8, makes a second block, so the renamed block is not the
        // last one.
        Assert.Equal(2, Blocks.Nodes.Count);
        Blocks.SelectedNode = Blocks.Nodes[0];
        var block = (TXTemplateDesigner.MergeBlock)Blocks.Nodes[0].Tag;
        block.Name = "First";
        Ui.Call(Panel, "ppgMailMerge_PropertyValueChanged", Grid, null);
        Assert.Equal("First", ((TXTemplateDesigner.MergeBlock)Blocks.SelectedNode.Tag).Name);
        Assert.Equal("First", ((TXTemplateDesigner.MergeBlock)Grid.SelectedObject).Name);
    }

    [Fact]
    public void Fields_and_blocks_come_back_after_save_and_open()
    {
        string file = Path.Combine(Path.GetTempPath(), "merge-" + Guid.NewGuid().ToString("N") + ".txd");
        TX.Text = "Name: ";
        TX.Select(6, 0);
        MergeField field = InsertField("Customer");
        // Sets the text after directly on the field; it is saved as the parameter "\f !".
        field.TextAfter = "!";
        TX.Select(0, 4);
        Menu("miInsert", "miInsertBlock");
        Ui.Answer(f =>
        {
            // Picks the fourth entry of the save dialog's drop-down list before the file name is
            // answered.
            Ui.All<ComboBox>(f).First(c => c.DropDownStyle == ComboBoxStyle.DropDownList).SelectedIndex = 3;
            Ui.FileName(file)(f);
        });
        Menu("miFile", "miFileSaveAs");
        // Everything is closed and a new document started, so the reopened file cannot reuse the
        // state still in memory.
        CloseAll();
        Menu("miFile", "miFileNew");
        Ui.Answer(Ui.FileName(file));
        Menu("miFile", "miFileOpen");

        var app = TX.ApplicationFields.Cast<TXTextControl.ApplicationField>().Single();
        Assert.Equal(new[] { "Customer", "\\f !" }, app.Parameters);
        Assert.Equal("Customer", Fields.Nodes.Cast<TreeNode>().Single().Text);
        Assert.Equal(new[] { "BlockStart_Block1", "BlockEnd_Block1" }, TX.DocumentTargets.Cast<DocumentTarget>().Select(t => t.TargetName));
        Assert.Single(Blocks.Nodes.Cast<TreeNode>());
        File.Delete(file);
    }

    static MergeField Parse(params string[] parameters)
    {
        // Wraps a new MSWord-format application field of MergeField's type, with the text "x",
        // around the given parameters.
        return new MergeField(new TXTextControl.ApplicationField(ApplicationFieldFormat.MSWord, MergeField.TypeName, "x", parameters));
    }

    [Fact]
    public void Merge_field_parameters_are_read_and_written_in_a_fixed_order()
    {
        // The parameters are given in a mixed order; "\* Caps" is read as TitleCase and "\*
        // MERGEFORMAT" as PreserveFormatting.
        MergeField f = Parse("Amount", "\\* MERGEFORMAT", "\\b before", "\\f after", "\\m", "\\* Caps", "\\v");
        Assert.True(f.Mapped);
        Assert.True(f.VerticalFormatting);
        Assert.True(f.PreserveFormatting);
        Assert.Equal("before", f.TextBefore);
        Assert.Equal("after", f.TextAfter);
        Assert.Equal(MergeField.TextFormatOptions.TitleCase, f.TextFormat);
        // Setting Mapped again, even to its current value, rewrites the parameter list: name,
        // "\m", "\v", "\f", "\b", the text format, then "\* MERGEFORMAT".
        f.Mapped = true;
        Assert.Equal(new[] { "Amount", "\\m", "\\v", "\\f after", "\\b before", "\\* Caps", "\\* MERGEFORMAT" }, f.TxApplicationField.Parameters);

        // An unknown format word changes nothing; a name with spaces is stored quoted.
        f = Parse("Total", "\\* Odd");
        Assert.Equal(MergeField.TextFormatOptions.None, f.TextFormat);
        f.Name = "Grand Total";
        // The stored name is quoted, while the Name property reads it back without quotes.
        Assert.Equal("\"Grand Total\"", f.TxApplicationField.Parameters[0]);
        Assert.Equal("Grand Total", f.Name);

        // A field without parameters gets the placeholder name.
        var bare = new TXTextControl.ApplicationField(ApplicationFieldFormat.MSWord, MergeField.TypeName, "x", null);
        // Null parameters give the name "empty_field".
        Assert.Equal("empty_field", new MergeField(bare).Name);
    }

    [Fact]
    public void Mini_editor_setting_properties_button_and_block_selection()
    {
        TX.Text = "";
        InsertField("Zip");
        Control editor = Ui.Get<Control>(Editor, "_fieldEditor");
        Assert.True(editor.Visible);
        // Properties opens the merge field dialog.
        Form shown = null;
        Ui.Answer(f => { shown = f; f.CancelButton.PerformClick(); });
        Ui.Find<Button>(editor, "btnProperties").PerformClick();
        // The mini editor's Properties button opens a MergeFieldDialog, which the answer cancels.
        Assert.IsType<TXTemplateDesigner.MergeFieldDialog>(shown);

        // View › Mini Editor off: no mini editor for the next field.
        Menu("miView", "miViewEditor");
        TX.Select(TX.TextLength, 0);
        InsertField("Town");
        Assert.False(editor.Visible);
        Menu("miView", "miViewEditor");

        // A block chosen in the panel is selected, with its own mini editor.
        TX.Select(TX.TextLength, 0);
        TX.SelectedText = " plain text";
        // Selects the last four characters, "text" from " plain text", as the body of the block.
        TX.Select(TX.TextLength - 4, 4);
        Menu("miInsert", "miInsertBlock");
        Ui.Get<TabControl>(Panel, "tabctrlMailMerge").SelectedIndex = 1;
        // Clearing the selection first makes choosing node 0 a real change even if it was already
        // selected, so the tree reacts to it.
        Blocks.SelectedNode = null;
        Blocks.SelectedNode = Blocks.Nodes[0];
        Assert.Same(Blocks.Nodes[0].Tag, Ui.Get<object>(Editor, "SelectedBlock"));
        // Choosing a block in the tree makes it the editor's SelectedBlock and shows the block's
        // mini editor.
        Assert.True(Ui.Get<Control>(Editor, "_blockEditor").Visible);
    }
}
