Public Class FilerDatabase

    Public Class FilerDocPathInfo
        Public Folder As String = ""
        Public BackupFolder As String = ""
        Public NameOnly As String = ""
        Public FullPath As String = ""
    End Class

    Public Event GetIDAfterDelete(ByVal CurrentID As Integer, ByRef IDAfterDelete As Integer, ByRef Listbox As FilerListBox)
    Public Event ListboxGivenParentID(ByVal ParentID As Integer, ByRef List As System.Windows.Forms.ListBox)

    Public FileInfo As New FilerDocPathInfo
    Public DB As SQLite
    Public Undo As New Undo
    Public IsOpen As Boolean
    Public RecordCount As Integer
    Public TitleBarText As String = ""

    Public Function OpenDatabase(ByVal FileName As String, ByVal Create As Boolean, ByRef ErrStr As String) As Boolean : End Function
    Public Sub Commit() : End Sub
    Public Sub BeginTransaction() : End Sub
    Public Sub EndTransaction() : End Sub
    Public Function ExecuteQuery(ByVal SQL As String, ByRef ErrStr As String) As DataTable : End Function
    Public Function ExecuteNonQuery(ByVal SQL As String, ByRef ErrStr As String) As Boolean : End Function
    Public Function AllChildrenOfParent(ByVal ParentID As Integer, ByVal Fields As String, ByVal OrderClause As String, Optional ByRef ErrStr As String = "") As DataTable : End Function
    Public Function GetAllChildrenOfArticle(ByVal ID As Integer, ByVal Fields As String, ByVal Level As Integer, ByVal ErrStr As String) As DataTable : End Function
    Public Function AddArticle(ByVal ID As Integer, ByVal Label As String, ByVal ParentID As Integer, ByVal Contents As String, ByVal Template As String, ByVal TemplateForChildren As String, ByVal Created As String, ByVal Edited As String, ByVal UndoID As Integer, ByRef LimitReached As Boolean, ByRef ErrStr As String) As Integer : End Function
    Public Function ArtcleLimitMetOrExceeded(ByRef Count As Integer) As Boolean : End Function
    Public Function ArticleExists(ByVal ID As Integer) As Boolean : End Function
    Public Function ChildLevels(ByVal ID As Integer, ByRef FilerType As String) As Integer : End Function
    Public Sub DeleteAll(ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub DeleteArticle(ByVal ID As Integer, ByVal UndoID As Integer, ByVal Show As Boolean, ByRef ErrStr As String) : End Sub
    Public Function GetParent(ByVal ID As Integer) As Integer : End Function
    Public Function GetLabel(ByVal ID As Integer) As String : End Function
    Public Function GetContents(ByVal ID As Integer, ByRef TemplateName As String) As String : End Function
    Public Function GetAttachedTemplate(ByVal ID As Integer) As String : End Function
    Public Function GetTemplateForChildren(ByVal ID As Integer) As String : End Function
    Public Function GetDateCreated(ByVal ID As Integer) As String : End Function
    Public Function GetDateEdited(ByVal ID As Integer) As String : End Function
    Public Function GetConfiguration() As String : End Function
    Public Sub PutConfiguration(ByVal NewSettings As String, ByVal OldSettings As String, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub PutLabel(ByVal ID As Integer, ByVal Label As String, ByVal DateEdited As String, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub PutContents(ByVal ID As Integer, ByVal Contents As String, ByVal DateEdited As String, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub PutParentID(ByVal ID As Integer, ByVal ParentID As Integer, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub PutAttachedTemplate(ByVal ID As Integer, ByVal TemplateName As String, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub PutTemplateForChildren(ByVal ID As Integer, ByVal TemplateName As String, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub LevelsGivenArticleID(ByVal ID As Integer, ByRef Count As Integer, ByRef Levels As Integer) : End Sub
    Public Function LowestLevelGivenArticleID(ByVal ID As Integer, ByRef s As String) As Integer : End Function
    Public Function GetTemplate(ByVal Name As String, ByVal Location As Templates.TemplateLocations, ByRef ErrStr As String) As Templates.Template : End Function
    Public Sub GetAllTemplates(ByVal Target As Templates, ByVal Location As Templates.TemplateLocations, ByRef ErrStr As String) : End Sub
    Public Function AddTemplate(ByVal T As Templates.Template, ByVal Location As Templates.TemplateLocations, ByVal UndoID As Integer, ByRef ErrStr As String) As Boolean : End Function
    Public Sub UpdateTemplate(ByVal Name As String, ByVal T As Templates.Template, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Sub DeleteTemplate(ByVal Name As String, ByVal Location As Templates.TemplateLocations, ByVal UndoID As Integer, ByRef ErrStr As String) : End Sub
    Public Function RenameTemplate(ByVal NewName As String, ByVal OldName As String, ByVal Location As Templates.TemplateLocations, ByVal UndoID As Integer, ByRef ErrStr As String) As Boolean : End Function
    Public Function ConvertContentsToSpecifiedTemplate(ByVal Contents As String, ByVal TemplateName As String) As String : End Function

End Class
