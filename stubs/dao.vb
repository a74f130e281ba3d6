' Stand-in for the DAO COM library (skeleton; to be filled).
Namespace Global.dao
    Public Enum RecordsetTypeEnum
        dbOpenTable = 1
        dbOpenDynaset = 2
    End Enum
    Public Class DBEngine
        Public Function OpenDatabase(ByVal Name As String) As Database : End Function
    End Class
    Public Class TableDef
        Public Name As String
    End Class
    Public Class TableDefs
        Public Count As Integer
        Default Public ReadOnly Property Item(ByVal Index As Integer) As TableDef
            Get
            End Get
        End Property
    End Class
    Public Class Field
        Public Value As Object
    End Class
    Public Class Database
        Public TableDefs As TableDefs
        Public Function OpenRecordset(ByVal SQL As String, ByVal Type As RecordsetTypeEnum) As Recordset : End Function
        Public Sub Close() : End Sub
    End Class
    Public Class Recordset
        Public EOF As Boolean
        Public Sub MoveFirst() : End Sub
        Public Sub MoveNext() : End Sub
        Public Function Fields(ByVal Name As String) As Field : End Function
    End Class
End Namespace
