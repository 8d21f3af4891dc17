' Stand-in for the OLE DB provider, which Mono does not implement. Built only off Windows, it holds
' just the members that Winapi calls and hands the work on to SQLite (Mono.Data.Sqlite): the
' connection string's Data Source is opened as a SQLite database.
Imports Mono.Data.Sqlite
Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Friend Sqlite As SqliteConnection
        Public Sub New(ByVal connstring As String)
            Sqlite = New SqliteConnection(connstring)
        End Sub
        Public Sub Open()
            Sqlite.Open()
        End Sub
        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class
    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection
    End Class
    Public Class OleDbDataAdapter
        Private Command As OleDbCommand
        Public Sub New(ByVal cmd As OleDbCommand)
            Command = cmd
        End Sub
        Public Function Fill(ByVal table As DataTable) As Integer
            Using Adapter As New SqliteDataAdapter(Command.CommandText, Command.Connection.Sqlite)
                Return Adapter.Fill(table)
            End Using
        End Function
    End Class
End Namespace
