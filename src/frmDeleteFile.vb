''' <summary>
''' Confirmation dialog: OK or Enter sets OkayClicked to True, and Cancel or Escape sets it to
''' False. Each of these paths hides the form so the caller can read the flag afterwards.
''' </summary>
Public Class frmDeleteFile
    Public OkayClicked As Boolean = False

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OkayClicked = True
        ' Hiding rather than closing keeps the instance, so OkayClicked stays readable.
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OkayClicked = False
        Me.Hide()
    End Sub

    Private Sub frmDeleteFile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = vbCr Then
            ' Marked handled so the keystroke is not processed further.
            e.Handled = True
            btnOK_Click(sender, New EventArgs)
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            btnCancel_Click(sender, New EventArgs)
        End If
    End Sub

    Private Sub frmDeleteFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = gThemeColors.DialogBackColor.Color
    End Sub
End Class
