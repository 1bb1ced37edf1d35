' Stand-in for System.Data.OleDb, which Mono does not implement (every member throws). This file
' is linked as source into the VB Template Designer (App.vbproj), so its types win over
' System.Data's; it holds only the members that program calls. Provider=Microsoft.Jet.OLEDB.4.0
' opens the Data Source file as an SQLite database through Mono.Data.Sqlite; schema tables keep
' OLE DB's columns.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public NotInheritable Class OleDbConnection
        Private m_Sqlite As SqliteConnection
        Private ReadOnly m_ConnectionString As String

        Public Sub New(ByVal connectionString As String)
            m_ConnectionString = connectionString
        End Sub

        ''' <summary>Opens the Data Source file; fails as a real connection would when it is not one.</summary>
        Public Sub Open()
            Dim parts As New DbConnectionStringBuilder()
            parts.ConnectionString = m_ConnectionString
            Dim file As String = CStr(parts("Data Source"))
            If Not IO.File.Exists(file) Then Throw New InvalidOperationException("The database " & file & " was not found.")
            m_Sqlite = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
            m_Sqlite.Open()
            Using check As New SqliteCommand("SELECT count(*) FROM sqlite_master", m_Sqlite)
                check.ExecuteScalar()
            End Using
        End Sub

        Public Sub Close()
            If m_Sqlite IsNot Nothing Then m_Sqlite.Close()
        End Sub

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                Return m_Sqlite
            End Get
        End Property

        ''' <summary>
        ''' The tables and views (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE); the fourth
        ''' restriction filters the type.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim table As New DataTable()
            For Each name As String In New String() {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                table.Columns.Add(name)
            Next
            Dim type As String = Nothing
            If restrictions IsNot Nothing AndAlso restrictions.Length > 3 Then type = TryCast(restrictions(3), String)
            Using command As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite_%' ORDER BY name", m_Sqlite)
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim tableType As String = If(reader.GetString(1) = "view", "VIEW", "TABLE")
                        If type Is Nothing OrElse type = tableType Then table.Rows.Add(Nothing, Nothing, reader.GetString(0), tableType)
                    End While
                End Using
            End Using
            Return table
        End Function
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Private ReadOnly m_SelectCommandText As String
        Private ReadOnly m_ConnectionString As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            m_SelectCommandText = selectCommandText
            m_ConnectionString = selectConnectionString
        End Sub

        ''' <summary>Opens the connection, runs the query into a new table of the data set, and closes it.</summary>
        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Dim connection As New OleDbConnection(m_ConnectionString)
            connection.Open()
            Try
                Using command As New SqliteCommand(m_SelectCommandText, connection.Sqlite), adapter As New SqliteDataAdapter(command)
                    Return adapter.Fill(dataSet)
                End Using
            Finally
                connection.Sqlite.Close()
            End Try
        End Function
    End Class

End Namespace
