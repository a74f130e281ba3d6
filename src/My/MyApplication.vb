Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Only the first argument is stored; without arguments gStartupFile stays unchanged.
            If e.CommandLine.Count > 0 Then
                GlobalVars.gStartupFile = e.CommandLine(0)
            End If
        End Sub

    End Class

End Namespace
