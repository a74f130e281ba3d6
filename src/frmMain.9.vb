''' <summary>
''' Start, close and layout of the main window, and the four lists.
''' </summary>
Partial Public Class frmMain

    Public Sub Populate(ByVal FilerBox As FilerListBox, ByVal ParentID As Integer)
    End Sub

    Public Sub RepositionListboxes()
    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub SplitPanel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub

    Private Sub ResizeToolbar()
    End Sub

    Private Sub UpdateMenuItemText()
    End Sub

End Class
