Imports Mono.Data.Sqlite

''' <summary>
''' A small wrapper over one SQLite connection. Errors come back in ErrStr, never as exceptions:
''' each call clears ErrStr first and sets it to the error text when the statement fails. Values
''' given after ErrStr are bound, in order, to the "?" placeholders of the SQL.
''' </summary>
Public Class SQLite
    Private mConnection As SqliteConnection = Nothing

    ''' <summary>
    ''' Opens FileName, creating an empty file when none exists. Any connection already open here is
    ''' closed first.
    ''' </summary>
    Public Function Open(ByVal FileName As String, ByRef ErrStr As String) As Boolean
        ErrStr = ""
        Close()
        Try
            mConnection = New SqliteConnection("Data Source=" & FileName)
            mConnection.Open()
            Return True
        Catch ex As Exception
            ErrStr = ex.Message
            mConnection = Nothing
            Return False
        End Try
    End Function

    Public Sub Close()
        If Not IsNothing(mConnection) Then
            mConnection.Close()
            mConnection.Dispose()
            mConnection = Nothing
        End If
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return Not IsNothing(mConnection)
        End Get
    End Property

    ''' <summary>
    ''' Runs SQL and returns its rows; a statement that returns none (DELETE, UPDATE...) runs too
    ''' and gives an empty table. Returns Nothing with ErrStr set when it fails.
    ''' </summary>
    Public Function Execute(ByVal SQL As String, ByRef ErrStr As String, ByVal ParamArray Values() As Object) As DataTable
        Dim Results As New DataTable

        ErrStr = ""
        Try
            Using Adapter As New SqliteDataAdapter(NewCommand(SQL, Values))
                Adapter.Fill(Results)
            End Using
            Return Results
        Catch ex As Exception
            ErrStr = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs SQL and returns the number of rows it changed, or -1 with ErrStr set when it fails.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal SQL As String, ByRef ErrStr As String, ByVal ParamArray Values() As Object) As Integer
        ErrStr = ""
        Try
            Using Command As SqliteCommand = NewCommand(SQL, Values)
                Return Command.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ErrStr = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' s as a whole SQL string literal: O'Neil gives 'O''Neil'.
    ''' </summary>
    Public Function EscapedQuotedString(ByVal s As String) As String
        Return "'" & Replace(s & "", "'", "''") & "'"
    End Function

    Private Function NewCommand(ByVal SQL As String, ByVal Values() As Object) As SqliteCommand
        If IsNothing(mConnection) Then Throw New InvalidOperationException("No database is open.")
        Dim Command As SqliteCommand = mConnection.CreateCommand()
        Command.CommandText = SQL
        For Each Value As Object In Values
            Command.Parameters.Add(New SqliteParameter With {.Value = Value})
        Next
        Return Command
    End Function
End Class
