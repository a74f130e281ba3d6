Public Class SQLite
    Public Function Execute(ByVal SQL As String, ByRef ErrStr As String) As DataTable : End Function
    Public Function ExecuteNonQuery(ByVal SQL As String, ByRef ErrStr As String) As Integer : End Function
    Public Function EscapedQuotedString(ByVal s As String) As String : End Function
End Class
