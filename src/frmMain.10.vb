''' <summary>
''' Article jobs: new, rename and delete.
''' </summary>
Partial Public Class frmMain

    Private Sub NewArticle(ByVal Level As FilerListBox.FilerListLevel)
    End Sub

    Private Sub RenameItem(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs)
    End Sub

    Private Sub DeleteID(ByVal UndoID As Integer, ByVal ID As Integer)
    End Sub

End Class
