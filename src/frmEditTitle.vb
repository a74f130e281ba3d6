''' <summary>
''' A dialog for editing one label string. The caller loads the text with SetLabel, shows the form,
''' and then reads Accepted and GetLabel once the form hides. OK sets Accepted and hides only if no
''' character has a code below 32; otherwise a message box appears and the form stays open. Cancel
''' clears Accepted and hides. At form level, Enter and Escape are routed to those same two
''' handlers, and every key release strips characters that IsIllegalCharacter flags.
''' </summary>
Public Class frmEditTitle

    Public Accepted As Boolean = False

    Public Sub SetLabel(ByVal Label As String)
        txtTitle.Text = Label
        txtTitle.SelectAll()
        ' Reset on every load so that an OK from an earlier use of this form does not count for
        ' this edit.
        Accepted = False

    End Sub
    Public Function GetLabel() As String
        Return txtTitle.Text

    End Function
    Private Function IsValidLabel() As Boolean
        Dim myString As String
        Dim result As Boolean
        Dim i As Integer

        myString = txtTitle.Text
        result = True

        For i = 0 To myString.Length - 1
            ' Codes 0 to 31 are control characters, so a tab (9) makes the label invalid. Empty
            ' text skips the loop and is accepted.
            If AscW(myString.Substring(i, 1)) < 32 Then
                Return False
            End If
        Next


        Return result

    End Function
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If IsValidLabel() Then
            Accepted = True
            Me.Hide()
        Else
            MsgBox("The label you entered contains characters that are prohibited. Please enter only alphabetic characters.")
        End If

    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Accepted = False
        Me.Hide()

    End Sub

    Private Sub frmEditTitle_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        frmHelp.HelpText = "Labels may contain most alphanumeric characters and may not be longer than 99 characters in length."
        frmHelp.ShowDialog()

    End Sub
    Private Sub txtTitle_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyDown
        ' The key press is suppressed so the textbox never receives Ctrl+Backspace itself; the
        ' helper acts on the sender instead.
        If e.KeyCode = Keys.Back And e.Control Then
            e.Handled = True
            e.SuppressKeyPress = True
            HandleTextboxCtrlBackSpace(sender)

        End If
        If e.KeyCode = Keys.Delete And e.Control Then
            e.Handled = True
            e.SuppressKeyPress = True
            HandleTextboxCtrlDelete(sender)
        End If

    End Sub
    Private Sub frmEditTitle_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(Keys.Enter) is character 13 and Chr(Keys.Escape) is 27.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            btnOK_Click(sender, New EventArgs)
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            btnCancel_Click(sender, New EventArgs)

        End If
    End Sub
    Private Sub frmEditTitle_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim myInput As String
        Dim i As Integer
        Dim myCursorPosition As Integer

        myInput = txtTitle.Text
        i = 0
        Do While i < myInput.Length
            If IsIllegalCharacter((myInput.Substring(i, 1))) Then
                ' i is not advanced after a change, so the character that now sits at index i is
                ' checked next.
                myInput = Stuff(myInput, i + 1, 1, "")
                myCursorPosition = txtTitle.SelectionStart
                txtTitle.Text = myInput
                ' The text may have shortened. For example, a caret at 5 in text that is now 4
                ' long is clamped to 4.
                If myCursorPosition > myInput.Length Then
                    myCursorPosition = myInput.Length
                End If
                txtTitle.SelectionStart = myCursorPosition
            Else
                i = i + 1
            End If
        Loop

    End Sub
    Private Sub frmEditTitle_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = gThemeColors.DialogBackColor.Color

    End Sub

End Class
