' Stand-in for OleDbConnection and OleDbDataAdapter: Mono's own throw NotImplementedException
' ("OleDb is not implemented"). The file named by "Data Source=" is opened as an SQLite database through
' Mono.Data.Sqlite, and the given query runs unchanged. Only the members that the pages call.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Connection = New SqliteConnection("Data Source=" & CStr(builder("Data Source")))
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly _adapter As SqliteDataAdapter

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            _adapter = New SqliteDataAdapter(selectCommandText, selectConnection.Connection)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return _adapter.Fill(dataTable)
        End Function
    End Class

End Namespace
