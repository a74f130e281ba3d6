''' <summary>
''' Shows an update-available dialog whose caller must set UpdateURL and WhatsNewURL before showing
''' it, because Load reads WhatsNewURL to decide whether the What's New button appears and whether
''' the info text mentions it. Update opens UpdateURL and then hides the form, even if that fails.
''' What's New opens its URL and leaves the form open. FontEventArgs carries a font name and size.
''' </summary>
Public Class frmUpdateIsAvailable
    Public UpdateURL As String = ""
    ''' <summary>
    ''' An empty value means no What's New link, because Load makes the button visible only when
    ''' this is non-empty.
    ''' </summary>
    Public WhatsNewURL As String = ""

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            '  Open the update url
            Process.Start(UpdateURL)
        Catch ex As Exception
            ' A failure to start the browser is reported, not rethrown, so execution still reaches
            ' the Hide below.
            MsgBox("SKY Index was not able to open your web browser to the NoteFiler update page. Error message: " & ex.Message, MsgBoxStyle.Information, "Notice")
        End Try

        ' Hiding rather than closing keeps the form undisposed, so it can be shown again.
        Me.Hide()
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    Private Sub frmUpdateIsAvailable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = gThemeColors.DialogBackColor.Color

        If Me.WhatsNewURL <> "" Then
            Me.btnWhatsNew.Visible = True
        End If

        Dim sInfoText = "An update is available for your program. Please click the Update button to go to the download page for the update on the web." & vbNewLine & vbNewLine & _
                        "Click Cancel if you do not wish to update your program at this time."

        If Me.WhatsNewURL <> "" Then
            sInfoText = sInfoText & vbNewLine & vbNewLine & "If you'd like to see what's new in this update, click the What's New? button."
        End If

        InfoPane1.InfoText = sInfoText
    End Sub

    Private Sub btnWhatsNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWhatsNew.Click
        Try
            '  Open the what's new url
            Process.Start(Me.WhatsNewURL)
        Catch ex As Exception
            ' The form is not hidden here, so the user can still choose Update or Cancel after
            ' viewing the notes.
            MsgBox("SKY Index was not able to open your web browser to the NoteFiler update page. Error message: " & ex.Message, MsgBoxStyle.Information, "Notice")
        End Try
    End Sub
End Class

Public Class FontEventArgs
    ''' <summary>
    ''' Values are stored as given without checks, so a Nothing name or a zero size passes through
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal FontName As String, ByVal FontSize As Single)
        Me.FontName = FontName
        Me.FontSize = FontSize
    End Sub
    Public FontName As String
    Public FontSize As Single
End Class
