Imports Mono.Data.Sqlite
Imports TXTextControl
Imports TXTemplateDesigner

''' <summary>The VB designer's fields panel and database panel, through Form1.</summary>
Public Class PanelTests
    Implements IDisposable

    Private ReadOnly form As New Form1()
    Private ReadOnly tx As TextControl
    ''' <summary>
    ''' Each test gets its own temp folder, deleted with its contents in Dispose.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "vbpanel-" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub New()
        form.Show()
        Pump()
        tx = CType(GetMember(form, "TextControl1"), TextControl)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        Directory.Delete(folder, True)
    End Sub

    Private Function Control(Of T As Control)(ByVal name As String) As T
        Return CType(GetMember(form, name), T)
    End Function

    ''' <summary>Open... in the database panel, answered with the file.</summary>
    Private Sub OpenSource(ByVal file As String)
        Answer(FileName(file))
        ' Button3 opens a data source; the answer supplies the file to its open dialog.
        Control(Of Button)("Button3").PerformClick()
        Pump()
    End Sub

    Private Function Listed() As String()
        ' Items are turned into strings; the list always starts with "BLANK FIELD" ahead of the
        ' source's columns.
        Return Control(Of ListBox)("ListDatabaseFields").Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
    End Function

    Private Sub InsertColumn(ByVal column As String)
        ' Button2 inserts the column selected in the list as a field at the caret.
        Control(Of ListBox)("ListDatabaseFields").SelectedItem = column
        Control(Of Button)("Button2").PerformClick()
    End Sub

    <Fact>
    Public Sub Fields_grid_writes_editable_deleteable_and_show_activated()
        tx.TextFields.Add(New TextField("[City]"))
        ' Save As cancelled on the new template leaves its field selectable.
        Answer(Result(DialogResult.Cancel))
        Menu(form, "mnu_file_saveas")
        Dim fields As TreeView = Control(Of TreeView)("tvFields")
        fields.SelectedNode = fields.Nodes(0).Nodes(0)
        Dim grid As PropertyGrid = Control(Of PropertyGrid)("pgFields")
        Dim shown As Object = grid.SelectedObject
        ' Late binding lets the test set properties on the grid's object without naming its type.
        shown.Editable = False
        shown.Deletable = False
        shown.ShowActivated = True
        ' Setting properties in code raises no grid event, so the change handler is called
        ' directly to write the values back to the field.
        CallMember(form, "pgFields_PropertyValueChanged", grid, Nothing)
        Dim field As TextField = tx.TextFields.Cast(Of TextField)().Single()
        Assert.False(field.Editable)
        Assert.False(field.Deleteable)
        Assert.True(field.ShowActivated)

        ' A header's field is written to the header.
        Dim header As HeaderFooter = tx.HeadersAndFooters.GetItem(HeaderFooterType.HeaderBlank)
        header.TextFields.Add(New TextField("[Town]"))
        ' fillFields rebuilds the tree so the header's new field gets a node under a node named
        ' after the header type.
        CallMember(form, "fillFields")
        fields.SelectedNode = fields.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "HeaderBlank").Nodes(0)
        shown = grid.SelectedObject
        shown.Editable = False
        CallMember(form, "pgFields_PropertyValueChanged", grid, Nothing)
        Assert.False(header.TextFields.Cast(Of TextField)().Single().Editable)
    End Sub

    <Fact>
    Public Sub Xml_source_lists_its_columns_and_inserts_them_as_fields()
        Dim xml As String = Path.Combine(folder, "people.xml")
        ' One person with Name and City elements gives the two columns listed after "BLANK FIELD".
        IO.File.WriteAllText(xml, "<people><person><Name>Ann</Name><City>Oslo</City></person></people>")
        OpenSource(xml)
        Assert.EndsWith("people.xml", Control(Of ComboBox)("ComboBox1").Text)
        Assert.Equal(New String() {"BLANK FIELD", "Name", "City"}, Listed())

        InsertColumn("City")
        Dim field As TextField = tx.TextFields.Cast(Of TextField)().Single()
        Assert.Equal("City", field.Name)
        Assert.Equal("[City]", field.Text)
        Assert.Equal("[City]", tx.Text)
        Dim fields As TreeView = Control(Of TreeView)("tvFields")
        Assert.Equal("City", fields.Nodes(0).Nodes(0).Text)

        ' Double-click inserts too.
        Control(Of ListBox)("ListDatabaseFields").SelectedItem = "Name"
        CallMember(form, "ListDatabaseFields_DoubleClick", form, EventArgs.Empty)
        Assert.Equal(2, tx.TextFields.Count)
    End Sub

    <Fact>
    Public Sub Access_source_lists_tables_and_the_columns_of_the_chosen_one()
        Dim mdb As String = Path.Combine(folder, "shop.mdb")
        ' Two tables with two columns each are created in the file; opening it lists the tables by
        ' name and the first table's columns.
        Using c As New SqliteConnection("Data Source=" & mdb)
            c.Open()
            Using cmd As New SqliteCommand("CREATE TABLE Customers (ID INTEGER, Name TEXT); CREATE TABLE Orders (Number INTEGER, Total REAL)", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        OpenSource(mdb)
        Dim tables As ListBox = Control(Of ListBox)("DatabaseTables")
        Assert.Equal(New Object() {"Customers", "Orders"}, tables.Items.Cast(Of Object)().ToArray())
        Assert.Equal(New String() {"BLANK FIELD", "ID", "Name"}, Listed())
        tables.SelectedIndex = 1
        ' Choosing Orders relists the columns from that table.
        Assert.Equal(New String() {"BLANK FIELD", "Number", "Total"}, Listed())
        ' The database file is closed once its tables are listed.
        Assert.False(IsOpen(mdb))

        ' A source that fails to open changes nothing.
        Dim broken As String = Path.Combine(folder, "broken.mdb")
        ' A file that is not a database fails the connection's check query on open, so the
        ' previous table's columns stay listed.
        IO.File.WriteAllText(broken, "not a database")
        OpenSource(broken)
        Assert.Equal(New String() {"BLANK FIELD", "Number", "Total"}, Listed())
    End Sub

    <Fact>
    Public Sub Fields_tree_selects_edits_and_deletes_fields_whose_ids_survive_save()
        Dim xml As String = Path.Combine(folder, "people.xml")
        IO.File.WriteAllText(xml, "<people><person><Name>Ann</Name></person></people>")
        OpenSource(xml)
        InsertColumn("Name")
        Dim fields As TreeView = Control(Of TreeView)("tvFields")
        fields.SelectedNode = fields.Nodes(0).Nodes(0)
        Dim grid As PropertyGrid = Control(Of PropertyGrid)("pgFields")
        Dim edited As tmpField = CType(grid.SelectedObject, tmpField)
        Assert.Equal("Name", edited.Name)
        edited.Name = "FullName"
        ' Changing the field's text to angle brackets shows the new text is written into the
        ' document as well as the name.
        edited.Text = "<FullName>"
        CallMember(form, "pgFields_PropertyValueChanged", grid, Nothing)
        Dim field As TextField = tx.TextFields.Cast(Of TextField)().Single()
        Assert.Equal("FullName", field.Name)
        Assert.Equal("<FullName>", tx.Text)
        Assert.Equal("FullName", fields.Nodes(0).Nodes(0).Text)

        ' The tree follows the caret into the field.
        fields.SelectedNode = fields.Nodes(0)
        tx.Select(field.Start, 0)
        Assert.Same(fields.Nodes(0).Nodes(0), fields.SelectedNode)

        Dim file As String = Path.Combine(folder, "t.txd")
        Answer(FileName(file))
        Menu(form, "mnu_file_saveas")
        ' The ID is read before reopening so the reopened field can be compared with it.
        Dim id As Integer = field.ID
        ' The flag is cleared so Open asks no save question before the file dialog.
        FileHandler(form).DocumentDirty = False
        Answer(FileName(file))
        Menu(form, "mnu_file_open")
        Assert.Equal(id, tx.TextFields.Cast(Of TextField)().Single().ID)

        ' Add Database cancelled after the template was opened adds no source.
        Answer(Result(DialogResult.Cancel))
        Control(Of Button)("Button3").PerformClick()
        ' The reopened template has no sources, and the cancelled dialog adds none to the combo
        ' box.
        Assert.Empty(Control(Of ComboBox)("ComboBox1").Items.Cast(Of Object)())

        fields.SelectedNode = fields.Nodes(0).Nodes(0)
        ' Button1 deletes the field selected in the tree, from the document and from the tree.
        Control(Of Button)("Button1").PerformClick()
        Assert.Equal(0, tx.TextFields.Count)
        Assert.Empty(fields.Nodes(0).Nodes.Cast(Of TreeNode)())
    End Sub

    ''' <summary>Whether this process holds the file open.</summary>
    Private Shared Function IsOpen(ByVal file As String) As Boolean
        ' Each entry under /proc/<pid>/fd is a link to an open file; find with -lname prints the
        ' entries whose link target matches the path, so for process 1234 it searches
        ' /proc/1234/fd for a link to the database file.
        Dim run As Process = Process.Start(New ProcessStartInfo("find", "/proc/" & Process.GetCurrentProcess().Id & "/fd -lname """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim found As String = run.StandardOutput.ReadToEnd()
        run.WaitForExit()
        ' Any output means at least one descriptor of this process still points at the file.
        Return found <> ""
    End Function

    Private Shared Function FileHandler(ByVal form As Form1) As FileHandler
        Return CType(GetMember(form, "myFile"), FileHandler)
    End Function
End Class
