' Tracks the document shown in a TX Text Control editor and handles clearing, opening and saving
' it. It also keeps the template format settings and the recent-file list, stored in settings.tds
' beside the executable. The TextControl property must be set before Clear, FileSave or
' FileSaveAs, and SaveDialog before FileSaveAs, because these use the fields directly. A
' successful open or save records the full path, its last path segment and the stream type, clears
' the dirty flag, and puts the path at the front of recentDocuments. getXMLSettings fills the
' format name, suffix and list, and setXMLSettings writes them back.
Imports System
Imports System.IO
Imports System.Xml
Namespace TXTemplateDesigner
Public Class FileHandler


  ' document data
  Private m_DocumentFileName As String = ""
  ''' <summary>
  ''' Last backslash-separated segment of the document path, e.g. "C:\docs\letter.tx" gives
  ''' "letter.tx"; it is set together with the file name after each open or save.
  ''' </summary>
  Public DocumentFileNameSplit As String = ""
  ''' <summary>
  ''' Format FileSave uses to write back to the same file; it comes from the settings object after a
  ''' load or save, not from the extension check.
  ''' </summary>
  Private m_DocumentStreamType As TXTextControl.StreamType
  Private m_DocumentDirty As Boolean = False

  ' document control
  Private m_TextControl As TXTextControl.TextControl

  Public SaveDialog As SaveFileDialog
  Public OpenDialog As OpenFileDialog

  Public TemplateFormatName As String
  Public TemplateFormatSuffix As String

  ''' <summary>
  ''' Most recent first, with no duplicates when added through addDocument; setXMLSettings persists
  ''' only the first eight.
  ''' </summary>
  Public recentDocuments As ArrayList = New ArrayList()

  Public WriteOnly Property TextControl() As TXTextControl.TextControl
    Set(ByVal Value As TXTextControl.TextControl)
      m_TextControl = Value
    End Set
  End Property

  Sub  Clear()
    m_DocumentFileName = ""
    m_DocumentDirty = False
    DocumentFileNameSplit = ""
    m_DocumentStreamType = 0

    Dim header_footer As TXTextControl.HeaderFooter

    ' Headers and footers are deactivated before removal, and any exception while walking them is
    ' ignored.
    Try
      For Each header_footer In m_TextControl.HeadersAndFooters
        header_footer.Deactivate()
      Next
    Catch ex As Exception
      ' no header footer available
    End Try

    ' The same value 15 is removed before the reset and added again after it, so the emptied
    ' document gets its headers and footers back.
    m_TextControl.HeadersAndFooters.Remove(15)
    m_TextControl.ResetContents()
    m_TextControl.HeadersAndFooters.Add(15)
  End Sub

  Public Property DocumentFileName() As String
    Get
      Return m_DocumentFileName
    End Get
    Set(ByVal Value As String)
      m_DocumentFileName = Value
    End Set
  End Property

  Public Property DocumentDirty() As Boolean
    Get
      Return m_DocumentDirty
    End Get
    Set(ByVal Value As Boolean)
      m_DocumentDirty = Value
    End Set
  End Property


  Public Sub  FileSave()
    Dim save_settings As New TXTextControl.SaveSettings
    save_settings.PageMargins = m_TextControl.PageMargins
    save_settings.PageSize = m_TextControl.PageSize

    ' With no file name yet, the save becomes a Save As, which records the new name and stream
    ' type itself from its own settings object.
    If Not DocumentFileName = "" Then
      ' save the document dependent on the current stream type
      m_TextControl.Save(DocumentFileName, m_DocumentStreamType, save_settings)
    Else
      ' ask the user for a file name
      FileSaveAs()
    End If

    ' Only a save that reports a written file updates the tracked state and clears the dirty flag.
    If Not save_settings.SavedFile = "" Then
      ' get the new filename and stream type
      m_DocumentFileName = save_settings.SavedFile
      DocumentFileNameSplit = m_DocumentFileName.Split("\")(m_DocumentFileName.Split("\").Length - 1)
      m_DocumentStreamType = save_settings.SavedStreamType
      m_DocumentDirty = False
    End If
  End Sub

  Public Sub  FileSaveAs()

    Dim save_settings As New TXTextControl.SaveSettings
    save_settings.PageMargins = m_TextControl.PageMargins
    save_settings.PageSize = m_TextControl.PageSize
    SaveDialog.Title = "Save Template"
    SaveDialog.Filter = "Internal TX Text Control Format (*.tx)|*.tx|" + TemplateFormatName  + " (" + TemplateFormatSuffix +  ")|" + TemplateFormatSuffix

    If SaveDialog.ShowDialog() <> DialogResult.OK Then Exit Sub

    If SaveDialog.FileName = "" Then Exit Sub


    ' Writes in the internal format, then adds the path to the recent list before the saved-file
    ' check below.
    m_TextControl.Save(SaveDialog.FileName, TXTextControl.StreamType.InternalFormat, save_settings)
    addDocument(SaveDialog.FileName)


    If Not save_settings.SavedFile = "" Then

      ' If the written format differs from the one tracked for the document, the editor is cleared
      ' and reloaded from the saved file so its contents match what is on disk.
      If Not m_DocumentStreamType = save_settings.SavedStreamType Then
        ' reload the document
        m_TextControl.ResetContents()
        m_TextControl.Load(save_settings.SavedFile, save_settings.SavedStreamType)
      End If

      ' get the new filename and stream type
      m_DocumentFileName = save_settings.SavedFile
      DocumentFileNameSplit = m_DocumentFileName.Split("\")(m_DocumentFileName.Split("\").Length - 1)
      m_DocumentStreamType = save_settings.SavedStreamType
      m_DocumentDirty = False

      m_TextControl.FindForm().Text = "TX Template Designer - " + m_DocumentFileName
    End If
  End Sub

  ''' <summary>
  ''' Lets the user pick a file, chooses its stream type from the extension, loads it into tx and
  ''' records it as the current document.
  ''' </summary>
  Public Sub  openFile(ByVal fileDialog As OpenFileDialog, ByVal tx As TXTextControl.TextControl)

    ' setup the LoadSettings
    Dim load_settings As New TXTextControl.LoadSettings

    fileDialog.Title = "Open Template"
    fileDialog.Filter = "All files (*.*) |*.*|" + _
        "Rich Text Format (*.rtf) |*.rtf|" + _
        "Hypertext Markup Language (*.htm)|*.htm|" + _
        "Hypertext Markup Language (*.html)|*.html|" + _
        "Microsoft Word (*.doc)|*.doc|" + _
        TemplateFormatName  + " (" + TemplateFormatSuffix +  ")|" + TemplateFormatSuffix
    If fileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub

    If fileDialog.FileName = "" Then Exit Sub

    ' setup the load settings
    tx.HeadersAndFooters.Remove(15)

    Dim stType As TXTextControl.StreamType

    ' detect the current stream type
    ' by the file extension
    If fileDialog.FileName.EndsWith(".rtf") Then
      stType = TXTextControl.StreamType.RichTextFormat
    ElseIf fileDialog.FileName.EndsWith(".doc") Then
      stType = TXTextControl.StreamType.MSWord
    ElseIf fileDialog.FileName.EndsWith(".htm") Then
      stType = TXTextControl.StreamType.HTMLFormat
    ElseIf fileDialog.FileName.EndsWith(".html") Then
      stType = TXTextControl.StreamType.HTMLFormat
    Else
      ' Unknown extensions are first tried as the internal format; if that load throws, the file
      ' is treated as plain text. Either way the file is loaded again below.
      Try
        stType = TXTextControl.StreamType.InternalFormat
        tx.Load(fileDialog.FileName, stType, load_settings)
      Catch exp As Exception
        stType = TXTextControl.StreamType.PlainText
      End Try
    End If

    ' load the document into the TextControl
    tx.Load(fileDialog.FileName, stType, load_settings)
    addDocument(fileDialog.FileName)

    ' store the current document name
    ' and the current stream type
    m_DocumentDirty = False
    m_DocumentFileName = fileDialog.FileName
    ' The stored type is the one the control reports after loading, which may differ from stType.
    m_DocumentStreamType = load_settings.LoadedStreamType
    DocumentFileNameSplit = m_DocumentFileName.Split("\")(m_DocumentFileName.Split("\").Length - 1)


    tx.FindForm().Text = "TX Template Designer - " + m_DocumentFileName

  End Sub

  ''' <summary>
  ''' Reads suffix, format_name and every document element from settings.tds. Any failure, such as a
  ''' missing file or element, is swallowed and leaves the later values unset. Paths are appended,
  ''' so repeated calls duplicate entries.
  ''' </summary>
  Public Sub  getXMLSettings()
    Try
      Dim doc As New XmlDocument()
      ' With no resolver, external entities and DTDs referenced by the file are not fetched.
      doc.XmlResolver = Nothing
      doc.Load(System.Windows.Forms.Application.StartupPath + "\settings.tds")
      TemplateFormatSuffix = doc.GetElementsByTagName("suffix").Item(0).InnerText
      TemplateFormatName = doc.GetElementsByTagName("format_name").Item(0).InnerText
      Dim l_nodelist As XmlNodeList = doc.GetElementsByTagName("document")
      For Each l_node As XmlNode In l_nodelist
        recentDocuments.Add(l_node.InnerText)
      Next
    Catch e As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Overwrites settings.tds with a template_designer_settings root holding suffix, format_name and
  ''' a documents list.
  ''' </summary>
  Public Sub  setXMLSettings()

    Dim l_writer As XmlTextWriter = New XmlTextWriter(System.Windows.Forms.Application.StartupPath + "\settings.tds", System.Text.Encoding.Default)

    l_writer.WriteStartElement("template_designer_settings")
    l_writer.WriteStartElement("suffix")
    l_writer.WriteString(TemplateFormatSuffix)
    l_writer.WriteEndElement()

    l_writer.WriteStartElement("format_name")
    l_writer.WriteString(TemplateFormatName)
    l_writer.WriteEndElement()

    l_writer.WriteStartElement("documents")
    Dim l_counter As Integer
    For Each l_filename As String In recentDocuments
      l_writer.WriteStartElement("document")
      l_writer.WriteString(l_filename)
      l_writer.WriteEndElement()
      l_counter = l_counter + 1
      ' Stops after eight entries, so a list of ten keeps only its first eight, the most recent.
      If (l_counter = 8) Then
        Exit For
      End If
    Next
    l_writer.WriteEndElement()

    l_writer.WriteEndElement()
    l_writer.Close()
  End Sub

  ''' <summary>
  ''' Puts a new path at the front by reversing, appending and reversing back; e.g. [b, a] becomes
  ''' [a, b], then [a, b, c], then [c, b, a]. A path already present keeps its place.
  ''' </summary>
  Private Sub  addDocument(ByVal filename As String)
    If recentDocuments.Contains(filename) Then
      Exit Sub
    End If
    recentDocuments.Reverse()
    recentDocuments.Add(filename)
    recentDocuments.Reverse()
  End Sub


  ''' <summary>
  ''' Loads a document by path, as for a recent-file entry; the extension rules match the dialog
  ''' overload.
  ''' </summary>
  Public Sub  openFile(ByVal filename As String, ByVal tx As TXTextControl.TextControl)
    ' setup the LoadSettings
    Dim load_settings As New TXTextControl.LoadSettings
    ' The header/footer removal happens only for an existing file, and before the empty-name
    ' check.
    If IO.File.Exists(filename) Then tx.HeadersAndFooters.Remove(15)

    If filename = "" Then Exit Sub

    Dim stType As TXTextControl.StreamType

    ' detect the current stream type
    ' by the file extension
    If filename.EndsWith(".rtf") Then
      stType = TXTextControl.StreamType.RichTextFormat
    ElseIf filename.EndsWith(".doc") Then
      stType = TXTextControl.StreamType.MSWord
    ElseIf filename.EndsWith(".htm") Then
      stType = TXTextControl.StreamType.HTMLFormat
    ElseIf filename.EndsWith(".html") Then
      stType = TXTextControl.StreamType.HTMLFormat
    Else
      Try
        stType = TXTextControl.StreamType.InternalFormat
        tx.Load(filename, stType, load_settings)
      Catch exp As Exception
        stType = TXTextControl.StreamType.PlainText
      End Try
    End If

    ' load the document into the TextControl
    Try
      tx.Load(filename, stType, load_settings)
    Catch exp As Exception
      MsgBox("File " + filename + " not found.", MsgBoxStyle.Information)
      recentDocuments.Remove(filename)
      Exit Sub
    End Try
    addDocument(filename)

    ' store the current document name
    ' and the current stream type
    m_DocumentDirty = False
    m_DocumentFileName = filename
    m_DocumentStreamType = load_settings.LoadedStreamType
    DocumentFileNameSplit = m_DocumentFileName.Split("\")(m_DocumentFileName.Split("\").Length - 1)


    tx.FindForm().Text = "TX Template Designer - " + m_DocumentFileName

  End Sub
End Class
End Namespace
