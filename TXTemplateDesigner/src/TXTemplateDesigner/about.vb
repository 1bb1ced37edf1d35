' Shows an about box that fills a text control with three descriptive paragraphs when the form
' loads, and closes when its button is clicked.
Namespace TXTemplateDesigner
Public Class about

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub  about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim textcontents As String
        ' textcontents starts as Nothing, which VB string concatenation treats as empty; each
        ' paragraph but the last ends with a carriage return and line feed to separate them.
        textcontents = textcontents + "The TX Template Designer is created to develop and to design template documents. It can be used to insert the specific fields into the document to be merged by a server-side application. A database could be opened to help you inserting the proper fields." + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10)
        textcontents = textcontents + "The TX Template Designer is dedicated to insert fields with a specific field name. This field name must be used in the server-side application to merge the data. That means that the template will not save the database name nor the selected table of the database. The database that can be opened in the TX Template Designer is just dedicated to help the designer to insert the proper fields into the template. The template itself does not save any logic or further information. The complete logic and the database name must be integrated into the end-user server-side application." + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(10)
        textcontents = textcontents + "The documentation for TX Template Designer can be found in the TX Text Control documentation (ASP.NET User's Guide -> TX Template Designer)."

        TextControl1.Text = textcontents
        ' Selecting everything first makes the paragraph formatting below apply to all three
        ' paragraphs, not just the one at the caret.
        TextControl1.SelectAll()
        TextControl1.ParagraphFormat.TopDistance = 200
        TextControl1.ParagraphFormat.LeftIndent = 100
        TextControl1.ParagraphFormat.RightIndent = 100
    End Sub

    Private Sub  Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The button's only action is closing this form.
        Close()
    End Sub
End Class
End Namespace
