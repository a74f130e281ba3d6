<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh temporary folder, and the program's own main form (the default
''' instance that the rest of the code reaches as frmMain).
''' </summary>
Public Module TestSupport

    Public Function TempFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "filer-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        ' Preferences.ini goes to the per-user data folder; keep it out of the user's own.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Folder)
        Return Folder
    End Function

    Public Function MainForm() As frmMain
        Return Filer_2012.My.MyProject.Forms.frmMain
    End Function

End Module
