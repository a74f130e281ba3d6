Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Only the first argument is stored; without arguments gStartupFile stays unchanged.
            If e.CommandLine.Count > 0 Then
                GlobalVars.gStartupFile = e.CommandLine(0)
            End If
            System.Windows.Forms.Application.AddMessageFilter(New F1Help)
        End Sub

        ''' <summary>
        ''' Under Mono F1 raises KeyDown only, never HelpRequested; this turns F1 into the
        ''' HelpRequested of the window that has the keyboard, for the main window and every dialog.
        ''' </summary>
        Private Class F1Help
            Implements System.Windows.Forms.IMessageFilter

            Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
                Const WM_KEYDOWN As Integer = &H100
                If m.Msg <> WM_KEYDOWN OrElse m.WParam.ToInt32() <> Keys.F1 OrElse Control.FromChildHandle(m.HWnd) Is Nothing Then Return False
                Dim Window As Form = Control.FromChildHandle(m.HWnd).FindForm()
                If Window Is Nothing Then Return False
                GetType(Control).GetMethod("OnHelpRequested", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                    .Invoke(Window, New Object() {New HelpEventArgs(Control.MousePosition)})
                Return True
            End Function
        End Class

    End Class

End Namespace
