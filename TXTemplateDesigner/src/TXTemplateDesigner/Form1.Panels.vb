' Connects a text editor control to a file handler and a toolbar handler, lets the user attach XML
' or Access data sources whose column names become insertable text fields, and mirrors the fields
' of the main text and of every header and footer in the tvFields tree. fillFields rebuilds that
' tree and renumbers field IDs from 1, and each node's Tag holds the ID that selection, deletion
' and caret events use to find the field again. m_ActiveHeaderFooter is set and cleared by the
' HeaderFooterActivated and HeaderFooterDeactivated events, and it decides whether selections go
' through the main control or the active header or footer. New, Open, recent-file and Close ask to
' save first when myFile.DocumentDirty is set, which every Changed event raises.
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Imaging

Imports TXTextControl
Imports System.IO


Namespace TXTemplateDesigner
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler objects get their control, toolbars and dialogs before fillFields or the XML
    ''' settings use them, and DocumentDirty is reset after setup so the load does not count as an
    ''' unsaved change.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextControl1.ButtonBar = ButtonBar1
        TextControl1.RulerBar = RulerBar1
        TextControl1.StatusBar = StatusBar1

        Me.Text = "TX Template Designer - [new template]"

        myToolbarHandler.FileHandler = myFile
        myToolbarHandler.MainFormToolbar = tbMain
        myToolbarHandler.SubFormToolbar = tbSub
        myToolbarHandler.TextControl = TextControl1
        myToolbarHandler.MainForm = Me
        Me.TextControl1.ViewMode = TXTextControl.ViewMode.PageView

        'Headers and Footer
        Me.TextControl1.HeadersAndFooters.Add _
        (HeaderFooterType.HeaderBlank Or HeaderFooterType.Footer Or HeaderFooterType.HeaderFirstPage Or HeaderFooterType.FooterFirstPage)

        myFile.TextControl = TextControl1
        myFile.OpenDialog = OpenFileDialog1
        myFile.SaveDialog = SaveFileDialog1
        myFile.TemplateFormatName = "TX Template Designer"
        myFile.TemplateFormatSuffix = "*.txd"

        fillFields()


        myFile.DocumentDirty = False
        ' Settings are loaded before setDocumentNames because the recent-document list it reads
        ' comes from them.
        myFile.getXMLSettings()       'gets the default settings from XML file
        setDocumentNames()
    End Sub

    ''' <summary>
    ''' The first 13 File menu items are fixed, and everything after them is the recent list, which
    ''' is rebuilt here. Each entry is prefixed with a counter that starts at 0, and OnFileOpen
    ''' reads that prefix back as the index into recentDocuments.
    ''' </summary>
    Public Sub setDocumentNames()
        Dim i As Integer
        Dim j As Integer
        Dim mnuItem As MenuItem
        Dim docName As String

        'Remove the recent documents from the file menu
        If mnu_file.MenuItems.Count > 13 Then
            ' Each pass removes index 13 while the items behind it shift down, so Count - 13
            ' passes empty the tail.
            For j = 13 To mnu_file.MenuItems.Count - 1
                mnu_file.MenuItems.RemoveAt(13)
            Next
        End If

        'Add the recent documents to the file menu
        For Each docName In myFile.recentDocuments
            mnuItem = New MenuItem(docName, New EventHandler(AddressOf OnFileOpen))
            If docName.Length > 25 Then
                ' Str gives a leading space for non-negative numbers, which Trim drops. A
                ' 40-character path shows its first 5 characters, "...", then characters 15 to 39.
                mnuItem.Text = Str(i).Trim() & " " & docName.Substring(0, 5) & "..." & docName.Substring(docName.Length - 25)
            Else
                mnuItem.Text = Str(i).Trim() & " " & docName
            End If
            mnu_file.MenuItems.Add(mnuItem)
            i = i + 1
            ' Stopping once i reaches 8 keeps at most 8 entries, numbered 0 to 7, so the prefix is
            ' always one digit.
            If i = 8 Then Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' When the document is not dirty, mr keeps its default value, matches neither case and the
    ''' file opens without a prompt.
    ''' </summary>
    Private Sub OnFileOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnuItem As MenuItem = CType(sender, MenuItem)
        Dim mr As DialogResult

        If myFile.DocumentDirty = True Then
            mr = MessageBox.Show _
            ("Do you want to save the changes?", _
            "TX Template Designer", _
            MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button1)
        End If
        Select Case mr
            Case DialogResult.Yes
                myFile.FileSave()
            Case DialogResult.Cancel
                Exit Sub
        End Select

        'Open the recent document selected in the menu
        myFile.openFile(myFile.recentDocuments(Val(mnuItem.Text.Substring(0, 1))), TextControl1)
        ' The tree and the recent menu are rebuilt from the newly opened document.
        ClearContents()
        fillFields()
        setDocumentNames()
    End Sub

    ''' <summary>
    ''' Cancel keeps the form open and skips writing settings. In every other case the settings are
    ''' saved and End stops the application at once.
    ''' </summary>
    Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim mr As DialogResult

        If myFile.DocumentDirty = True Then
            mr = MessageBox.Show _
            ("Do you want to save the changes?", _
            "TX Template Designer", _
            MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button1)
        End If
        Select Case mr
            Case DialogResult.Yes
                myFile.FileSave()
            Case DialogResult.Cancel
                e.Cancel = True
                Exit Sub
        End Select
        myFile.setXMLSettings()     'writes SETTINGS.xml file
        End
    End Sub

    ''' <summary>
    ''' Paths that are already in alDatabases are ignored, and the comparison is an exact string
    ''' match. The combo box is rebuilt so that its indexes match alDatabases, and openDatabase
    ''' relies on that.
    ''' </summary>
    Sub addDatabase()
        OpenFileDialog1.Title = "Open Database"
        OpenFileDialog1.Filter = "XML files (*.xml)|*.xml|Access Database (*.mdb)|*.mdb"

        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        If OpenFileDialog1.FileName = "" Then Exit Sub

        If alDatabases.Contains(OpenFileDialog1.FileName) Then Exit Sub

        alDatabases.Add(OpenFileDialog1.FileName)
        ComboBox1.Items.Clear()


        Dim myString As String
        Dim mySplitString As String()

        For Each myString In alDatabases
            mySplitString = myString.Split("\"c)
            ' Only the part after the last backslash is shown, so "D:\x\orders.mdb" appears as
            ' "orders.mdb".
            ComboBox1.Items.Add(mySplitString(mySplitString.Length - 1))
        Next

        ' Changing the selection raises ComboBox1_SelectedIndexChanged, which opens the newly
        ' added source.
        ComboBox1.SelectedIndex = ComboBox1.Items.Count() - 1 'Select last item in the list.
        ' The dialog keeps the last FileName, so it is reset here.
        OpenFileDialog1.FileName = ""
    End Sub

    Private Sub ListDatabaseFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListDatabaseFields.DoubleClick
        insertField()
    End Sub

    ''' <summary>
    ''' The extension check is case-sensitive, so anything not ending in lowercase ".xml", including
    ''' ".mdb", takes the OLE DB branch.
    ''' </summary>
    Private Sub openDatabase()

        Dim ds As New DataSet()
        Dim db As String

        db = alDatabases(ComboBox1.SelectedIndex)

        If db.EndsWith(".xml") Then
            'Database is an XML file !!!
            lockedDatabase = True
            DatabaseTables.Items.Clear()
            lockedDatabase = False
            Label2.Enabled = False

            ds = New DataSet()

            'Load XML database 
            Try
                ' If the XML cannot be read, the field list is emptied and the table list stays
                ' empty.
                ds.ReadXml(db)
            Catch ex As Exception
                ListDatabaseFields.Items.Clear()
                Return
            End Try

            ListDatabaseFields.Items.Clear()
            ' "BLANK FIELD" is always the first entry and can be inserted like any column name.
            ListDatabaseFields.Items.Add("BLANK FIELD")

            'For Xml File !!!
            Dim col As DataColumn

            ' Only the first table of the XML data set supplies field names.
            For Each col In ds.Tables(0).Columns
                'Each fieldname from XML in the main window
                ListDatabaseFields.Items.Add(col.ColumnName)
            Next

        Else

            'It is a database !
            lockedDatabase = True
            ' lockedDatabase stays True while the table list is filled and its first item is
            ' selected, so no event-driven fill runs, and oleDBFillList is called explicitly
            ' afterwards.
            Label2.Enabled = True



            DatabaseTables.Items.Clear()

            Dim connectionstring As String
            connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & alDatabases(ComboBox1.SelectedIndex)

            Dim connection As New OleDbConnection(connectionstring)

            'Open connection
            Try
                connection.Open()
            Catch ex As Exception
                Return
            End Try

            ' Get a list of tables         
            Dim tblSchema As DataTable = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, _
                New Object() {Nothing, Nothing, Nothing, "TABLE"})
            Dim tblColumns As New DataTable("Table")
            ' A one-element array reused with AddRange adds one table name per matching row.
            Dim itemTable(0) As Object
            Dim col As New DataColumn("Col")
            Dim tblRows As DataRowCollection
            Dim tblRow As DataRow
            Dim index As Integer

            tblColumns.Columns.Add(col)
            tblRows = tblColumns.Rows

            'Add Database tables to the listbox
            For index = 0 To tblSchema.Rows.Count - 1
                tblRow = tblSchema.Rows(index)
                ' The schema query already limits rows to "TABLE"; each row is checked again
                ' before its name is added.
                If tblRow("TABLE_TYPE").ToString() = "TABLE" Then
                    itemTable(0) = tblRow("TABLE_NAME").ToString()
                    DatabaseTables.Items.AddRange(itemTable)
                End If
            Next
            connection.Close()

            ' Selecting the first table gives oleDBFillList a table to query.
            If DatabaseTables.SelectedIndex() < 0 Then
                DatabaseTables.SelectedIndex() = 0
            End If


            'Fill the Fields available
            oleDBFillList()

            lockedDatabase = False

        End If
    End Sub


    ''' <summary>
    ''' Fills ListDatabaseFields with the column names of the table selected in DatabaseTables.
    ''' There is no error handling here, so exceptions reach the caller.
    ''' </summary>
    Private Sub oleDBFillList()

        Dim connectionstring As String
        connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & alDatabases(ComboBox1.SelectedIndex)
        ' Any "]" in the table name is doubled so that the bracketed identifier stays intact: a
        ' table named A]B becomes [A]]B].
        Dim myDataAdapter As Object = New OleDbDataAdapter("SELECT * FROM [" & Convert.ToString(DatabaseTables.SelectedItem).Replace("]", "]]") & "]", connectionstring)

        Dim ds As Object = New DataSet()

        'Load the actual database and fill the dataset with table data
        myDataAdapter.Fill(ds)

        ListDatabaseFields.Items.Clear()
        ListDatabaseFields.Items.Add("BLANK FIELD")

        Dim col As DataColumn

        For Each col In ds.Tables(0).Columns
            'Each fieldname from Database in the main window
            ListDatabaseFields.Items.Add(col.ColumnName)
        Next


    End Sub


    Private Sub DatabaseTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatabaseTables.SelectedIndexChanged
        ' Skipped while openDatabase is repopulating the table list.
        If lockedDatabase <> True Then
            oleDBFillList()
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        openDatabase()
    End Sub

    ''' <summary>
    ''' Nothing happens without a selected list item. Otherwise a locked field is created whose name
    ''' is the column name and whose visible text is the name in brackets.
    ''' </summary>
    Private Sub insertField()
        Dim tf As TextField
        If ListDatabaseFields.SelectedItem Is Nothing Then Exit Sub

        'Inserts a new TextField at the end of the document
        tf = New TextField()
        tf.Name = ListDatabaseFields.SelectedItem
        tf.Text = "[" + ListDatabaseFields.SelectedItem + "]"
        tf.DoubledInputPosition = True
        tf.ShowActivated = True
        tf.Editable = False
        TextControl1.TextFields.Add(tf)

        ' tf.Start is 1-based and Selection.Start is 0-based, so the caret lands just after the
        ' field. For a field at Start 10 with length 7, Selection.Start becomes 16.
        TextControl1.Selection.Start = tf.Start - 1 + tf.Length
        TextControl1.Focus()

        ' The tree is rebuilt so that the new field gets an ID and a node.
        fillFields()

    End Sub


    ''' <summary>
    ''' Looks up the ID from the selected node's Tag in the main text first, then in each header and
    ''' footer, and removes only the first field found. Any exception, such as one caused by having
    ''' no selected node, is swallowed and nothing is removed.
    ''' </summary>
    Private Sub deleteField()
        Dim tf As TextField
        Dim hf As HeaderFooter

        Try
            If TextControl1.TextFields.GetItem(CType(tvFields.SelectedNode().Tag, Integer)) IsNot Nothing Then

                TextControl1.TextFields.Remove(TextControl1.TextFields.GetItem(CType(tvFields.SelectedNode().Tag, Integer)))

                ' The root node is selected before the rebuild, which clears the property grid
                ' through tvFields_AfterSelect.
                tvFields.SelectedNode = tvFields.Nodes.Item(0)

                'Fields in der TreeView neu füllen
                fillFields()

            Else

                Dim myEnum As HeaderFooterCollection.HeaderFooterEnumerator
                myEnum = TextControl1.HeadersAndFooters.GetEnumerator()

                While myEnum.MoveNext()
                    hf = CType(myEnum.Current(), HeaderFooter)

                    tf = hf.TextFields.GetItem(CType(tvFields.SelectedNode().Tag, Integer))
                    If tf Is Nothing = False Then
                        hf.TextFields.Remove(tf)

                        tvFields.SelectedNode = tvFields.Nodes.Item(0)

                        'Fields in der TreeView neu füllen
                        fillFields()
                        Exit While
                    End If
                End While
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the active header or footer, deactivates it, rebuilds the tree and reactivates it. IDs
    ''' are renumbered from 1 across the main text and then each header and footer in enumeration
    ''' order, so each ID is unique and matches its node's Tag. Tags from earlier rebuilds are no
    ''' longer valid.
    ''' </summary>
    Private Sub fillFields()

        'First save the active headerfooter to activate it again after refreshing the treeview
        Dim ht As HeaderFooterType
        Dim firstnode As System.Windows.Forms.TreeNode
        Dim subnode As System.Windows.Forms.TreeNode
        Dim mf As TextField
        Dim myEnum As TextFieldCollectionBase.TextFieldEnumerator
        Dim textField As TextField
        Dim myEnum2 As HeaderFooterCollection.HeaderFooterEnumerator
        Dim teilMenuItem As System.Windows.Forms.TreeNode
        Dim myHF As HeaderFooter
        Dim i As Integer = 1

        Try
            ' With no active header or footer this throws and ht keeps its default value. The
            ' reactivation at the end has its own Try around it.
            ht = m_ActiveHeaderFooter.Type
        Catch ex2 As Exception
        End Try

        tvFields.Nodes.Clear()
        tvFields.Nodes.Add("Main: " + myFile.DocumentFileNameSplit)
        tvFields.Nodes(0).ImageIndex = 2
        tvFields.Nodes(0).SelectedImageIndex = 2

        'Make sure an active header / footer will be deactivated when going into the main part.
        Try
            m_ActiveHeaderFooter.Deactivate()
        Catch ex As Exception
        End Try


        myEnum = TextControl1.TextFields.GetEnumerator()
        While myEnum.MoveNext()
            mf = CType(myEnum.Current(), TextField)
            mf.ID = i
            i = i + 1
            firstnode = New System.Windows.Forms.TreeNode
            firstnode.Text = mf.Name
            firstnode.Tag = mf.ID
            tvFields.Nodes(0).Nodes.Add(firstnode)
            ' Image 0 marks fields that are not editable or not deletable, image 1 marks all
            ' others, image 2 is the main root and image 4 is a header or footer root.
            If Not mf.Editable Or Not mf.Deleteable Then
                tvFields.Nodes(0).LastNode().ImageIndex = 0

            Else
                tvFields.Nodes(0).LastNode().ImageIndex = 1
            End If

        End While

        myEnum2 = TextControl1.HeadersAndFooters.GetEnumerator()
        While myEnum2.MoveNext()
            myHF = CType(myEnum2.Current(), HeaderFooter)
            ' Each header or footer gets a top-level node even if it has no fields, and that node
            ' is addressed through its Index.
            teilMenuItem = tvFields.Nodes.Add(myHF.Type.ToString())
            tvFields.Nodes(teilMenuItem.Index).ImageIndex = 4
            tvFields.Nodes(teilMenuItem.Index).SelectedImageIndex = 4

            myEnum = myHF.TextFields.GetEnumerator()
            While myEnum.MoveNext()
                textField = CType(myEnum.Current(), TextField)
                textField.ID = i
                i = i + 1
                subnode = New System.Windows.Forms.TreeNode
                subnode.Text = textField.Name
                subnode.Tag = textField.ID
                tvFields.Nodes(teilMenuItem.Index).Nodes.Add(subnode)
            End While
        End While

        'Activate the headerfooter lost before refreshing the treeview
        Try
            TextControl1.HeadersAndFooters.GetItem(ht).Activate()
        Catch ex As Exception
        End Try


        tvFields.ExpandAll()
    End Sub

    ''' <summary>
    ''' Iterating tvFields.Nodes yields only top-level nodes, whose Parent is Nothing, so the result
    ''' equals the root count. The untyped counter starts as Nothing, which += 1 treats as 0.
    ''' </summary>
    Private Function getParentNodes()
        'Function determines how many ParentNodes exist in the Treeview 
        Dim myNode As System.Windows.Forms.TreeNode
        Dim parentNodes

        For Each myNode In tvFields.Nodes
            If myNode.Parent Is Nothing Then
                parentNodes += 1
            End If
        Next
        getParentNodes = parentNodes

    End Function


    ''' <summary>
    ''' Looks up the field with the edited object's ID in the main text and then in the active
    ''' header or footer, copies every grid property back to it, then applies the colours by
    ''' selecting the field's text and collapsing the selection again.
    ''' </summary>
    Private Sub pgFields_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles pgFields.PropertyValueChanged
        Dim tf As TextField

        tf = TextControl1.TextFields.GetItem(myField.ID)
        ' A header or footer field is in the part that tvFields_AfterSelect activated.
        If tf Is Nothing Then tf = m_ActiveHeaderFooter.TextFields.GetItem(myField.ID)
        tf.ID = myField.ID
        tf.Name = myField.Name
        tf.Text = myField.Text
        tf.Editable = myField.Editable
        tf.Deleteable = myField.Deletable
        tf.ShowActivated = myField.ShowActivated
        tf.DoubledInputPosition = True

        If m_ActiveHeaderFooter Is Nothing Then
            ' Start minus 1 turns the field's 1-based start into the 0-based selection start.
            TextControl1.Select(tf.Start - 1, tf.Length)
            TextControl1.Selection.ForeColor = myField.Color
            TextControl1.Selection.TextBackColor = myField.BackColor
            TextControl1.Selection.Length = 0
        Else
            m_ActiveHeaderFooter.Selection.Start = tf.Start - 1
            m_ActiveHeaderFooter.Selection.Length = tf.Length
            m_ActiveHeaderFooter.Selection.ForeColor = myField.Color
            m_ActiveHeaderFooter.Selection.TextBackColor = myField.BackColor
            m_ActiveHeaderFooter.Selection.Length = 0
        End If

        ' The rebuild shows a changed name in the tree and renumbers the IDs.
        fillFields()
    End Sub

    ''' <summary>
    ''' Top-level nodes, meaning the main root and the header and footer roots, clear the grid and
    ''' disable the remove button. For a field node, every header and footer is deactivated, then
    ''' the field is looked up by Tag in the main text and then in each header and footer.
    ''' Activating the one that holds it raises HeaderFooterActivated, which sets
    ''' m_ActiveHeaderFooter and chooses the branch below.
    ''' </summary>
    Private Sub tvFields_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFields.AfterSelect
        Dim tf As TextField
        Dim myEnum2 As HeaderFooterCollection.HeaderFooterEnumerator
        Dim myHF As HeaderFooter

        'if the first node has been selected then disable the remove button.
        If e.Node.Parent Is Nothing Then
            pgFields.SelectedObject = Nothing
            pgFields.HelpBackColor = System.Drawing.Color.FromKnownColor(KnownColor.Control)
            Button1.Enabled = False
            Exit Sub
        Else
            Button1.Enabled = True
        End If

        'get textfield

        'Make sure an active header / footer will be deactivated. to avoid problems while deactivating while textfield from header is shown
        Try
            Dim myEnum As HeaderFooterCollection.HeaderFooterEnumerator
            myEnum = TextControl1.HeadersAndFooters.GetEnumerator()
            While myEnum.MoveNext()
                myHF = CType(myEnum.Current(), HeaderFooter)
                myHF.Deactivate()
            End While
        Catch ex As Exception
        End Try

        tf = TextControl1.TextFields.GetItem(e.Node.Tag)

        If tf Is Nothing Then
            myEnum2 = TextControl1.HeadersAndFooters.GetEnumerator()

            While myEnum2.MoveNext()
                myHF = CType(myEnum2.Current(), HeaderFooter)
                tf = myHF.TextFields.GetItem(e.Node.Tag)
                If Not tf Is Nothing Then
                    myHF.Activate()
                    Exit While
                End If
            End While
        End If

        ' The field's properties are copied into myField, the object the property grid edits and
        ' pgFields_PropertyValueChanged writes back.
        myField.ID = tf.ID
        myField.Name = tf.Name
        myField.Text = tf.Text
        myField.Editable = tf.Editable
        myField.Deletable = tf.Deleteable
        myField.ShowActivated = tf.ShowActivated

        curField = tf.ID

        'Mark field in code
        TextControl1.Selection.Length = 0

        If m_ActiveHeaderFooter Is Nothing Then
            ' The caret is placed inside the field so that its colours can be read from the
            ' selection.
            TextControl1.InputPosition = New InputPosition(tf.Start, TextFieldPosition.InsideTextField)
            myField.Color = TextControl1.Selection.ForeColor
            myField.BackColor = TextControl1.Selection.TextBackColor
        Else
            ' The field's text is selected in the header or footer, and the colours are read from
            ' that selection.
            m_ActiveHeaderFooter.Selection.Start = tf.Start - 1
            m_ActiveHeaderFooter.Selection.Length = tf.Length
            myField.Color = m_ActiveHeaderFooter.Selection.ForeColor
            myField.BackColor = m_ActiveHeaderFooter.Selection.TextBackColor
        End If


        'bind property object
        pgFields.SelectedObject = myField
        ' The help area's colour changes to show that a field is bound.
        pgFields.HelpBackColor = System.Drawing.Color.FromKnownColor(KnownColor.ActiveCaption)

    End Sub

    ''' <summary>
    ''' When GetItem() without an ID returns Nothing, the root node is selected, which clears the
    ''' property grid through tvFields_AfterSelect.
    ''' </summary>
    Private Sub TextControl1_TextFieldLeft(ByVal sender As System.Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldLeft

        Dim t As TextField


        t = TextControl1.TextFields.GetItem()
        Try
            If t Is Nothing Then
                tvFields.SelectedNode = tvFields.Nodes.Item(0)
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub TextControl1_InputPositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.InputPositionChanged
        ' Toolbar button states are recomputed on every caret move.
        myToolbarHandler.EnableToolbarButtons()
    End Sub

    Private Sub TextControl1_ImageRightClicked(ByVal sender As System.Object, ByVal e As TXTextControl.ImageEventArgs) Handles TextControl1.ImageRightClicked
        ' The cursor's screen position is converted to form coordinates for the context menu.
        ContextMenu1.Show(Me, Me.PointToClient(System.Windows.Forms.Cursor.Position))
    End Sub


    Private Sub TextControl1_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.Changed
        ' Any edit marks the document as unsaved, which drives the save prompts.
        myFile.DocumentDirty = True
    End Sub

    ''' <summary>
    ''' Searches the children of each top-level node for a Tag equal to the entered field's ID.
    ''' Selecting that node raises tvFields_AfterSelect, which loads the field into the grid.
    ''' </summary>
    Private Sub TextControl1_TextFieldEntered(ByVal sender As System.Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldEntered
        Dim myInt As Integer
        Dim myNode As System.Windows.Forms.TreeNode

        For myInt = 0 To getParentNodes() - 1
            For Each myNode In tvFields.Nodes.Item(myInt).Nodes
                If myNode.Tag = e.TextField.ID Then
                    tvFields.SelectedNode = tvFields.Nodes.Item(myInt).Nodes.Item(myNode.Index)
                    Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creating, changing or deleting a field rebuilds the tree so that IDs and Tags stay in step.
    ''' </summary>
    Private Sub TextControl1_TextFieldCreated(ByVal sender As System.Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldCreated
        fillFields()
    End Sub

    Private Sub TextControl1_TextFieldChanged(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldChanged
        fillFields()
    End Sub

    Private Sub TextControl1_TextFieldDeleted(ByVal sender As Object, ByVal e As TXTextControl.TextFieldEventArgs) Handles TextControl1.TextFieldDeleted
        fillFields()
    End Sub

    Private Sub TextControl1_HeaderFooterActivated(ByVal sender As Object, ByVal e As TXTextControl.HeaderFooterEventArgs) Handles TextControl1.HeaderFooterActivated
        myToolbarHandler.HeaderFooterButtonEnable(True)
        ' This is the only place m_ActiveHeaderFooter is set to a header or footer, and the next
        ' handler clears it.
        m_ActiveHeaderFooter = e.HeaderFooter
    End Sub

    Private Sub TextControl1_HeaderFooterDeactivated(ByVal sender As Object, ByVal e As TXTextControl.HeaderFooterEventArgs) Handles TextControl1.HeaderFooterDeactivated
        myToolbarHandler.HeaderFooterButtonEnable(False)
        m_ActiveHeaderFooter = Nothing
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        addDatabase()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        insertField()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        deleteField()
    End Sub



    Private Sub tbMain_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMain.ButtonClick
        ' Both toolbars share one handler, which is given the toolbar that raised the click.
        myToolbarHandler.ToolbarClickEventHandler(e.Button, CType(sender, ToolBar))
    End Sub

    Private Sub tbSub_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbSub.ButtonClick
        myToolbarHandler.ToolbarClickEventHandler(e.Button, CType(sender, ToolBar))
    End Sub

    Private Sub mnu_file_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_save.Click
        Save()
    End Sub
    Private Sub mnu_file_saveas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_file_saveas.Click
        SaveAs()
    End Sub


    'In this form only interface members...
#Region " Program specific Interface"

    ''' <summary>
    ''' Uses the same save prompt as Open. When the document is not dirty, mr is left at its default
    ''' and the clear goes ahead.
    ''' </summary>
    Public Sub Clear()
        Dim mr As DialogResult

        If myFile.DocumentDirty = True Then
            mr = MessageBox.Show _
            ("Do you want to save the changes?", _
            "TX Template Designer", _
            MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button1)
        End If
        Select Case mr
            Case DialogResult.Yes
                myFile.FileSave()
            Case DialogResult.Cancel
                Exit Sub
        End Select

        myFile.Clear()
        ClearContents()
        fillFields()
        Me.Text = "TX Template Designer - [new template]"

    End Sub
    Public Sub Open()
        Dim mr As DialogResult
        If myFile.DocumentDirty = True Then
            mr = MessageBox.Show _
            ("Do you want to save the changes?", _
            "TX Template Designer", _
            MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Question, _
            MessageBoxDefaultButton.Button1)
        End If
        Select Case mr
            Case DialogResult.Yes
                myFile.FileSave()
            Case DialogResult.Cancel
                Exit Sub
        End Select

        'Call open routine
        myFile.openFile(OpenFileDialog1, TextControl1)
        ClearContents()
        fillFields()
        setDocumentNames()

    End Sub

    ''' <summary>
    ''' Main-text field IDs are zeroed before saving and renumbered by fillFields afterwards. Any
    ''' exception is shown in a message box.
    ''' </summary>
    Public Sub SaveAs()
        Try

            'if a new template should be saved in a existing directory, all existing
            'template field ids will be deleted.
            deleteFieldIDs()
            myFile.FileSaveAs()
            ' This reads as (DocumentFileName = "") = False, meaning a name was chosen. The name
            ' stays empty when the dialog was cancelled; the fields then get their IDs back.
            If myFile.DocumentFileName = "" = False Then
                Me.Text = "TX Template Designer - " & myFile.DocumentFileName
                fillFields()
                setDocumentNames()
            Else
                fillFields()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Only main-text fields are reset. Fields in headers and footers keep their IDs.
    ''' </summary>
    Sub deleteFieldIDs()
        'deletes all textfields IDs
        Dim tf As TextField
        Dim myEnum As TextFieldCollectionBase.TextFieldEnumerator
        myEnum = TextControl1.TextFields.GetEnumerator()
        While myEnum.MoveNext()
            tf = CType(myEnum.Current(), TextField)
            tf.ID = 0
        End While
    End Sub

    ''' <summary>
    ''' Works like SaveAs but does not update the window title and has no exception handling.
    ''' </summary>
    Public Sub Save()
        deleteFieldIDs()
        myFile.FileSave()
        fillFields()
        setDocumentNames()
    End Sub

    Public Sub PageSetup()
        ' show the page setup dialog
        Dim fPrint As New PageSetup()
        fPrint.ShowDialog(TextControl1)
    End Sub
    Public Sub Print()
        TextControl1.Print("TX Template Designer Document")
    End Sub
    Public Sub PrintPreview()
        TextControl1.PrintPreview("TX Template Designer Document")
    End Sub

    Public Sub Cut()
        TextControl1.Cut()
    End Sub
    Public Sub Copy()
        TextControl1.Copy()
    End Sub
    Public Sub Paste()
        TextControl1.Paste()
    End Sub
    Public Sub Delete()
        ' Replacing the selection with an empty string removes the selected text.
        TextControl1.Selection.Text = ""
    End Sub
    Public Sub Find()
        TextControl1.Find()
    End Sub
    Public Sub Replace()
        TextControl1.Replace()
    End Sub
    Public Sub Undo()
        TextControl1.Undo()
    End Sub
#End Region
End Class
End Namespace
