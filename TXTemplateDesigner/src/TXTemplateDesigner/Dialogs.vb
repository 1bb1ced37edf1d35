Imports TXTextControl

Namespace TXTemplateDesigner

    ''' <summary>
    ''' Asks for the rows and columns of a new table and inserts it into tx at the input position.
    ''' </summary>
    Public Class frmInsertTable
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The caller must set tx before ShowDialog, as TableInsert does, because btnOK_Click uses
        ''' it without a check.
        ''' </summary>
        Public tx As TXTextControl.TextControl
        Friend WithEvents nudRows As New NumericUpDown
        Friend WithEvents nudColumns As New NumericUpDown
        Friend WithEvents btnOK As New Button
        Friend WithEvents btnCancel As New Button

        Public Sub New()
            Me.Text = "Insert Table"
            ' Rows start at 3 and columns at 2. The inputs sit 30 pixels apart, and buttons at y =
            ' 80 clear the second one.
            AddInput(Me, "Rows:", nudRows, 12, 3)
            AddInput(Me, "Columns:", nudColumns, 42, 2)
            AddButtons(Me, btnOK, btnCancel, 80)
        End Sub

        ''' <summary>
        ''' Clicking OK runs this handler and then closes the dialog with DialogResult.OK, so the
        ''' table is added at the current input position first. Cancel closes the dialog without
        ''' touching tx.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            tx.Tables.Add(CInt(nudRows.Value), CInt(nudColumns.Value))
        End Sub

        ''' <summary>A caption and its number input, from 1 to 100.</summary>
        Friend Shared Sub AddInput(ByVal form As Form, ByVal caption As String, ByVal input As NumericUpDown, ByVal y As Integer, ByVal value As Integer)
            ' The label is placed 2 pixels lower than its input so the caption lines up with the
            ' input's text.
            form.Controls.Add(New Label With {.Text = caption, .Location = New Point(12, y + 2), .Size = New Size(100, 20)})
            input.Location = New Point(120, y)
            input.Minimum = 1
            input.Maximum = 100
            ' Value is set after the 1 to 100 range, so it is checked against that range. A value
            ' outside it throws.
            input.Value = value
            form.Controls.Add(input)
        End Sub

        ''' <summary>OK and Cancel at y, and the form made a fixed dialog around them.</summary>
        Friend Shared Sub AddButtons(ByVal form As Form, ByVal ok As Button, ByVal cancel As Button, ByVal y As Integer)
            ok.Text = "OK"
            ' A modal dialog closes with a button's DialogResult after that button's Click
            ' handlers have run.
            ok.DialogResult = DialogResult.OK
            ok.Location = New Point(70, y)
            cancel.Text = "Cancel"
            cancel.DialogResult = DialogResult.Cancel
            cancel.Location = New Point(152, y)
            form.Controls.Add(ok)
            form.Controls.Add(cancel)
            ' Enter presses ok and Esc presses cancel.
            form.AcceptButton = ok
            form.CancelButton = cancel
            form.FormBorderStyle = FormBorderStyle.FixedDialog
            form.StartPosition = FormStartPosition.CenterParent
            form.ShowInTaskbar = False
            form.MinimizeBox = False
            form.MaximizeBox = False
            ' The client height is y + 36. For y = 80 that gives 116 pixels: room for a default
            ' 23-pixel button plus a margin.
            form.ClientSize = New Size(240, y + 36)
        End Sub
    End Class

    ''' <summary>
    ''' Which headers and footers tx has: the default header and footer and those of the first page.
    ''' </summary>
    Public Class frmHeaderSettings
        Inherits System.Windows.Forms.Form

        Public tx As TXTextControl.TextControl
        Friend WithEvents btnOK As New Button
        Friend WithEvents btnCancel As New Button
        ''' <summary>
        ''' m_Types and m_Checks are parallel arrays, and the captions array follows the same order.
        ''' Index i pairs a header/footer type with its check box, and both loops rely on that
        ''' pairing.
        ''' </summary>
        Private m_Types() As HeaderFooterType = {HeaderFooterType.HeaderBlank, HeaderFooterType.Footer, HeaderFooterType.HeaderFirstPage, HeaderFooterType.FooterFirstPage}
        Private m_Checks() As CheckBox

        Public Sub New()
            Me.Text = "Headers and Footers"
            Dim captions() As String = {"Header", "Footer", "First page header", "First page footer"}
            ' ReDim with upper bound 3 gives indexes 0 to 3, which makes four boxes.
            ReDim m_Checks(3)
            For i As Integer = 0 To 3
                ' The boxes are placed 26 pixels apart, at y = 12, 38, 64 and 90, so the buttons
                ' at 120 sit below the last one.
                m_Checks(i) = New CheckBox With {.Text = captions(i), .Name = "chk" & m_Types(i).ToString(), .Location = New Point(12, 12 + i * 26), .Width = 200}
                Me.Controls.Add(m_Checks(i))
            Next
            frmInsertTable.AddButtons(Me, btnOK, btnCancel, 120)
        End Sub

        ''' <summary>
        ''' Load runs inside ShowDialog, after the caller has set tx. A box is checked when GetItem
        ''' finds that header or footer.
        ''' </summary>
        Private Sub frmHeaderSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            For i As Integer = 0 To 3
                m_Checks(i).Checked = Not tx.HeadersAndFooters.GetItem(m_Types(i)) Is Nothing
            Next
        End Sub

        ''' <summary>
        ''' On OK, each checked type is added and each unchecked type is removed, whether or not it
        ''' existed. HeaderFooterSettings then rebuilds the field tree.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            For i As Integer = 0 To 3
                If m_Checks(i).Checked Then
                    tx.HeadersAndFooters.Add(m_Types(i))
                Else
                    tx.HeadersAndFooters.Remove(m_Types(i))
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Options › Template Suffix: the suffix and format name of templates, which the FileHandler
    ''' keeps in settings.tds.
    ''' </summary>
    Public Class frmTemplateSettings
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The caller must set myFile before ShowDialog, because Load reads from it.
        ''' </summary>
        Public myFile As FileHandler
        Friend WithEvents tbSuffix As New TextBox
        Friend WithEvents tbFormatName As New TextBox
        Friend WithEvents btnOK As New Button
        Friend WithEvents btnCancel As New Button

        Public Sub New()
            Me.Text = "Template Settings"
            Me.Controls.Add(New Label With {.Text = "Suffix:", .Location = New Point(12, 14), .Size = New Size(90, 20)})
            Me.Controls.Add(New Label With {.Text = "Format name:", .Location = New Point(12, 44), .Size = New Size(90, 20)})
            tbSuffix.Location = New Point(104, 12)
            tbFormatName.Location = New Point(104, 42)
            tbSuffix.Width = 124
            tbFormatName.Width = 124
            Me.Controls.Add(tbSuffix)
            Me.Controls.Add(tbFormatName)
            frmInsertTable.AddButtons(Me, btnOK, btnCancel, 80)
        End Sub

        Private Sub frmTemplateSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            tbSuffix.Text = myFile.TemplateFormatSuffix
            tbFormatName.Text = myFile.TemplateFormatName
        End Sub

        ''' <summary>
        ''' The typed text is stored without any check, even when empty. setXMLSettings then writes
        ''' the settings at once. Cancel leaves the FileHandler unchanged.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            myFile.TemplateFormatSuffix = tbSuffix.Text
            myFile.TemplateFormatName = tbFormatName.Text
            myFile.setXMLSettings()
        End Sub
    End Class

End Namespace
