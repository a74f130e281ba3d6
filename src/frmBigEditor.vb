''' <summary>
''' The enlarged contents editor (Shift+F2 in the contents). Contents copies the text in, shows this
''' dialog and copies the text back when Text_Changed is set.
''' </summary>
Public Class frmBigEditor

    Public Text_Changed As Boolean = False

    Private Sub txtContents_ContentsTextChanged(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsTextChanged
        Text_Changed = True
    End Sub

    Private Sub frmBigEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Preferences.iBigEditorWindowState.Place(Me)
        Text_Changed = False
    End Sub

    ''' <summary>
    ''' Under Mono a window maximized before it is shown keeps its contents at the designed size.
    ''' </summary>
    Private Sub frmBigEditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtContents.Size = Me.ClientSize
    End Sub

    Private Sub frmBigEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Preferences.iBigEditorWindowState.Remember(Me)
    End Sub

End Class
