using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TXTextControl;
using Xunit;

/// <summary>
/// The C# Template Designer: TemplateDesigner (one instance, as the program has), its menus, the
/// TemplateEditor of the selected tab and the commands, as the program joins them.
/// </summary>
public class DesignerTests : DesignerTestBase
{
    static string Temp(string ext)
    {
        return Path.Combine(Path.GetTempPath(), "designer-" + Guid.NewGuid().ToString("N") + ext);
    }

    [Fact]
    public void Command_line_files_open_each_in_its_own_tab()
    {
        string a = Temp(".txd"), b = Temp(".rtf");
        TX.Text = "first file";
        TX.Save(a, StreamType.InternalUnicodeFormat);
        TX.Text = "second file";
        TX.SaveFile(b);
        CloseAll();
        Menu("miFile", "miFileNew");
        Ui.Call(designer, "Open", (object)new[] { a, b });
        Assert.Equal(2, Tabs.TabCount);
        Tabs.SelectedIndex = 0;
        Assert.Equal("first file", TX.Text);
        Tabs.SelectedIndex = 1;
        Assert.Equal("second file", TX.Text.TrimEnd('\n'));
        File.Delete(a);
        File.Delete(b);
    }

    [Fact]
    public void New_save_as_close_and_open_again()
    {
        string file = Temp(".txd");
        Menu("miFile", "miFileNew");
        Assert.Equal(2, Tabs.TabCount);
        TX.Text = "a template";
        Ui.Answer(f =>
        {
            Ui.All<ComboBox>(f).First(c => c.DropDownStyle == ComboBoxStyle.DropDownList).SelectedIndex = 3;
            Ui.FileName(file)(f);
        });
        Menu("miFile", "miFileSaveAs");
        Assert.True(File.Exists(file));
        Assert.Equal(file, Ui.Get<string>(Editor, "Filename"));

        TX.Text = "changed";
        Menu("miFile", "miFileSave");
        Menu("miFile", "miFileClose");
        Assert.Equal(1, Tabs.TabCount);

        Ui.Answer(Ui.FileName(file));
        Menu("miFile", "miFileOpen");
        Assert.Equal("changed", TX.Text);
        File.Delete(file);
    }

    [Fact]
    public void An_image_comes_back_after_save_and_open_and_is_selected_only_until_the_input_moves()
    {
        string png = Temp(".png"), file = Temp(".txd");
        new System.Drawing.Bitmap(40, 30).Save(png, System.Drawing.Imaging.ImageFormat.Png);
        Ui.Answer(Ui.FileName(png));
        Menu("miInsert", "miInsertImage");
        Assert.True(Enabled("miFormat", "miFormatImage"));
        TX.Select(0, 0);
        Assert.False(Enabled("miFormat", "miFormatImage"));

        Ui.Answer(Ui.FileName(file));
        Menu("miFile", "miFileSaveAs");
        Menu("miFile", "miFileClose");
        Ui.Answer(Ui.FileName(file));
        Menu("miFile", "miFileOpen");
        TXTextControl.Image image = TX.Images.Cast<TXTextControl.Image>().Single();
        Assert.Equal(new System.Drawing.Size(40, 30), image.Size);
        File.Delete(png);
        File.Delete(file);
    }

    /// <summary>Table › Insert › Table, answered with two rows and the columns.</summary>
    Table InsertTable(int columns)
    {
        Ui.Answer(f =>
        {
            Ui.Find<NumericUpDown>(f, "Rows").Value = 2;
            Ui.Find<NumericUpDown>(f, "Columns").Value = columns;
            Ui.Accept(f);
        });
        Menu("miTableInsert", "miTableInsertTable");
        return TX.Tables.GetItem();
    }

    [Fact]
    public void Text_typed_at_the_first_and_last_cell_stays_in_the_table_and_grid_lines_start_on()
    {
        // Table › Grid Lines starts checked.
        Assert.True(TX.Tables.GridLines);
        Table table = InsertTable(2);
        TX.Select(table.Start - 1, 0);
        TX.SelectedText = "A";
        TX.Select(table.Start - 1 + table.Length, 0);
        TX.SelectedText = "Z";
        Assert.Equal("A\t\n\tZ", table.Text);
    }

    [Fact]
    public void Close_all_asks_to_save_changed_templates()
    {
        Menu("miFile", "miFileNew");
        TX.Text = "unsaved";
        Ui.Call(Editor, "set_HasChanged", true);
        var asked = Ui.Answer(f => f.DialogResult = DialogResult.Cancel);
        Menu("miFile", "miFileCloseAll");
        Assert.Single(asked);
        Assert.Equal(2, Tabs.TabCount);
    }

    [Fact]
    public void Zoom_menu_sets_the_zoom()
    {
        Menu("miViewZoom", "miViewZoom25");
        Assert.Equal(25, TX.ZoomFactor);
        Menu("miViewZoom", "miViewZoom300");
        Assert.Equal(300, TX.ZoomFactor);
        Menu("miViewZoom", "miViewZoom100");
        Assert.Equal(100, TX.ZoomFactor);
    }

    [Fact]
    public void Table_insert_rows_columns_split_and_delete()
    {
        TX.Text = "before";
        TX.Select(TX.TextLength, 0);
        Table table = InsertTable(3);
        Assert.NotNull(table);
        Assert.Equal("\t\t\n\t\t", table.Text);
        Assert.False(Enabled("miTableInsert", "miTableInsertTable"));

        Menu("miTableInsert", "miTableInsertRowBelow");
        Menu("miTableInsert", "miTableInsertColumnToTheLeft");
        Assert.Equal(3, table.Text.Split('\n').Length);
        Assert.Equal(4, table.Text.Split('\n')[0].Split('\t').Length);
        Menu("miTableDelete", "miTableDeleteColumns");
        Menu("miTableDelete", "miTableDeleteRows");
        Assert.Equal("\t\t\n\t\t", table.Text);

        TX.Select(table.Start - 1, 0);
        Menu("miTableSplit", "miTableSplitBelow");
        Assert.Equal(2, TX.Tables.Cast<Table>().Count());
        Menu("miTableDelete", "miTableDeleteTable");
        Assert.Single(TX.Tables.Cast<Table>());
        Assert.StartsWith("before", TX.Text);
    }

    [Fact]
    public void List_formats_and_the_menu_items_of_the_current_one()
    {
        TX.Text = "one\ntwo";
        TX.Select(0, 0);
        Menu("miFormat", "miFormatListsBullets");
        Assert.Equal(ListType.Bulleted, TX.ListFormat.Type);
        Assert.False(Enabled("miFormat", "miFormatListsBullets"));

        foreach (var pair in new[] { Tuple.Create("miFormatListsArabic", NumberFormat.ArabicNumbers), Tuple.Create("miFormatListsCapitals", NumberFormat.CapitalLetters),
            Tuple.Create("miFormatListsLetters", NumberFormat.Letters), Tuple.Create("miFormatListsRoman", NumberFormat.CapitalRomanNumbers), Tuple.Create("miFormatListsSmallRoman", NumberFormat.RomanNumbers) })
        {
            Menu("miFormat", pair.Item1);
            Assert.Equal(ListType.Numbered, TX.ListFormat.Type);
            Assert.Equal(pair.Item2, TX.ListFormat.NumberFormat);
            Assert.False(Enabled("miFormat", pair.Item1), pair.Item1);
        }

        Menu("miFormat", "miFormatListsIncreaseLevel");
        Assert.Equal(2, TX.ListFormat.Level);
        Menu("miFormat", "miFormatListsDecreaseLevel");
        Assert.Equal(1, TX.ListFormat.Level);
    }

    [Fact]
    public void Insert_break_offers_three_kinds()
    {
        TX.Text = "ab";
        foreach (var kind in new[] { Tuple.Create(0, "\f"), Tuple.Create(1, "\v"), Tuple.Create(2, "\f") })
        {
            TX.Select(1, 0);
            Ui.Answer(f =>
            {
                Ui.All<RadioButton>(f).ElementAt(kind.Item1).Checked = true;
                Ui.Accept(f);
            });
            Menu("miInsert", "miInsertBreak");
            Assert.Equal("a" + kind.Item2 + "b", TX.Text);
            TX.Text = "ab";
        }
    }

    [Fact]
    public void Page_setup_and_headers_and_footers_dialogs()
    {
        Ui.Answer(f =>
        {
            ((PageFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).LeftMargin = 250;
            Ui.Accept(f);
        });
        Menu("miFile", "miFilePageSetup");
        Assert.Equal(250, TX.PageMargins.Left);

        Ui.Answer(f =>
        {
            ((HeaderFooterFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Header = true;
            Ui.Accept(f);
        });
        Menu("miInsert", "miInsertHeadersAndFooters");
        Assert.NotNull(TX.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank));
    }

    [Fact]
    public void Print_puts_the_header_the_text_after_a_page_break_a_frame_and_an_image_on_their_pages()
    {
        string png = Temp(".png");
        var picture = new System.Drawing.Bitmap(96, 48);
        System.Drawing.Graphics.FromImage(picture).Clear(System.Drawing.Color.Red);
        picture.Save(png, System.Drawing.Imaging.ImageFormat.Png);
        Ui.Answer(Ui.FileName(png));
        Menu("miInsert", "miInsertImage");
        TX.Text = "First page text";
        TX.Select(TX.TextLength, 0);
        Ui.Answer(f =>
        {
            Ui.All<RadioButton>(f).ElementAt(0).Checked = true;
            Ui.Accept(f);
        });
        Menu("miInsert", "miInsertBreak");
        TX.SelectedText = "Second page text";
        Ui.Answer(f =>
        {
            ((HeaderFooterFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Header = true;
            Ui.Accept(f);
        });
        Menu("miInsert", "miInsertHeadersAndFooters");
        TX.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Selection.Text = "Running header";
        TX.Select(0, 0);
        Menu("miInsert", "miInsertTextFrame");
        TX.TextFrames.Cast<TextFrame>().Single().Selection.Text = "Framed words";

        string pdf = Ui.PrintedPdf(() => Menu("miFile", "miFilePrint"));
        string[] pages = Ui.PdfText(pdf, "-raw").Split('\f');
        Assert.Contains("Running header", pages[0]);
        Assert.Contains("First page text", pages[0]);
        Assert.Contains("Framed words", pages[0]);
        Assert.DoesNotContain("Second page text", pages[0]);
        Assert.Contains("Running header", pages[1]);
        Assert.Contains("Second page text", pages[1]);
        // The image, 96 pixels of 15 twips, prints an inch wide: page 1, 96 pixels an inch.
        string[] image = Ui.PdfText(pdf, "-list", "pdfimages", "").Split('\n')[2].Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
        Assert.Equal(new[] { "1", "96" }, new[] { image[0], image[12] });
        // The frame and the image, put at the start of the text, print there: inside the margins as the text.
        var words = Ui.PdfWords(pdf);
        double[] text = words.First(w => w.Text == "First").Box, framed = words.First(w => w.Text == "Framed").Box;
        Ui.PdfText(pdf, "-png -r 72 -singlefile", "pdftoppm", png);
        using (var page = new System.Drawing.Bitmap(png + ".png"))
        {
            int red = Enumerable.Range(0, page.Width * page.Height).First(p => page.GetPixel(p % page.Width, p / page.Width).ToArgb() == System.Drawing.Color.Red.ToArgb());
            foreach (double[] place in new[] { framed, new double[] { red % page.Width, red / page.Width } })
            {
                Assert.InRange(place[0] - text[0], -3, 3);
                Assert.InRange(place[1] - text[1], -3, 3);
            }
        }
        File.Delete(png + ".png");
        File.Delete(png);
    }

    [Fact]
    public void Formats_frames_headers_and_tables_mark_the_template_changed_once_they_are_made()
    {
        TX.Text = "text";
        TX.SelectAll();
        Action<Action> marks = change =>
        {
            Ui.Set(Editor, "_bHasChanged", false);
            change();
            Assert.True(Ui.Get<bool>(Editor, "HasChanged"));
        };
        marks(() =>
        {
            Ui.Answer(Ui.Accept);
            Menu("miFormat", "miFormatParagraph");
        });
        marks(() => Menu("miInsert", "miInsertTextFrame"));
        marks(() => TX.TextFrames.Cast<TextFrame>().Single().Selection.Text = "framed");
        marks(() =>
        {
            Ui.Answer(f =>
            {
                ((HeaderFooterFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Header = true;
                Ui.Accept(f);
            });
            Menu("miInsert", "miInsertHeadersAndFooters");
        });
        marks(() => TX.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Selection.Text = "head");

        // The editor's toolbar is set from Changed once the new table holds the input.
        TX.Select(TX.TextLength, 0);
        Ui.Answer(Ui.Accept);
        Menu("miTableInsert", "miTableInsertTable");
        Assert.False(Ui.Get<ToolStripButton>(Editor, "tbbInsertTable").Enabled);
        Assert.True(Ui.Get<ToolStripButton>(Editor, "tbbRemoveTable").Enabled);
    }

    [Fact]
    public void Edit_menu_cut_copy_paste_undo_select_all()
    {
        TX.Text = "copy me";
        Menu("miEdit", "miEditSelectAll");
        Assert.Equal(7, TX.SelectionLength);
        Menu("miEdit", "miEditCopy");
        Assert.Equal("copy me", Clipboard.GetText());
        TX.Select(4, 3);
        Menu("miEdit", "miEditCut");
        Assert.Equal("copy", TX.Text);
        Menu("miEdit", "miEditPaste");
        Assert.Equal("copyme", TX.Text.Replace(" ", ""));
    }

    [Fact]
    public void About_box_is_closed_by_the_user()
    {
        Form shown = null;
        Ui.Answer(f => { shown = f; Ui.Accept(f); });
        Menu("miHelp", "miHelpAbout");
        Assert.Equal("About", shown.Text);
    }

    [Fact]
    public void Undo_and_redo_through_the_edit_menu()
    {
        TX.Text = "abc";
        TX.Select(1, 0);
        TX.SelectedText = "d";
        Menu("miEdit", "miEditUndo");
        Assert.Equal("abc", TX.Text);
        Menu("miEdit", "miEditRedo");
        Assert.Equal("adbc", TX.Text);
    }

    [Fact]
    public void Find_and_replace()
    {
        TX.Text = "one two one";
        Ui.Answer(f =>
        {
            Ui.Find<TextBox>(f, "FindWhat").Text = "one";
            Ui.Find<TextBox>(f, "ReplaceWith").Text = "three";
            Ui.All<Button>(f).First(b => b.Text == "Replace All").PerformClick();
            f.CancelButton.PerformClick();
        });
        Menu("miEdit", "miEditFindAndReplace");
        Assert.Equal("three two three", TX.Text);

        TX.Select(0, 0);
        Ui.Answer(f =>
        {
            Ui.Find<TextBox>(f, "FindWhat").Text = "two";
            Ui.Accept(f);
            f.CancelButton.PerformClick();
        });
        Menu("miEdit", "miEditFind");
        Assert.Equal("two", TX.SelectedText);
    }

    [Fact]
    public void Insert_image_and_its_attributes()
    {
        string png = Temp(".png");
        new System.Drawing.Bitmap(40, 30).Save(png, System.Drawing.Imaging.ImageFormat.Png);
        Ui.Answer(Ui.FileName(png));
        Menu("miInsert", "miInsertImage");
        Assert.Equal(1, TX.Images.Count);
        object shown = null;
        Ui.Answer(f => { shown = Ui.All<PropertyGrid>(f).First().SelectedObject; Ui.Accept(f); });
        Menu("miFormat", "miFormatImage");
        Assert.Same(TX.Images.GetItem(), shown);
        File.Delete(png);
    }

    [Fact]
    public void Insert_text_frame_and_its_attributes()
    {
        Menu("miInsert", "miInsertTextFrame");
        Assert.Equal(1, TX.TextFrames.Count);
        TextFrame frame = TX.TextFrames.Cast<TextFrame>().Single();
        Assert.Equal(new System.Drawing.Size(2000, 1000), frame.Size);
        frame.Activate();
        Ui.Pump();
        object shown = null;
        Ui.Answer(f => { shown = Ui.All<PropertyGrid>(f).First().SelectedObject; Ui.Accept(f); });
        Menu("miFormat", "miFormatTextFrame");
        Assert.Same(frame, shown);
    }

    [Fact]
    public void Format_character_paragraph_tabs_and_styles()
    {
        TX.Text = "formatted";
        TX.SelectAll();
        Ui.Answer(f =>
        {
            Ui.All<CheckBox>(f).First(c => c.Text.StartsWith("Strike")).Checked = true;
            Ui.Accept(f);
        });
        Menu("miFormat", "miFormatCharacter");
        Assert.True(TX.SelectionFont.Strikeout);

        Ui.Answer(f =>
        {
            ((ParagraphFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Alignment = System.Windows.Forms.HorizontalAlignment.Right;
            Ui.Accept(f);
        });
        Menu("miFormat", "miFormatParagraph");
        Assert.Equal(System.Windows.Forms.HorizontalAlignment.Right, TX.SelectionAlignment);

        Ui.Answer(f =>
        {
            ((TabFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Positions = new[] { 1500, 3000 };
            Ui.Accept(f);
        });
        Menu("miFormat", "miFormatTabs");
        int[] tabs = null;
        Ui.Answer(f => { tabs = ((TabFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Positions; Ui.Accept(f); });
        Menu("miFormat", "miFormatTabs");
        Assert.Equal(new[] { 1500, 3000 }, tabs);

        Ui.Answer(f =>
        {
            Ui.All<ListBox>(f).First().SelectedIndex = 2;
            Ui.Accept(f);
        });
        Menu("miFormat", "miFormatStyles");
        Assert.Equal(13F, TX.SelectionFont.Size);
    }

    [Fact]
    public void View_menu_shows_and_hides_the_panels()
    {
        Control mailMerge = Ui.Get<Control>(designer, "pnlMailMerge");
        Control database = Ui.Get<Control>(designer, "pnlDatabaseExplorer");
        bool before = mailMerge.Visible;
        Menu("miView", "miViewMailMerge");
        Assert.NotEqual(before, mailMerge.Visible);
        Menu("miView", "miViewMailMerge");
        Assert.Equal(before, mailMerge.Visible);
        before = database.Visible;
        Menu("miView", "miViewDatabaseExplorer");
        Assert.NotEqual(before, database.Visible);
        Menu("miView", "miViewDatabaseExplorer");
    }

    [Fact]
    public void Dropped_files_open_in_tabs()
    {
        string file = Temp(".rtf");
        new RichTextBox { Text = "dropped" }.SaveFile(file);
        var data = new DataObject(DataFormats.FileDrop, new[] { file, Temp(".exe") });
        var args = new DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None);
        Ui.Call(designer, "tabctrlTemplateEditor_DragEnter", Tabs, args);
        Assert.Equal(DragDropEffects.Copy, args.Effect);
        // The new, empty template takes the first drop; the next one opens a tab of its own.
        Ui.Call(designer, "tabctrlTemplateEditor_DragDrop", Tabs, args);
        Assert.Equal(1, Tabs.TabCount);
        Assert.Equal("dropped", TX.Text.TrimEnd('\n'));
        Ui.Call(designer, "tabctrlTemplateEditor_DragDrop", Tabs, args);
        Assert.Equal(2, Tabs.TabCount);
        File.Delete(file);

        // The ending counts in any case, and a file without one is refused.
        string upper = Temp(".RTF"), bare = Path.ChangeExtension(Temp(""), null);
        new RichTextBox { Text = "upper" }.SaveFile(upper, RichTextBoxStreamType.RichText);
        File.WriteAllText(bare, "");
        args = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { bare }), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None);
        Ui.Call(designer, "tabctrlTemplateEditor_DragEnter", Tabs, args);
        Assert.Equal(DragDropEffects.None, args.Effect);
        args = new DragEventArgs(new DataObject(DataFormats.FileDrop, new[] { upper }), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None);
        Ui.Call(designer, "tabctrlTemplateEditor_DragDrop", Tabs, args);
        Assert.Equal(3, Tabs.TabCount);
        Assert.Equal("upper", TX.Text.TrimEnd('\n'));
        File.Delete(upper);
        File.Delete(bare);
    }

    [Fact]
    public void Window_place_is_kept_in_the_settings()
    {
        designer.WindowState = FormWindowState.Normal;
        designer.Location = new System.Drawing.Point(33, 44);
        designer.Size = new System.Drawing.Size(900, 700);
        Ui.Call(designer, "TemplateDesigner_FormClosing", designer, new FormClosingEventArgs(CloseReason.UserClosing, false));
        var settings = (System.Configuration.ApplicationSettingsBase)DesignerType.Assembly.GetType("TXTemplateDesigner.Properties.Settings").GetProperty("Default").GetValue(null);
        settings.Reload();
        Assert.Equal(new System.Drawing.Point(33, 44), settings["MainFormLocation"]);
        Assert.Equal(new System.Drawing.Size(900, 700), settings["MainFormSize"]);
        Assert.Equal(FormWindowState.Normal, settings["MainFormWindowState"]);
    }

    [Fact]
    public void Editor_toolbar_and_context_menu()
    {
        TX.Text = "toolbar";
        TX.Select(0, 4);
        Ui.Call(Editor, "AdaptGuiState", "cmTemplateEditor");
        Assert.True(Ui.Get<ToolStripMenuItem>(Editor, "cmiCut").Enabled);
        Assert.False(Ui.Get<ToolStripMenuItem>(Editor, "cmiFormatTable").Available);
        Ui.Get<ToolStripMenuItem>(Editor, "cmiCut").PerformClick();
        Assert.Equal("bar", TX.Text);
        Ui.Answer(f => { Ui.Accept(f); });
        Ui.Get<ToolStripButton>(Editor, "tbbInsertTable").PerformClick();
        Assert.NotNull(TX.Tables.GetItem());
        Ui.Call(Editor, "AdaptGuiState", "cmTemplateEditor");
        Assert.True(Ui.Get<ToolStripMenuItem>(Editor, "cmiFormatTable").Available);
        Assert.True(Ui.Get<ToolStripButton>(Editor, "tbbRemoveTable").Enabled);
        Ui.Get<ToolStripButton>(Editor, "tbbRemoveTable").PerformClick();
        Assert.Null(TX.Tables.GetItem());
    }

    [Fact]
    public void Table_select_grid_lines_properties_and_list_attributes()
    {
        Ui.Answer(Ui.Accept);
        Menu("miTableInsert", "miTableInsertTable");
        Table table = TX.Tables.GetItem();
        Menu("miTableSelect", "miTableSelectTable");
        Assert.Equal(table.Text, TX.SelectedText);
        TX.Select(table.Start - 1, 0);
        Menu("miTableSelect", "miTableSelectRow");
        Assert.Equal("\t", TX.SelectedText);
        Menu("miTableSelect", "miTableSelectCell");
        Assert.Equal("", TX.SelectedText);
        bool grid = TX.Tables.GridLines;
        Menu("miTable", "miTableGridLines");
        Assert.NotEqual(grid, TX.Tables.GridLines);
        object shown = null;
        Ui.Answer(f => { shown = Ui.All<PropertyGrid>(f).First().SelectedObject; Ui.Accept(f); });
        Menu("miTable", "miTableProperties");
        Assert.IsType<TableFormat>(shown);

        TX.Select(TX.TextLength, 0);
        Ui.Answer(f => { ((ListFormat)Ui.All<PropertyGrid>(f).First().SelectedObject).Type = ListType.Bulleted; Ui.Accept(f); });
        Menu("miFormat", "miFormatListsAttributes");
        Assert.Equal(ListType.Bulleted, TX.ListFormat.Type);
    }

    [Fact]
    public void Print_preview_shows_the_template()
    {
        TX.Text = "preview";
        Form shown = null;
        Ui.Answer(f => { shown = f; f.Close(); });
        Menu("miFile", "miFilePrintPreview");
        Assert.IsType<PrintPreviewDialog>(shown);
        Assert.Equal(Tabs.SelectedTab.Text.TrimEnd('*'), ((PrintPreviewDialog)shown).Document.DocumentName);
    }

    [Fact]
    public void Twips_and_pixels_convert_back_and_forth_at_any_zoom()
    {
        foreach (int zoom in new[] { 50, 100, 200 })
        {
            TX.ZoomFactor = zoom;
            int pixels = (int)Ui.Call(designer, "Twips2Pixels", 2880, 96f);
            Assert.Equal(2 * 96 * zoom / 100, pixels);
            Assert.Equal(2880, (int)Ui.Call(designer, "Pixels2Twips", pixels, 96f));
        }
        TX.ZoomFactor = 100;
    }
}
