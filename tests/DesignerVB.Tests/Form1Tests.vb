Imports TXTextControl
Imports TXTemplateDesigner

''' <summary>The VB Template Designer: Form1 and its handlers as the program joins them.</summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh Form1, since the test class is built anew per test; the text control
    ''' is read from the form's non-public TextControl1 member once the form is shown.
    ''' </summary>
    Private ReadOnly form As New Form1()
    Private ReadOnly tx As TextControl

    Public Sub New()
        ' The form is shown and pumped before any member is read, so the handlers that run on load
        ' have built the headers, footers and toolbars the tests look at.
        form.Show()
        Pump()
        tx = CType(GetMember(form, "TextControl1"), TextControl)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private ReadOnly Property FileHandler As FileHandler
        Get
            Return CType(GetMember(form, "myFile"), FileHandler)
        End Get
    End Property

    ''' <summary>
    ''' A new GUID in "N" form (32 hex digits) keeps each run's file name unique, so tests never
    ''' meet one another's files in the shared temp folder.
    ''' </summary>
    Private Shared Function Temp(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "vbdesigner-" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ''' <summary>Clicks the button of the sub toolbar whose image is index.</summary>
    Private Sub SubButton(ByVal index As Integer)
        Dim bar As ToolBar = CType(GetMember(form, "tbSub"), ToolBar)
        ' Buttons are found by image index rather than position; First throws when no button
        ' carries that image.
        Dim button As ToolBarButton = bar.Buttons.Cast(Of ToolBarButton)().First(Function(b) b.ImageIndex = index)
        ' OnButtonClick is invoked directly, which raises the toolbar's ButtonClick event the way
        ' a real click does; the pump afterwards lets the handler's work land before the test
        ' asserts.
        CallMember(bar, "OnButtonClick", New ToolBarButtonClickEventArgs(button))
        Pump(20)
    End Sub

    Private Function ActiveType() As Object
        ' Nothing means no header or footer is active, and the test then compares against Nothing.
        Dim active As HeaderFooter = CType(GetMember(form, "m_ActiveHeaderFooter"), HeaderFooter)
        If active Is Nothing Then Return Nothing
        Return active.Type
    End Function

    <Fact>
    Public Sub Start_has_four_headers_and_footers_in_page_view()
        ' A new template comes with four headers and footers, the same count later tests check is
        ' kept after a cancelled open or a failed recent file.
        Assert.Equal(4, tx.HeadersAndFooters.Count)
        Assert.Equal(ViewMode.PageView, tx.ViewMode)
        Assert.Equal("TX Template Designer - [new template]", form.Text)
    End Sub

    <Fact>
    Public Sub Save_as_then_save_writes_the_same_file_and_open_reads_it()
        Dim file As String = Temp(".txd")
        tx.Text = "template text"
        ' The file name answer is set up before the menu is clicked, because the Save As dialog
        ' opens inside the click.
        Answer(FileName(file))
        Menu(form, "mnu_file_saveas")
        Assert.True(IO.File.Exists(file))
        Assert.Equal(file, FileHandler.DocumentFileName)

        tx.Text = "changed text"
        Menu(form, "mnu_file_save")
        Assert.Contains("changed text", IO.File.ReadAllText(file))

        ' With the document marked dirty, New asks to save first; answering No discards the text,
        ' so New leaves it empty.
        Answer(Result(DialogResult.No))
        FileHandler.DocumentDirty = True
        Menu(form, "mnu_file_new")
        Assert.Equal("", tx.Text)

        FileHandler.DocumentDirty = True
        ' Two answers in order: No to the save question that Open asks about the dirty document,
        ' then the file name for the open dialog.
        Answer(Result(DialogResult.No), FileName(file))
        Menu(form, "mnu_file_open")
        Assert.Equal("changed text", tx.Text)
        Assert.Equal(file, FileHandler.DocumentFileName)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Header_and_footer_buttons_switch_and_go_to_first_page_and_default()
        tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Activate()
        Dim bar As ToolBar = CType(GetMember(form, "tbSub"), ToolBar)
        ' Button 19 is on only while a header or footer is active, as the final assertion shows
        ' after the footer is deactivated.
        Assert.True(bar.Buttons(19).Enabled)
        SubButton(15)
        Assert.Equal(HeaderFooterType.Footer, ActiveType())
        SubButton(17)
        Assert.Equal(HeaderFooterType.FooterFirstPage, ActiveType())
        SubButton(16)
        Assert.Equal(HeaderFooterType.Footer, ActiveType())

        ' The settings button: the first page footer is switched off.
        Answer(Sub(f)
                   CType(f.Controls.Find("chkFooterFirstPage", True)(0), CheckBox).Checked = False
                   Accept(f)
               End Sub)
        SubButton(18)
        Assert.Null(tx.HeadersAndFooters.GetItem(HeaderFooterType.FooterFirstPage))

        tx.HeadersAndFooters.GetItem(HeaderFooterType.Footer).Deactivate()
        Assert.False(bar.Buttons(19).Enabled)
    End Sub

    <Fact>
    Public Sub Insert_table_then_rows_columns_and_delete()
        Answer(Sub(f)
                   Dim inputs = All(Of NumericUpDown)(f).ToList()
                   ' The first two number inputs set the size to two rows and two columns.
                   inputs(0).Value = 2
                   inputs(1).Value = 2
                   Accept(f)
               End Sub)
        Menu(form, "mnu_table_insert_table")
        Dim table As Table = tx.Tables.GetItem()
        ' Cells are separated by tabs and rows by line feeds, so a 2 by 2 empty table reads tab,
        ' LF, tab.
        Assert.Equal(vbTab & vbLf & vbTab, table.Text)
        Menu(form, "mnu_table_insert_row_below")
        Menu(form, "mnu_table_insert_column_right")
        ' After a row below and a column right the table is 3 by 3: splitting on LF (10) gives 3
        ' rows, and the first row split on tab (9) gives 3 cells, as "\t\t" yields three empty
        ' parts.
        Assert.Equal(3, table.Text.Split(ChrW(10)).Length)
        Assert.Equal(3, table.Text.Split(ChrW(10))(0).Split(ChrW(9)).Length)
        Menu(form, "mnu_table_delete_column")
        Menu(form, "mnu_table_delete_rows")
        ' One column and one row deleted bring the table back to the 2 by 2 text it began with.
        Assert.Equal(vbTab & vbLf & vbTab, table.Text)
        Menu(form, "mnu_table_delete_table")
        Assert.Null(tx.Tables.GetItem())
    End Sub

    <Fact>
    Public Sub Edit_menu_captions_and_cut_copy_paste()
        tx.Text = "abc"
        ' The caret goes to offset 3, the end of "abc", so the typed "d" makes "abcd" and undo has
        ' an action to take back.
        tx.Select(3, 0)
        tx.SelectedText = "d"
        ' The popup handler is called directly so the undo caption is filled in as it would be
        ' when the menu opens.
        CallMember(form, "mnu_edit_Popup", form, EventArgs.Empty)
        Assert.StartsWith("Undo", CType(GetMember(form, "mnu_edit_undo"), MenuItem).Text)
        Menu(form, "mnu_edit_undo")
        Assert.Equal("abc", tx.Text)
        Menu(form, "mnu_edit_select")
        Menu(form, "mnu_edit_copy")
        Assert.Equal("abc", Clipboard.GetText())
        tx.Select(0, 1)
        ' Cutting offset 0 length 1 removes "a" into the clipboard, leaving "bc"; pasting at
        ' offset 2, the end, gives "bca".
        Menu(form, "mnu_edit_cut")
        Assert.Equal("bc", tx.Text)
        tx.Select(2, 0)
        Menu(form, "mnu_edit_paste")
        Assert.Equal("bca", tx.Text)
    End Sub

    <Fact>
    Public Sub Template_suffix_is_kept_in_settings_tds()
        ' The settings file lives beside the program, so it is deleted at the end to keep later
        ' runs from reading this test's values.
        Dim settings As String = Path.Combine(Application.StartupPath, "settings.tds")
        Answer(Sub(f)
                   Dim boxes = All(Of TextBox)(f).ToList()
                   ' The first text box takes the suffix and the second the format name.
                   boxes(0).Text = "*.tpl"
                   boxes(1).Text = "My Templates"
                   Accept(f)
               End Sub)
        Menu(form, "MenuItem4")
        Assert.Equal("*.tpl", FileHandler.TemplateFormatSuffix)
        Assert.Contains("My Templates", IO.File.ReadAllText(settings))
        ' Reading the settings back from the file proves the name was written, not only held in
        ' memory.
        FileHandler.getXMLSettings()
        Assert.Equal("My Templates", FileHandler.TemplateFormatName)
        IO.File.Delete(settings)
    End Sub

    <Fact>
    Public Sub About_box_opens()
        Dim shown As Form = Nothing
        Answer(Sub(f)
                   ' The dialog is captured and closed from the callback, so the modal about box
                   ' returns and its type can be checked.
                   shown = f
                   f.Close()
               End Sub)
        Menu(form, "MenuItem13")
        Assert.IsType(Of about)(shown)
    End Sub
    <Fact>
    Public Sub Print_puts_the_text_on_the_page()
        tx.Text = "printed by the VB designer"
        ' The print menu runs inside PrintedText, and the assertion looks for the document text
        ' among what reached the page.
        Assert.Contains("printed by the VB designer", PrintedText(Sub() Menu(form, "mnu_file_print")))
    End Sub

    <Fact>
    Public Sub New_leaves_the_template_unchanged_and_header_text_changes_it()
        tx.Text = "old"
        FileHandler.DocumentDirty = True
        Answer(Result(DialogResult.No))
        Menu(form, "mnu_file_new")
        ' New clears the dirty flag, and typing into a header sets it again, so header edits count
        ' as changes to the template.
        Assert.False(FileHandler.DocumentDirty)
        tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank).Selection.Text = "head"
        Assert.True(FileHandler.DocumentDirty)
    End Sub

    <Fact>
    Public Sub Sub_toolbar_starts_with_the_table_buttons_off_and_offers_redo_after_undo()
        Dim bar As ToolBar = CType(GetMember(form, "tbSub"), ToolBar)
        ' Buttons 13 and 14 start disabled because no table exists yet.
        Assert.False(bar.Buttons(13).Enabled)
        Assert.False(bar.Buttons(14).Enabled)
        tx.SelectedText = "typed"
        Menu(form, "mnu_edit_undo")
        ' After an undo there is something to redo, so button 7 becomes enabled.
        Assert.True(bar.Buttons(7).Enabled)
    End Sub

    <Fact>
    Public Sub Open_cancelled_keeps_the_headers_and_footers()
        tx.HeadersAndFooters.GetItem(HeaderFooterType.Footer).Selection.Text = "page footer"
        FileHandler.DocumentDirty = False
        Answer(Result(DialogResult.Cancel))
        Menu(form, "mnu_file_open")
        Assert.Equal(4, tx.HeadersAndFooters.Count)
        ' The footer's text is read through its non-public Box member, a RichTextBox, to show the
        ' cancelled open left the footer's contents alone.
        Assert.Equal("page footer", CType(GetMember(tx.HeadersAndFooters.GetItem(HeaderFooterType.Footer), "Box"), RichTextBox).Text)
    End Sub

    <Fact>
    Public Sub Page_setup_answered_ok_without_a_change_keeps_the_margins()
        tx.PageSize = New Size(850, 1100)
        tx.PageMargins = New PageMargins(100, 120, 140, 160)
        Answer(AddressOf Accept)
        Menu(form, "mnu_file_page_setup")
        ' Mono's dialog shows whole millimetres, so each margin comes back within a hundredth or two.
        Assert.InRange(tx.PageMargins.Left, 98, 102)
        ' Each margin may drift by up to 2 either way after passing through the dialog unchanged,
        ' hence the ranges 98–102, 118–122 and so on.
        Assert.InRange(tx.PageMargins.Top, 118, 122)
        Assert.InRange(tx.PageMargins.Right, 138, 142)
        Assert.InRange(tx.PageMargins.Bottom, 158, 162)
    End Sub

    <Fact>
    Public Sub Page_setup_writes_landscape_size()
        tx.PageSize = New Size(850, 1100)
        Answer(Sub(f)
                   All(Of RadioButton)(f).First(Function(r) r.Text.Replace("&", "") = "Landscape").Checked = True
                   Accept(f)
               End Sub)
        Menu(form, "mnu_file_page_setup")
        ' Landscape swaps width and height, so 850 by 1100 becomes 1100 by 850.
        Assert.Equal(New Size(1100, 850), tx.PageSize)

        ' The dialog starts in landscape, so OK without a change keeps it.
        Answer(AddressOf Accept)
        Menu(form, "mnu_file_page_setup")
        Assert.Equal(New Size(1100, 850), tx.PageSize)
    End Sub

    <Fact>
    Public Sub Page_break_text_color_and_background_color()
        tx.Text = "ab"
        tx.Select(1, 0)
        Menu(form, "mnu_insert_page")
        ' The page break is inserted at the caret, offset 1, as a form feed (12) between "a" and
        ' "b".
        Assert.Equal("a" & ChrW(12) & "b", tx.Text)

        tx.Select(0, 1)
        Dim colorDialog As ColorDialog = CType(GetMember(form, "ColorDialog1"), ColorDialog)
        Answer(Sub(f)
                   ' The form's own ColorDialog is given the colour before the result is set, so
                   ' the handler reads red when the dialog reports OK.
                   colorDialog.Color = Color.Red
                   f.DialogResult = DialogResult.OK
               End Sub)
        Menu(form, "mnu_format_textcolor")
        Assert.Equal(Color.Red.ToArgb(), tx.SelectionColor.ToArgb())

        ' Cancel leaves the text and background colours as they were.
        Dim back As Color = tx.Selection.TextBackColor
        Dim cancel As Action(Of Form) = Sub(f)
                                            ' Blue is set only to show that a cancelled dialog's
                                            ' colour is not applied.
                                            colorDialog.Color = Color.Blue
                                            f.DialogResult = DialogResult.Cancel
                                        End Sub
        Answer(cancel)
        Menu(form, "mnu_format_textcolor")
        Assert.Equal(Color.Red.ToArgb(), tx.SelectionColor.ToArgb())
        Answer(cancel)
        Menu(form, "mnu_format_txbackcolor")
        Assert.Equal(back.ToArgb(), tx.Selection.TextBackColor.ToArgb())
    End Sub

    ''' <summary>File › Save As to the file; returns the file's item among the recent files.</summary>
    Private Function SaveAsRecent(ByVal file As String) As MenuItem
        Answer(FileName(file))
        Menu(form, "mnu_file_saveas")
        Dim fileMenu As MenuItem = CType(GetMember(form, "mnu_file"), MenuItem)
        ' Recent files are searched after the first 13 items of the File menu; matching the last
        ' 20 characters of the path (part of the GUID and the extension) finds the item whatever
        ' text precedes the path.
        Return fileMenu.MenuItems.Cast(Of MenuItem)().Skip(13).First(Function(m) m.Text.EndsWith(file.Substring(file.Length - 20)))
    End Function

    <Fact>
    Public Sub Recent_files_items_open_their_file()
        Dim file As String = Temp(".txd")
        tx.Text = "recent"
        Dim recent As MenuItem = SaveAsRecent(file)
        tx.Text = ""
        ' The dirty flag is cleared so the recent item opens the file without a save question
        ' first.
        FileHandler.DocumentDirty = False
        recent.PerformClick()
        Pump()
        Assert.Equal("recent", tx.Text)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Fields_follow_the_first_keystroke_after_open()
        Dim file As String = Temp(".txd")
        tx.Text = "Dear "
        tx.Select(5, 0)
        tx.TextFields.Add(New TextField("[Name]"))
        Answer(FileName(file))
        Menu(form, "mnu_file_saveas")
        Answer(FileName(file))
        Menu(form, "mnu_file_open")
        tx.Select(0, 0)
        ' Typing at offset 0, before the field, must leave the single field's text as it was
        ' saved; Single also fails if the open produced more or fewer fields.
        tx.SelectedText = "X"
        Assert.Equal("[Name]", tx.TextFields.Cast(Of TextField)().Single().Text)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub Recent_file_that_is_gone_leaves_the_document_as_it_was()
        Dim file As String = Temp(".txd")
        tx.Text = "saved"
        Dim recent As MenuItem = SaveAsRecent(file)
        IO.File.Delete(file)
        tx.Text = "kept"
        tx.HeadersAndFooters.GetItem(HeaderFooterType.Footer).Selection.Text = "page footer"
        FileHandler.DocumentDirty = False
        ' Answer returns the dialogs it answered; exactly one appears here, the message about the
        ' missing file, and the document, headers and footers stay as they were.
        Dim shown = Answer(Result(DialogResult.OK))
        recent.PerformClick()
        Pump()
        Assert.Single(shown)
        Assert.Equal("kept", tx.Text)
        Assert.Equal(4, tx.HeadersAndFooters.Count)
        Assert.Equal("page footer", CType(GetMember(tx.HeadersAndFooters.GetItem(HeaderFooterType.Footer), "Box"), RichTextBox).Text)
    End Sub

    <Fact>
    Public Sub Exit_asks_to_save_and_cancel_keeps_running()
        FileHandler.DocumentDirty = True
        Dim asked = Answer(Result(DialogResult.Cancel))
        Menu(form, "mnu_file_exit")
        ' Exactly one question is asked, and Cancel on it leaves the form undisposed.
        Assert.Single(asked)
        Assert.False(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Table_split_select_and_grid_lines()
        Answer(AddressOf Accept)
        Menu(form, "mnu_table_insert_table")
        Dim table As Table = tx.Tables.GetItem()
        ' Selecting at the table's Start minus one puts the caret in its first cell, so selecting
        ' the row returns a single tab, the two empty cells of one row.
        tx.Select(table.Start - 1, 0)
        Menu(form, "mnu_table_select_row")
        Assert.Equal(vbTab, tx.SelectedText)
        Menu(form, "mnu_table_select_table")
        Assert.Equal(table.Text, tx.SelectedText)
        tx.Select(table.Start - 1, 0)
        ' Splitting below from that cell leaves two tables.
        Menu(form, "mnu_table_split_below")
        Assert.Equal(2, tx.Tables.Cast(Of Table)().Count())
        Dim grid As Boolean = tx.Tables.GridLines
        Menu(form, "mnu_table_grid")
        ' The grid lines menu toggles the setting, so it differs from the value read before.
        Assert.NotEqual(grid, tx.Tables.GridLines)
    End Sub
    <Fact>
    Public Sub Format_dialogs_and_the_image_with_its_context_menu()
        tx.Text = "styled"
        tx.SelectAll()
        Answer(Sub(f)
                   ' The character dialog's underline box is found by its caption's start, which
                   ' allows for a mnemonic after the word.
                   All(Of CheckBox)(f).First(Function(c) c.Text.StartsWith("Underline")).Checked = True
                   Accept(f)
               End Sub)
        Menu(form, "mnu_format_character")
        Assert.True(tx.SelectionFont.Underline)

        Answer(Sub(f)
                   ' The bullets dialog edits a ListFormat through its property grid; setting
                   ' Bulleted and accepting applies it to the selection.
                   CType(All(Of PropertyGrid)(f).First().SelectedObject, ListFormat).Type = ListType.Bulleted
                   Accept(f)
               End Sub)
        Menu(form, "mnu_format_bullets_attr")
        Assert.Equal(ListType.Bulleted, tx.ListFormat.Type)

        Answer(Sub(f)
                   ' Style index 1 is the entry that makes the selection bold, as the assertion
                   ' checks.
                   All(Of ListBox)(f).First().SelectedIndex = 1
                   Accept(f)
               End Sub)
        Menu(form, "mnu_format_styles")
        Assert.True(tx.SelectionFont.Bold)

        Dim png As String = Temp(".png")
        ' A 20 by 10 bitmap is written as a PNG only so the insert dialog has a real image file to
        ' load.
        Using picture As New Bitmap(20, 10)
            picture.Save(png, Imaging.ImageFormat.Png)
        End Using
        Answer(FileName(png))
        Menu(form, "mnu_insert_image")
        Assert.Equal(1, tx.Images.Count)
        Dim shown As Object = Nothing
        Answer(Sub(f)
                   shown = All(Of PropertyGrid)(f).First().SelectedObject
                   Accept(f)
               End Sub)
        Menu(form, "MenuItem6")
        ' The image properties menu must edit the very image in the document, not a copy, hence
        ' Same.
        Assert.Same(tx.Images.GetItem(), shown)
        IO.File.Delete(png)
    End Sub
End Class
