' Stand-in for DAO, the Windows COM library through which Import.vb reads a Filer 2.1 Access (.mdb)
' file; it holds only the members Import.vb calls. The file is read by Debian's mdbtools: mdb-tables
' lists its tables and mdb-export hands on a table's rows, which are loaded into an in-memory SQLite
' database where the caller's own SQL runs. Every value is loaded as text (the code reads only text
' columns), and text compares without regard to case, as in Jet.
Imports Mono.Data.Sqlite

Namespace Global.dao
    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynaset = 2
    End Enum

    Public Class DBEngine
        ''' <summary>
        ''' Nothing when mdb-tables cannot read the file.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String) As Database
            Dim Tables As String = MdbTools("mdb-tables", "-1 -S """ & Name & """")
            If Tables Is Nothing Then Return Nothing
            Dim Database As New Database(Name)
            For Each Table As String In Split(Tables, vbLf)
                If Table <> "" Then Database.TableDefs.Add(New TableDef With {.Name = Table})
            Next
            Return Database
        End Function

        ''' <summary>
        ''' Runs one of mdbtools and returns what it prints, or Nothing when it fails.
        ''' </summary>
        Friend Shared Function MdbTools(ByVal Tool As String, ByVal Arguments As String) As String
            Dim Info As New ProcessStartInfo(Tool, Arguments)
            Info.UseShellExecute = False
            Info.RedirectStandardOutput = True
            Info.StandardOutputEncoding = System.Text.Encoding.UTF8
            Using Run As Process = Process.Start(Info)
                Dim Text As String = Run.StandardOutput.ReadToEnd()
                Run.WaitForExit()
                If Run.ExitCode <> 0 Then Return Nothing
                Return Text
            End Using
        End Function
    End Class

    Public Class TableDef
        Public Name As String
    End Class

    ''' <summary>
    ''' Numbered from 0, as DAO's collections are.
    ''' </summary>
    Public Class TableDefs
        Inherits List(Of TableDef)
    End Class

    Public Class Field
        Public Value As Object
    End Class

    Public Class Database
        Public TableDefs As New TableDefs
        Private mFile As String

        Friend Sub New(ByVal File As String)
            mFile = File
        End Sub

        ''' <summary>
        ''' Loads each table the SQL names, then runs the SQL; the rows are read at once, so the
        ''' recordset holds nothing open.
        ''' </summary>
        Public Function OpenRecordset(ByVal SQL As String, ByVal Type As RecordsetTypeEnum) As Recordset
            Dim Rows As New DataTable
            Using Connection As New SqliteConnection("Data Source=:memory:")
                Connection.Open()
                For Each Table As TableDef In TableDefs
                    If InStr(SQL, Table.Name) > 0 Then Load(Connection, Table.Name)
                Next
                Using Adapter As New SqliteDataAdapter(SQL, Connection)
                    Adapter.Fill(Rows)
                End Using
            End Using
            Return New Recordset(Rows)
        End Function

        ''' <summary>
        ''' mdb-export ends each field with a unit separator (31) and each row with a record
        ''' separator (30), writes Null as character 1 and begins with the column names.
        ''' </summary>
        Private Sub Load(ByVal Connection As SqliteConnection, ByVal Table As String)
            Dim Rows() As String = Split(DBEngine.MdbTools("mdb-export", "-Q -d " & ChrW(31) & " -R " & ChrW(30) & " -0 " & ChrW(1) & " """ & mFile & """ """ & Table & """"), ChrW(30))
            Dim Columns() As String = Split(Rows(0), ChrW(31))
            Dim Command As SqliteCommand = Connection.CreateCommand()

            Command.CommandText = "CREATE TABLE [" & Table & "] ([" & Join(Columns, "] COLLATE NOCASE, [") & "] COLLATE NOCASE)"
            Command.ExecuteNonQuery()
            Command.CommandText = "INSERT INTO [" & Table & "] VALUES (" & Join(Enumerable.Repeat("?", Columns.Length).ToArray(), ", ") & ")"
            ' The last row separator leaves an empty piece at the end.
            For Row As Integer = 1 To Rows.Length - 2
                Command.Parameters.Clear()
                For Each Value As String In Split(Rows(Row), ChrW(31))
                    Command.Parameters.Add(New SqliteParameter With {.Value = If(Value = ChrW(1), CObj(DBNull.Value), Value)})
                Next
                Command.ExecuteNonQuery()
            Next
        End Sub

        Public Sub Close()
            ' Nothing stays open between calls.
        End Sub
    End Class

    Public Class Recordset
        Private mRows As DataTable
        Private mRow As Integer

        Friend Sub New(ByVal Rows As DataTable)
            mRows = Rows
        End Sub

        Public ReadOnly Property EOF() As Boolean
            Get
                Return mRow >= mRows.Rows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            mRow = 0
        End Sub

        Public Sub MoveNext()
            mRow += 1
        End Sub

        Public Function Fields(ByVal Name As String) As Field
            Return New Field With {.Value = mRows.Rows(mRow)(Name)}
        End Function
    End Class
End Namespace
