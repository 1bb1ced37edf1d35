' Routes the designer's menu commands and popups to the TX Text Control editor in TextControl1 and
' to the document object myFile. Table commands act on the table, row or cell at the input
' position, found through Tables.GetItem(). The Popup handlers enable a menu item only when that
' lookup succeeds and the control reports the action possible, so the matching Click handlers call
' GetItem() without checking for Nothing. Header/footer navigation reads the shared field
' m_ActiveHeaderFooter and activates the paired section. Exiting checks myFile.DocumentDirty, may
' save, then calls myFile.setXMLSettings before ending the program.
Imports TXTextControl
Imports MagicLibrary
Imports System.Xml
Imports System.Data.SqlClient
Imports System.IO
Namespace TXTemplateDesigner
    Partial Public Class Form1
        Inherits System.Windows.Forms.Form



        ''' <summary>
        ''' Forwards to the control's own redo stack; mnu_edit_Popup enables the menu item from
        ''' CanRedo and labels it with RedoActionName.
        ''' </summary>
        Public Sub Redo()
            ' Redoes the last action
            TextControl1.Redo()
        End Sub

        Public Sub TableSettings()
            ' Table properties dialog
            TextControl1.TableFormatDialog()
        End Sub

        ''' <summary>
        ''' Opens the insert-table form modally; the form receives the editor through its tx field
        ''' before ShowDialog, so it works on this document.
        ''' </summary>
        Public Sub TableInsert()
            ' Insert table dialog
            Dim dialog As New frmInsertTable()
            ' Must be set before ShowDialog, because ShowDialog blocks until the form closes.
            dialog.tx = TextControl1
            dialog.ShowDialog()
        End Sub

        ''' <summary>
        ''' GetItem() returns the table at the input position, or Nothing outside a table.
        ''' mnu_table_insert_Popup disables this item in that case, so the menu path always has a
        ''' table here.
        ''' </summary>
        Public Sub TableInsertColumnLeft()
            ' Insert column left
            TextControl1.Tables.GetItem().Columns.Add(TXTextControl.TableAddPosition.Before)
        End Sub

        ''' <summary>
        ''' Removes the column holding the current cell; mnu_table_delete_Popup enables the item
        ''' from Columns.CanRemove.
        ''' </summary>
        Public Sub TableDeleteColumn()
            ' Delete col containing current cell
            TextControl1.Tables.GetItem().Columns.Remove()
        End Sub

        Public Sub TableDeleteRow()
            ' Delete row containing current cell
            TextControl1.Tables.GetItem().Rows.Remove()
        End Sub

        Public Sub TableInsertColumnRight()
            ' Insert column right
            TextControl1.Tables.GetItem().Columns.Add(TXTextControl.TableAddPosition.After)
        End Sub

        ''' <summary>
        ''' The count 1 adds a single row before the current one; the After variant below adds one
        ''' row after it.
        ''' </summary>
        Public Sub TableInsertRowAbove()
            ' Insert row above
            TextControl1.Tables.GetItem().Rows.Add(TXTextControl.TableAddPosition.Before, 1)
        End Sub

        Public Sub TableInsertRowBelow()
            ' Insert row below
            TextControl1.Tables.GetItem().Rows.Add(TXTextControl.TableAddPosition.After, 1)
        End Sub

        Public Sub ImageInsert()
            ' Insert image dialog
            TextControl1.Images.Add()
        End Sub

        ''' <summary>
        ''' Swaps between a section and its counterpart: the default header with the default footer,
        ''' and the first-page header with the first-page footer. Nothing is activated when no
        ''' section is active or the active type is none of these four.
        ''' </summary>
        Public Sub SwitchBetweenHeaderAndFooter()
            ' Switch between header and footer
            If IsNothing(m_ActiveHeaderFooter) = False Then
                ' The default header is the HeaderBlank type, so that type is paired with Footer.
                If m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.HeaderBlank Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.Footer).Activate()
                ElseIf m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.Footer Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.HeaderBlank).Activate()
                ElseIf m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.HeaderFirstPage Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.FooterFirstPage).Activate()
                ElseIf m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.FooterFirstPage Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.HeaderFirstPage).Activate()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Moves from a default section to the first-page section of the same kind. An already
        ''' active first-page section, or any other type, leaves the selection unchanged.
        ''' </summary>
        Public Sub GoToFirstPage()
            ' Go to first page header or footer (depending which is active)
            If IsNothing(m_ActiveHeaderFooter) = False Then
                If m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.HeaderBlank Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.HeaderFirstPage).Activate()
                ElseIf m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.Footer Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.FooterFirstPage).Activate()
                End If
            End If
        End Sub

        ''' <summary>
        ''' The reverse of GoToFirstPage: first-page header goes to HeaderBlank and first-page
        ''' footer goes to Footer.
        ''' </summary>
        Public Sub GoToDefault()
            ' Go to default header or footer (depending which is active)
            If IsNothing(m_ActiveHeaderFooter) = False Then
                If m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.HeaderFirstPage Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.HeaderBlank).Activate()
                ElseIf m_ActiveHeaderFooter.Type = TXTextControl.HeaderFooterType.FooterFirstPage Then
                    TextControl1.HeadersAndFooters.GetItem(TXTextControl.HeaderFooterType.Footer).Activate()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Opens the header/footer settings form for TextControl1. fillFields then runs once the
        ''' modal form closes, after any changes are applied.
        ''' </summary>
        Public Sub HeaderFooterSettings()
            ' header/footer dialog
            Dim frmHeaderSettings1 As New frmHeaderSettings()
            frmHeaderSettings1.tx = TextControl1
            frmHeaderSettings1.ShowDialog()

            ' Runs after ShowDialog returns, so it sees the state the form left behind.
            fillFields()
        End Sub

        Private Sub mnu_file_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_print.Click
            ' print
            Print()
        End Sub

        Private Sub mnu_file_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_close.Click
            ' close
            Clear()
        End Sub

        ''' <summary>
        ''' Opens the same image attributes dialog as mnu_format_image_Click.
        ''' </summary>
        Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
            ' image properties
            TextControl1.ImageAttributesDialog()
        End Sub

        Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
            ' about
            Dim about1 As New about
            about1.ShowDialog()
        End Sub

        ''' <summary>
        ''' Hands the current document object to the template settings form before showing it
        ''' modally.
        ''' </summary>
        Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
            Dim ts As New frmTemplateSettings
            ts.myFile = myFile
            ts.ShowDialog()
        End Sub

        ''' <summary>
        ''' Refreshes the table menu as it opens. Properties is enabled only inside a table, and the
        ''' grid check mark mirrors the current GridLines state.
        ''' </summary>
        Private Sub mnu_table_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table.Popup
            ' table popup
            Dim currentTable As Table = TextControl1.Tables.GetItem()

            mnu_table_prop.Enabled = Not IsNothing(currentTable)
            mnu_table_grid.Checked = TextControl1.Tables.GridLines

            ' Split needs a table to query CanSplit, so outside a table it is disabled directly.
            If IsNothing(currentTable) Then
                mnu_table_split.Enabled = False
            Else
                mnu_table_split.Enabled = currentTable.CanSplit
            End If

        End Sub

        ''' <summary>
        ''' Insert Table depends only on Tables.CanAdd, not on the caret. The four row and column
        ''' items need a current table and its CanAdd flags.
        ''' </summary>
        Private Sub mnu_table_insert_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_insert.Popup

            ' table insert popup
            mnu_table_insert_table.Enabled = TextControl1.Tables.CanAdd

            Dim currentTable As Table = TextControl1.Tables.GetItem()

            If IsNothing(currentTable) Then
                mnu_table_insert_column_left.Enabled = False
                mnu_table_insert_column_right.Enabled = False
                mnu_table_insert_row_above.Enabled = False
                mnu_table_insert_row_below.Enabled = False
            Else
                ' Left and right both use Columns.CanAdd, since only the position differs.
                mnu_table_insert_column_left.Enabled = currentTable.Columns.CanAdd
                mnu_table_insert_column_right.Enabled = currentTable.Columns.CanAdd

                mnu_table_insert_row_above.Enabled = currentTable.Rows.CanAdd
                mnu_table_insert_row_below.Enabled = currentTable.Rows.CanAdd
            End If
        End Sub

        ''' <summary>
        ''' Delete Table is gated by Columns.CanRemove, the same flag as Delete Column; all three
        ''' items are disabled outside a table.
        ''' </summary>
        Private Sub mnu_table_delete_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_delete.Popup
            Dim currentTable As Table = TextControl1.Tables.GetItem()

            If IsNothing(currentTable) Then
                mnu_table_delete_table.Enabled = False
                mnu_table_delete_column.Enabled = False
                mnu_table_delete_rows.Enabled = False
            Else
                mnu_table_delete_table.Enabled = currentTable.Columns.CanRemove

                mnu_table_delete_column.Enabled = currentTable.Columns.CanRemove
                mnu_table_delete_rows.Enabled = currentTable.Rows.CanRemove
            End If
        End Sub

        ''' <summary>
        ''' Row and cell are looked up only when a table exists. Outside a table all three stay
        ''' Nothing, which disables every select item.
        ''' </summary>
        Private Sub mnu_table_select_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_select.Popup
            Dim currentTable As Table = Nothing
            Dim currentRow As TableRow = Nothing
            Dim currentCell As TableCell = Nothing

            ' table select popup
            currentTable = TextControl1.Tables.GetItem()

            If IsNothing(currentTable) = False Then
                currentRow = currentTable.Rows.GetItem()
                currentCell = currentTable.Cells.GetItem()
            End If


            mnu_table_select_table.Enabled = Not IsNothing(currentTable)
            mnu_table_select_row.Enabled = Not IsNothing(currentRow)
            mnu_table_select_cell.Enabled = Not IsNothing(currentCell)
        End Sub

        Private Sub mnu_table_prop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_prop.Click
            ' table properties
            TableSettings()
        End Sub

        Private Sub mnu_table_insert_column_left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_insert_column_left.Click
            TableInsertColumnLeft()
        End Sub

        Private Sub mnu_table_insert_column_right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_insert_column_right.Click
            TableInsertColumnRight()
        End Sub

        Private Sub mnu_table_insert_row_above_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_insert_row_above.Click
            TableInsertRowAbove()
        End Sub

        Private Sub mnu_table_insert_row_below_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_insert_row_below.Click
            TableInsertRowBelow()
        End Sub


        Private Sub mnu_table_delete_column_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_delete_column.Click
            TableDeleteColumn()
        End Sub

        Private Sub mnu_table_delete_rows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_delete_rows.Click
            TableDeleteRow()
        End Sub

        ''' <summary>
        ''' Enabled by mnu_table_delete_Popup only when a current table exists.
        ''' </summary>
        Private Sub mnu_table_delete_table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_delete_table.Click
            TextControl1.Tables.Remove()
        End Sub

        ''' <summary>
        ''' Before and After choose the side the split is made on; mnu_table_popup enables split
        ''' only when CanSplit is true.
        ''' </summary>
        Private Sub mnu_table_split_above_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_split_above.Click
            TextControl1.Tables.GetItem().Split(TXTextControl.TableAddPosition.Before)
        End Sub

        Private Sub mnu_table_split_below_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_split_below.Click
            TextControl1.Tables.GetItem().Split(TXTextControl.TableAddPosition.After)
        End Sub

        Private Sub mnu_table_select_table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_select_table.Click
            TextControl1.Tables.GetItem().Select()
        End Sub

        Private Sub mnu_table_select_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_select_row.Click
            ' Chained lookups are safe here because mnu_table_select_Popup enables this item only
            ' when both a table and a row exist.
            TextControl1.Tables.GetItem().Rows.GetItem().Select()
        End Sub

        Private Sub mnu_table_select_cell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_select_cell.Click
            TextControl1.Tables.GetItem().Cells.GetItem().Select()
        End Sub

        ''' <summary>
        ''' Toggles the shown grid lines; mnu_table_Popup reads the same property to set the check
        ''' mark.
        ''' </summary>
        Private Sub mnu_table_grid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_grid.Click
            TextControl1.Tables.GridLines = Not TextControl1.Tables.GridLines
        End Sub

        Private Sub mnu_format_character_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_character.Click
            ' character formatting
            TextControl1.FontDialog()
        End Sub

        Private Sub mnu_format_paragraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_paragraph.Click
            ' paragraph formatting
            TextControl1.ParagraphFormatDialog()
        End Sub

        Private Sub mnu_format_tabs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_tabs.Click
            ' tabs formatting
            TextControl1.TabDialog()
        End Sub

        Private Sub mnu_format_bullets_attr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_bullets_attr.Click
            ' bullets formatting
            TextControl1.ListFormatDialog()
        End Sub

        Private Sub mnu_format_styles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_styles.Click
            'style formatting
            TextControl1.FormattingStylesDialog()
        End Sub

        Private Sub mnu_format_hf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_hf.Click
            ' header/footer formatting
            HeaderFooterSettings()
        End Sub

        ''' <summary>
        ''' The colour is applied to the selection only on OK; Cancel leaves the text unchanged.
        ''' ColorDialog1 keeps the last colour chosen for the next use.
        ''' </summary>
        Private Sub mnu_format_textcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_textcolor.Click
            ' set font color
            If ColorDialog1.ShowDialog() = DialogResult.OK Then TextControl1.Selection.ForeColor = ColorDialog1.Color

        End Sub

        ''' <summary>
        ''' Shares ColorDialog1 with the text colour command, so it opens on whichever colour was
        ''' picked last.
        ''' </summary>
        Private Sub mnu_format_txbackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_txbackcolor.Click
            ' set background color
            If ColorDialog1.ShowDialog() = DialogResult.OK Then TextControl1.Selection.TextBackColor = ColorDialog1.Color

        End Sub

        Private Sub mnu_format_image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format_image.Click
            ' image properties
            TextControl1.ImageAttributesDialog()
        End Sub

        Private Sub mnu_table_insert_table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_table_insert_table.Click
            ' insert table
            TableInsert()
        End Sub

        Private Sub mnu_file_open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_open.Click
            Open()
        End Sub

        ''' <summary>
        ''' Exits the whole program. It may first ask to save unsaved changes, and it writes the XML
        ''' settings on every path except Cancel.
        ''' </summary>
        Private Sub mnu_file_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_exit.Click

            ' check if document is dirty, and ask if it should be saved
            Dim result As System.Windows.Forms.DialogResult
            ' The prompt appears only for a dirty document. Otherwise result keeps its default
            ' DialogResult.None, and neither branch below matches.
            If myFile.DocumentDirty Then

                result = MessageBox.Show("Do you want to save the changes?", _
                 "TX Template Designer", _
                 MessageBoxButtons.YesNoCancel, _
                 MessageBoxIcon.Question, _
                 MessageBoxDefaultButton.Button1)
            End If
            ' Yes saves, Cancel aborts the exit, and No or no prompt falls through to exit without
            ' saving.
            If result = Windows.Forms.DialogResult.Yes Then
                myFile.FileSave()
            ElseIf result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' Runs before End, because End stops the process at once and no later code would run.
            myFile.setXMLSettings()
            End
        End Sub

        Private Sub mnu_file_page_setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_page_setup.Click
            ' page setup
            Me.PageSetup()
        End Sub

        Private Sub mnu_file_print_preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_print_preview.Click
            PrintPreview()
        End Sub

        Private Sub mnu_edit_cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_cut.Click
            Cut()
        End Sub

        Private Sub mnu_edit_undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_undo.Click
            ' undo
            Undo()
        End Sub

        Private Sub mnu_edit_redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_redo.Click
            ' redo
            Redo()
        End Sub

        Private Sub mnu_edit_copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_copy.Click
            ' copy
            Copy()
        End Sub

        Private Sub mnu_edit_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_delete.Click
            Delete()
        End Sub

        Private Sub mnu_edit_paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_paste.Click
            ' paste
            Paste()
        End Sub

        Private Sub mnu_edit_find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_find.Click
            Find()
        End Sub

        Private Sub mnu_edit_replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_replace.Click
            Replace()
        End Sub

        Private Sub mnu_insert_image_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_insert_image.Click
            ' insert image
            ImageInsert()
        End Sub

        ''' <summary>
        ''' Character 12 is the form feed. Assigning it to Selection.Text replaces any selected text
        ''' with the break.
        ''' </summary>
        Private Sub mnu_insert_page_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_insert_page.Click
            ' insert page break
            TextControl1.Selection.Text = Chr(12)
        End Sub

        Private Sub mnu_edit_select_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit_select.Click
            ' select all
            TextControl1.SelectAll()
        End Sub

        ''' <summary>
        ''' The image item is enabled only when an image is at the input position. The header/footer
        ''' item is enabled when a default header or a footer exists.
        ''' </summary>
        Private Sub mnu_format_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_format.Popup
            ' format menu
            mnu_format_image.Enabled = Not IsNothing(TextControl1.Images.GetItem())

            ' Any exception from the header/footer lookups is swallowed, and mnu_format_hf keeps
            ' the Enabled value it had before.
            Try
                ' Or evaluates both lookups, not just the first.
                mnu_format_hf.Enabled = Not IsNothing(TextControl1.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank)) Or _
                                    Not IsNothing(TextControl1.HeadersAndFooters.GetItem(HeaderFooterType.Footer))

            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Cut is gated by CanCopy, the same as Copy. The undo and redo captions are rebuilt on
        ''' every opening to name the next action.
        ''' </summary>
        Private Sub mnu_edit_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_edit.Popup
            ' edit menu
            mnu_edit_undo.Enabled = TextControl1.CanUndo
            mnu_edit_redo.Enabled = TextControl1.CanRedo

            mnu_edit_cut.Enabled = TextControl1.CanCopy
            mnu_edit_copy.Enabled = TextControl1.CanCopy
            mnu_edit_paste.Enabled = TextControl1.CanPaste

            mnu_edit_undo.Text = "Undo " & TextControl1.UndoActionName
            mnu_edit_redo.Text = "Redo " & TextControl1.RedoActionName
        End Sub

        ''' <summary>
        ''' Creates the header/footer sections only when the document has none, so repeated use adds
        ''' nothing. It sets the first-page/even-odd style and puts the cursor into a header.
        ''' </summary>
        Private Sub mnu_insert_hf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_insert_hf.Click
            ' insert HF
            Try
                If TextControl1.HeadersAndFooters.Count = 0 Then
                    TextControl1.HeadersAndFooters.Add(15)
                End If

                ' Runs on every click, even when sections already exist, so the style is always
                ' reset to FirstPageEvenOdd.
                TextControl1.HeadersAndFooters.Styles = HeaderFooterStyles.FirstPageEvenOdd

                ' activate first page header or header
                Dim headerFooter As HeaderFooter = _
                TextControl1.HeadersAndFooters.GetItem(HeaderFooterType.HeaderFirstPage)

                ' Falls back to the default header when no first-page header exists; if neither
                ' exists nothing is activated.
                If IsNothing(headerFooter) Then
                    headerFooter = _
                        TextControl1.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank)
                End If

                If IsNothing(headerFooter) = False Then
                    headerFooter.Activate()
                End If
            Catch ex As Exception
                ' Any failure while adding or activating is reported to the user with the
                ' exception's message, not raised.
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Save is enabled exactly when myFile reports unsaved changes.
        ''' </summary>
        Private Sub mnu_file_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file.Popup
            ' file menu
            If myFile.DocumentDirty = False Then
                mnu_file_save.Enabled = False
            Else
                mnu_file_save.Enabled = True
            End If
        End Sub

        Private Sub mnu_file_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_new.Click
            Clear()
        End Sub

        ''' <summary>
        ''' Resets the database and field panels to their empty state. The field tree keeps one root
        ''' node named after the document, and the field list keeps one "BLANK FIELD" entry.
        ''' </summary>
        Public Sub ClearContents()
            DatabaseTables.Items.Clear()
            alDatabases.Clear()
            ComboBox1.Items.Clear()
            ComboBox1.Text = ""
            ' The list is cleared before the placeholder is added, so "BLANK FIELD" is always its
            ' only and first item.
            ListDatabaseFields.Items.Clear()
            ListDatabaseFields.Items.Add("BLANK FIELD")

            tvFields.Nodes.Clear()
            ' The new root is node 0, so the two image index lines below refer to it.
            tvFields.Nodes.Add(myFile.DocumentFileNameSplit)
            tvFields.Nodes.Item(0).ImageIndex = 2
            ' Using index 2 for both the normal and selected image keeps the root's icon the same
            ' when it is clicked.
            tvFields.Nodes.Item(0).SelectedImageIndex = 2
            ' Clears the property grid so it no longer shows an object from the previous contents.
            pgFields.SelectedObject = Nothing

        End Sub

    End Class
End Namespace
