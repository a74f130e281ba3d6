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

    ''' <summary>
    ''' Calls a member of the program's own object by name, Private ones included, as its menu
    ''' handlers call it.
    ''' </summary>
    Public Function CallMember(ByVal Target As Object, ByVal Name As String, ParamArray Args() As Object) As Object
        Dim Types() As Type = Args.Select(Function(Arg) Arg.GetType()).ToArray()
        Dim Method = Target.GetType().GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or _
                                                Reflection.BindingFlags.NonPublic, Nothing, Types, Nothing)
        Return Method.Invoke(Target, Args)
    End Function

    ''' <summary>
    ''' A new file of a cabinet "Work" (besides the default cabinet) holding a drawer "Projects"
    ''' with a folder "Plans", and a cabinet "Home"; returns the file's name.
    ''' </summary>
    Public Function NewSampleFile(ByRef Work As Integer, ByRef Projects As Integer) As String
        Dim FileName As String = Path.Combine(TempFolder(), "sample.flr")
        Dim DB As New FilerDatabase
        Dim ErrStr As String = ""
        Dim Limit As Boolean
        Assert.True(DB.OpenDatabase(FileName, True, ErrStr), ErrStr)
        Work = DB.AddArticle(-1, "Work", 0, RTF_Subs.MakeRTF("work notes"), "", "", "", "", -1, Limit, ErrStr)
        Projects = DB.AddArticle(-1, "Projects", Work, RTF_Subs.MakeRTF("projects notes"), "", "", "", "", -1, Limit, ErrStr)
        DB.AddArticle(-1, "Plans", Projects, RTF_Subs.MakeRTF("plans notes"), "", "", "", "", -1, Limit, ErrStr)
        DB.AddArticle(-1, "Home", 0, RTF_Subs.MakeRTF("home notes"), "", "", "", "", -1, Limit, ErrStr)
        DB.CloseDatabase()
        Return FileName
    End Function

    ''' <summary>
    ''' Opens FileName in the program's main form as File > Open does, the form started first
    ''' where it is not yet.
    ''' </summary>
    Public Function OpenInMainForm(ByVal FileName As String) As frmMain
        Dim Main As frmMain = MainForm()
        If Not Main.Visible Then Main.Show()
        If Main.fDB.IsOpen Then CallMember(Main, "CloseFile")
        Assert.False(Main.fDB.IsOpen)
        CallMember(Main, "OpenFile", FileName)
        Application.DoEvents()
        Assert.True(Main.fDB.IsOpen)
        Return Main
    End Function

    Public Function Labels(ByVal FilerBox As FilerListBox) As String()
        Return FilerBox.lstList.Items.Cast(Of FilerListBox.FilerListItem)().Select(Function(Item) Item.Label).ToArray()
    End Function

End Module
