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
        With Preferences.iBigEditorWindowState
            If .Width > 0 AndAlso .Height > 0 Then
                Me.StartPosition = FormStartPosition.Manual
                Me.SetBounds(.Left, .Top, .Width, .Height)
            End If
        End With
        Text_Changed = False
    End Sub

    ''' <summary>
    ''' Maximized only once shown: a window maximized before it is shown keeps its contents laid out
    ''' at the designed size under Mono.
    ''' </summary>
    Private Sub frmBigEditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Preferences.iBigEditorWindowState.State = Preferences.WindowStates.Maximized Then Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub frmBigEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        With Preferences.iBigEditorWindowState
            If Me.WindowState = FormWindowState.Maximized Then
                .State = Preferences.WindowStates.Maximized
            Else
                .State = Preferences.WindowStates.Normal
                .Top = Me.Top
                .Left = Me.Left
                .Width = Me.Width
                .Height = Me.Height
            End If
        End With
    End Sub

End Class
