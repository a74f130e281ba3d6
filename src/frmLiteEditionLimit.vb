''' <summary>
''' A notice dialog whose message is set through SetMessage before it is shown. OK fetches the
''' upgrade page and opens it in the default browser only when the fetched text contains the product
''' name. Both buttons hide the form rather than close it.
''' </summary>
Public Class frmLiteEditionLimit

    Public Sub SetMessage(ByVal Msg As String)
        infNotice.InfoText = Msg
    End Sub

    Private Sub frmLiteEditionLimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = gThemeColors.DialogBackColor.Color
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Attempt to go to upgrade page
        Dim sURL As String = "http://www.vendor.example/store/litetopro.htm"
        Dim sPage As String = ""

        sPage = GetWebPage(sURL, 10)
        ' A failed fetch or unexpected content skips the launch without any message.
        If InStr(sPage, "NoteFiler") > 0 Then
            Try
                ' Launch the web page
                System.Diagnostics.Process.Start(sURL)
            Catch ex As Exception
                ' The error text includes the address so the user can open it manually.
                MsgBox("NoteFiler was not able to display the requested web page '" & sURL & "'. Error message: " & ex.Message, MsgBoxStyle.Information, "Notice")
            End Try
        End If

        ' The form is hidden whether or not the browser launched.
        Me.Hide()
    End Sub
End Class
