' Keeps the enabled state of buttons on two toolbars in step with the text control and the file
' state, and routes toolbar clicks to methods on the main form. All public fields must be assigned
' before either public method runs, since both use them directly. Enabling picks buttons by their
' position in the Buttons collection, while click routing picks the action by each button's
' ImageIndex. Because of this, reordering buttons changes which ones get enabled, and changing a
' button's image changes what it does.
Namespace TXTemplateDesigner
Public Class ToolbarHandler

	Public MainFormToolbar As ToolBar
	Public SubFormToolbar As ToolBar
	Public FileHandler As FileHandler
	Public MainForm As Form1
	Public TextControl As TXTextControl.TextControl

	''' <summary>
	''' Switches positions 19 to 22 of the sub toolbar together as one group; these are collection
	''' positions, not image indexes.
	''' </summary>
	Sub HeaderFooterButtonEnable(ByVal Enable As Boolean)
		SubFormToolbar.Buttons(19).Enabled = Enable
		SubFormToolbar.Buttons(20).Enabled = Enable
		SubFormToolbar.Buttons(21).Enabled = Enable
		SubFormToolbar.Buttons(22).Enabled = Enable
	End Sub

	''' <summary>
	''' Recomputes every managed flag from the current state, so buttons reflect only the state at
	''' the last call.
	''' </summary>
	Public Sub EnableToolbarButtons()
		Dim mTable As TXTextControl.Table
		' The Nothing check further down handles the case where no current table is returned.
		mTable = TextControl.Tables.GetItem()

		' Main toolbar position 2 is enabled only while the document has unsaved changes.
		If FileHandler.DocumentDirty = True Then
			Me.MainFormToolbar.Buttons(2).Enabled = True
		Else
			Me.MainFormToolbar.Buttons(2).Enabled = False
		End If

		' A zero selection length means nothing is selected, so positions 0 and 2 turn off.
		If TextControl.Selection.Length <> 0 Then
			Me.SubFormToolbar.Buttons(0).Enabled = True
			Me.SubFormToolbar.Buttons(2).Enabled = True
		Else
			Me.SubFormToolbar.Buttons(0).Enabled = False
			Me.SubFormToolbar.Buttons(2).Enabled = False
		End If

		' An empty document disables position 4 whatever the selection is.
		If TextControl.Text = "" Then
			Me.SubFormToolbar.Buttons(4).Enabled = False
		Else
			Me.SubFormToolbar.Buttons(4).Enabled = True
		End If

		' These flags come straight from the control's own capability properties, so no local
		' logic decides them.
		Me.SubFormToolbar.Buttons(1).Enabled = TextControl.CanCopy
		Me.SubFormToolbar.Buttons(3).Enabled = TextControl.CanPaste
		Me.SubFormToolbar.Buttons(6).Enabled = TextControl.CanUndo
		Me.SubFormToolbar.Buttons(7).Enabled = TextControl.CanRedo
		' Position 9 depends only on whether a table can be added, independent of the current
		' table.
		Me.SubFormToolbar.Buttons(9).Enabled = TextControl.Tables.CanAdd

		' Without a current table, all table-edit positions (10 and 12 to 17) are disabled; with
		' one, Rows.CanAdd gates both 12 and 13 and Columns.CanAdd gates both 14 and 15.
		If Not mTable Is Nothing Then
			Me.SubFormToolbar.Buttons(10).Enabled = True
			Me.SubFormToolbar.Buttons(12).Enabled = mTable.Rows.CanAdd
			Me.SubFormToolbar.Buttons(13).Enabled = mTable.Rows.CanAdd
			Me.SubFormToolbar.Buttons(14).Enabled = mTable.Columns.CanAdd
			Me.SubFormToolbar.Buttons(15).Enabled = mTable.Columns.CanAdd
			Me.SubFormToolbar.Buttons(16).Enabled = mTable.Rows.CanRemove
			Me.SubFormToolbar.Buttons(17).Enabled = mTable.Columns.CanRemove
		Else
			Me.SubFormToolbar.Buttons(10).Enabled = False
			Me.SubFormToolbar.Buttons(12).Enabled = False
			Me.SubFormToolbar.Buttons(13).Enabled = False
			Me.SubFormToolbar.Buttons(14).Enabled = False
			Me.SubFormToolbar.Buttons(15).Enabled = False
			Me.SubFormToolbar.Buttons(16).Enabled = False
			Me.SubFormToolbar.Buttons(17).Enabled = False
		End If

	End Sub

	Public Sub ToolbarClickEventHandler(ByVal button As ToolBarButton, ByVal sender As ToolBar)

		' Any sender that is not the main toolbar is handled by the sub toolbar branch.
		If sender Is Me.MainFormToolbar Then

			' An ImageIndex with no matching case falls through and does nothing.
			Select Case button.ImageIndex

				Case 0
					Me.MainForm.Clear()

				Case 1
					Me.MainForm.Open()

				Case 2
					Me.MainForm.Save()

				Case 3
					Me.MainForm.PageSetup()

				Case 4
					Me.MainForm.PrintPreview()

				Case 5
					Me.MainForm.Print()

				Case 6
					Me.MainForm.addDatabase()

			End Select

		Else

			Select Case button.ImageIndex

				Case 0
					Me.MainForm.Copy()

				Case 1
					Me.MainForm.Cut()

				Case 2
					Me.MainForm.Delete()

				Case 3
					Me.MainForm.Find()

				Case 4
					Me.MainForm.Paste()

				Case 5
					Me.MainForm.Undo()

				Case 6
					Me.MainForm.Redo()

				Case 7
					Me.MainForm.TableInsert()

				Case 8
					Me.MainForm.TableInsertColumnRight()

				Case 9
					Me.MainForm.TableInsertColumnLeft()

				Case 10
					Me.MainForm.TableDeleteColumn()

				Case 11
					Me.MainForm.TableInsertRowBelow()

				Case 12
					Me.MainForm.TableInsertRowAbove()

				Case 13
					Me.MainForm.TableDeleteRow()

				Case 14
					Me.MainForm.TableSettings()

				' Case 18 sits before 15, but Select Case matches by value, so the order has no
				' effect.
				Case 18
					Me.MainForm.HeaderFooterSettings()

				Case 15
					Me.MainForm.SwitchBetweenHeaderAndFooter()

				Case 16
					Me.MainForm.GoToDefault()

				Case 17
					Me.MainForm.GoToFirstPage()

			End Select

		End If

	End Sub

End Class
End Namespace
