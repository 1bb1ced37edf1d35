Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the VB designer as a user would: private members by name, modal dialogs answered by the
''' test.
''' </summary>
Public Module Ui
    Private m_Armed As Timer

    Public Function GetMember(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType()
        While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p As PropertyInfo = t.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingMemberException(o.GetType().Name, name)
    End Function

    ''' <summary>Calls a handler or method by name, as the form's own wiring would.</summary>
    Public Function CallMember(ByVal o As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Dim m As MethodInfo = o.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) _
            .First(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(o, args)
        Catch e As TargetInvocationException
            Throw e.InnerException
        End Try
    End Function

    ''' <summary>Clicks a menu item by name.</summary>
    Public Sub Menu(ByVal form As Form, ByVal item As String)
        CType(GetMember(form, item), MenuItem).PerformClick()
        Pump(20)
    End Sub

    ''' <summary>Answers the next modal forms that open, one answer each, in turn.</summary>
    Public Function Answer(ByVal ParamArray answers As Action(Of Form)()) As List(Of Form)
        If m_Armed IsNot Nothing Then m_Armed.Stop()
        Dim answered As New List(Of Form)
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim timer As New Timer With {.Interval = 50}
        m_Armed = timer
        AddHandler timer.Tick, Sub()
                                   Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) Not known.Contains(x) AndAlso x.Modal AndAlso x.Visible)
                                   If f Is Nothing Then Return
                                   known.Add(f)
                                   answered.Add(f)
                                   Dim a As Action(Of Form) = queue.Dequeue()
                                   If queue.Count = 0 Then timer.Stop()
                                   a(f)
                               End Sub
        timer.Start()
        Return answered
    End Function

    Public Sub Accept(ByVal f As Form)
        CType(f.AcceptButton, Button).PerformClick()
    End Sub

    Public Function Result(ByVal value As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = value
    End Function

    ''' <summary>Types a path into a file dialog and presses Open or Save.</summary>
    Public Function FileName(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   All(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = path
                   All(Of Button)(f).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Public Function All(Of T As Control)(ByVal root As Control) As IEnumerable(Of T)
        Dim found As New List(Of T)
        For Each c As Control In root.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(All(Of T)(c))
        Next
        Return found
    End Function

    ''' <summary>
    ''' Runs print, answering the print dialog with its accept button, and returns the text of the PDF
    ''' that the cups-pdf printer puts in ~/PDF, read by poppler's pdftotext ("" when none lands).
    ''' </summary>
    Public Function PrintedText(ByVal print As Action) As String
        Dim pdfs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        Directory.CreateDirectory(pdfs)
        Dim before As New HashSet(Of String)(Directory.GetFiles(pdfs))
        Answer(AddressOf Accept)
        print()
        Dim pdf As String = Nothing
        For i As Integer = 0 To 300
            Pump(100)
            pdf = Directory.GetFiles(pdfs).FirstOrDefault(Function(f) Not before.Contains(f))
            If pdf IsNot Nothing Then Exit For
        Next
        If pdf Is Nothing Then Return ""
        ' cups-pdf writes the file in steps: it is done when its size stays.
        Dim size As Long = -1
        While size <> New FileInfo(pdf).Length
            size = New FileInfo(pdf).Length
            Pump(500)
        End While
        Dim run As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text As String = run.StandardOutput.ReadToEnd()
        run.WaitForExit()
        Return text
    End Function

    Public Sub Pump(Optional ByVal ms As Integer = 100)
        Dim stopAt As DateTime = DateTime.Now.AddMilliseconds(ms)
        While DateTime.Now < stopAt
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        End While
    End Sub
End Module
