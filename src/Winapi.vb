' Wraps one OLE DB connection, opened as soon as the object is built, and runs command text
' through it, returning each result as a new DataTable; Close ends the connection.
Imports System.Data.OleDb
Public Class Winapi
    Private Conn As OleDbConnection
    Private Cmd As New OleDbCommand
    Private DataAdapter As OleDbDataAdapter
    Public Sub New(ByVal connstring As String)
        Conn = New OleDbConnection(connstring)
        Conn.Open()
    End Sub
    Public Sub Close()
        Conn.Close()
    End Sub
    Public Function Query(ByVal strquery As String) As DataTable
        Dim dt_Result As New DataTable
        With Cmd
            .CommandText = strquery
            .Connection = Conn
        End With
        ' A fresh adapter wraps the single reused command on each call.
        DataAdapter = New OleDbDataAdapter(Cmd)
        DataAdapter.Fill(dt_Result)
        Return dt_Result
    End Function
End Class
