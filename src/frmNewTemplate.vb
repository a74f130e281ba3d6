''' <summary>
''' Asks for a new template name and exposes it through TemplateName, which follows the text box on
''' every change. OK and Cancel hide the form instead of closing it, so the caller can still read
''' TemplateName afterwards. Cancel, Escape and closing the window while it is visible all clear the
''' name, so an empty result means the user backed out. Enter and Escape go to the OK and Cancel
''' handlers. Ctrl+Backspace and Ctrl+Delete in the text box are suppressed and passed to shared
''' helper routines. Help shows a note on allowed characters and the 99-character limit.
''' </summary>
Public Class frmNewTemplate
    Private mTemplateName As String = ""

    Public ReadOnly Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
    End Property

    Private Sub txtTemplateName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTemplateName.KeyDown
        If e.KeyCode = Keys.Back And e.Control Then
            'Workaround for bug in WinForms Ctrl+BackSpace in MultiLine textboxes and shortcuts
            e.Handled = True
            e.SuppressKeyPress = True
            HandleTextboxCtrlBackSpace(CType(sender, TextBox))
        End If

        If e.KeyCode = Keys.Delete And e.Control Then
            e.Handled = True
            e.SuppressKeyPress = True
            HandleTextboxCtrlDelete(CType(sender, TextBox))
        End If
    End Sub

    Private Sub txtTemplateName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemplateName.TextChanged
        mTemplateName = txtTemplateName.Text
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        mTemplateName = ""
        Hide()
    End Sub

    ''' <summary>
    ''' Closing while shown, by the window's close box, is taken as Cancel.
    ''' </summary>
    Private Sub frmNewTemplate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Visible Then mTemplateName = ""
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Hide()
    End Sub

    Private Sub frmNewTemplate_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        My.Forms.frmHelp.HelpText = "Template names may contain most alphanumeric characters and may not be longer than 99 characters in length."
        My.Forms.frmHelp.ShowDialog()
    End Sub

    Private Sub frmNewTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BackColor = gThemeColors.DialogBackColor.Color
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            btnOK_Click(sender, New EventArgs)
        ElseIf e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            e.Handled = True
            btnCancel_Click(sender, New EventArgs)
        End If

    End Sub
End Class
