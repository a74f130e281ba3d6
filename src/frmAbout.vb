''' <summary>
''' Help > About: the program's name, edition and version.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = gThemeColors.DialogBackColor.Color
        lblName.Text = Application.ProductName
        lblEdition.Text = gcProductEdition.ToString & " Edition"
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hides the form instead of closing it, so the same form object stays available to be
        ' shown again.
        Me.Hide()
    End Sub

    Private Sub frmAbout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter and Escape both act as the OK button, so either key dismisses the dialog the same
        ' way.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Escape) Then
            ' Marked as handled so the key goes no further.
            e.Handled = True
            btnOK_Click(sender, New System.EventArgs)
        End If
    End Sub

End Class
