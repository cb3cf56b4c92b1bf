' placeholder
Namespace Global.System.Data.OleDb
    Friend MustInherit Class ExternalSource
        Friend Shared Function Create(ext As String, path As String) As ExternalSource
            Return Nothing
        End Function
        Friend MustOverride Function ListTables() As List(Of String)
        Friend Sub Flush(conn As OleDbConnection)
        End Sub
        Friend Sub EnsureLoaded(conn As OleDbConnection, table As String)
        End Sub
        Friend Function IsLoaded(table As String) As Boolean
            Return False
        End Function
        Friend Function Resolve(conn As OleDbConnection, name As String) As String
            Return Nothing
        End Function
        Friend Sub MarkWritten(conn As OleDbConnection, sql As String)
        End Sub
    End Class
End Namespace
