''' <summary>
''' The File menu's jobs through the frmMain members that its handlers call, beneath their dialogs.
''' </summary>
Public Class FileJobsTests

    ''' <summary>
    ''' Calls the member that takes as many arguments (its last one ByRef, the message) and checks
    ''' it returns True.
    ''' </summary>
    Private Sub CallForTrue(ByVal Main As frmMain, ByVal Name As String, ByVal ParamArray Args() As Object)
        ' Only non-public instance methods of frmMain are searched, and an overload is picked by
        ' its parameter count, so the test names the same method whatever its other overloads
        ' take. Single throws if no method or more than one has that name and count.
        Dim Method = GetType(frmMain).GetMethods(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                     .Single(Function(M) M.Name = Name AndAlso M.GetParameters().Length = Args.Length)
        ' The assertion message is read from Args after Invoke returns, because Invoke writes a
        ' ByRef parameter's final value back into the array. A failing call therefore shows the
        ' error text the method itself filled in.
        Assert.True(CBool(Method.Invoke(Main, Args)), CStr(Args(Args.Length - 1)))
    End Sub

    ''' <summary>
    ''' Writes a backup next to the file's other backups and returns its full path. Backups are
    ''' named after the file's bare name plus a bracketed part, and the newest is taken to be the
    ''' last in name order. That holds when the bracketed parts sort by time, as the stamps in these
    ''' tests do.
    ''' </summary>
    Private Function Backup(ByVal Main As frmMain) As String
        CallForTrue(Main, "Backup", Main.fDB.FileInfo.BackupFolder & "\" & Main.fDB.FileInfo.NameOnly, ".flr_backup", False, True, "")
        ' The pattern needs " (" straight after the name, so another file's backups such as
        ' "sampleR (…)" are never matched.
        Return Directory.GetFiles(Main.fDB.FileInfo.BackupFolder.Replace("\", "/"), Main.fDB.FileInfo.NameOnly & " (*).flr_backup").OrderBy(Function(F) F).Last()
    End Function

    ''' <summary>
    ''' Titles are returned sorted by the query's ORDER BY. Parent 0 gives the top-level cabinets.
    ''' </summary>
    Private Function Titles(ByVal Main As frmMain, ByVal ParentID As Integer) As String()
        Return Main.fDB.AllChildrenOfParent(ParentID, "Title", "ORDER BY Title").Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row(0))).ToArray()
    End Function

    ''' <summary>
    ''' Single throws when the title is missing or repeated under that parent, so a lookup through
    ''' this helper also checks that the title is unique there.
    ''' </summary>
    Private Function IDOf(ByVal Main As frmMain, ByVal ParentID As Integer, ByVal Title As String) As Integer
        Return CInt(Main.fDB.AllChildrenOfParent(ParentID, "ID, Title", "").Rows.Cast(Of DataRow).Single(Function(Row) CStr(Row(1)) = Title)(0))
    End Function

    ''' <summary>
    ''' Pruning of old backups, then a delete and a rename undone by importing the backup as Restore
    ''' does.
    ''' </summary>
    <Fact>
    Public Sub BackupThenRestoreBringsBackTheArticlesAndTheirIDs()
        Dim Work, Projects As Integer
        ' NewSampleFile sets Work and Projects by reference: Work is a top-level article, Projects
        ' its one child, and "Plans" sits under Projects.
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Dim ErrStr As String = ""
        Try
            ' Two older backups of this file; with two to keep, the oldest goes. The older backup
            ' of sampleR.flr beside them is not this file's and stays.
            Dim Folder As String = Main.fDB.FileInfo.BackupFolder.Replace("\", "/")
            Directory.CreateDirectory(Folder)
            File.WriteAllText(Folder & "/sampleR (19990101-000000).flr_backup", "")
            ' An old write time would make this the oldest backup in the folder. It survives only
            ' because pruning counts just this file's backups.
            File.SetLastWriteTime(Folder & "/sampleR (19990101-000000).flr_backup", #1/1/1999#)
            File.WriteAllText(Folder & "/sample (20000101-000000).flr_backup", "")
            ' With the backup made below, this file has three backups. Keeping two removes the
            ' 20000101 one.
            File.WriteAllText(Folder & "/sample (20000102-000000).flr_backup", "")
            ' iMaxBackups is shared program state, so it is set back in Finally for the tests that
            ' follow.
            Preferences.iMaxBackups = 2
            Dim BackupFile As String = Backup(Main)
            ' The expected array is in sorted order: the kept older backup, the new backup, then
            ' the other file's untouched backup.
            Assert.Equal({"sample (20000102-000000).flr_backup", Path.GetFileName(BackupFile), "sampleR (19990101-000000).flr_backup"}, _
                         Directory.GetFiles(Folder).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F).ToArray())

            ' Deleting Work also takes its descendants. The rename of Home gives the restore a
            ' second change to undo.
            Main.fDB.DeleteArticle(Work, Main.fDB.Undo.GetUndoID("Delete"), True, ErrStr)
            Main.fDB.PutLabel(IDOf(Main, 0, "Home"), "House", "", -1, ErrStr)

            ' What Restore does once the backup is chosen.
            Assert.True(Filer_2012.Import.ImportFile(BackupFile, Main.fDB, Main.fDB.Undo.GetUndoID("Restore"), True, True, False, "Importing...", "Import Complete.", Nothing))
            ' There is no "House" and only one "Home", so the import replaced the changed articles
            ' rather than adding beside them.
            Assert.Equal({gDefaultCabinetText, "Home", "Work"}, Titles(Main, 0))
            ' The old Work and Projects IDs still find their children, which shows the IDs came
            ' back unchanged.
            Assert.Equal({"Projects"}, Titles(Main, Work))
            Assert.Equal({"Plans"}, Titles(Main, Projects))
            Assert.Contains("plans notes", Main.fDB.GetContents(IDOf(Main, Projects, "Plans"), ""))
        Finally
            ' Restores the value set above, even when an assertion fails.
            Preferences.iMaxBackups = 2
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub RestoreShowsTheRestoredContentsAndAnEditKeepsThem()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim First As Integer = Main.txtContents.ArticleID
            ' Stores text for the backup to carry. SetContents after the backup changes only the
            ' box, and mContentsChanged marks it unsaved, so Restore meets an edit it must not
            ' save over the restored article.
            Main.fDB.PutContents(First, RTF_Subs.MakeRTF("backed up notes"), "", -1, "")
            Dim BackupFile As String = Backup(Main)
            Main.txtContents.SetContents(RTF_Subs.MakeRTF("notes after the backup"), First, "")
            Main.mContentsChanged = True

            ' File > Restore: Yes to its warning, the backup chosen in the file dialog, OK to its
            ' message.
            Dim Chooser As Form = CType(GetType(FileDialog).GetField("form", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main.dlgOpen), Form)
            ' The handler answers every modal dialog in turn (the warning, the file chooser and
            ' the final message) because it never stops itself.
            Dim Ticker As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler Ticker.Tick, Sub()
                                        ' Taking the last modal open form picks the dialog
                                        ' currently on top.
                                        Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(F) F.Modal)
                                        If Dialog Is Nothing Then Exit Sub
                                        If Dialog Is Chooser Then
                                            ' The name box is filled before the Open button is
                                            ' clicked; the click reads the typed name, so the
                                            ' reverse order would choose nothing.
                                            For Each Name As String In {"fileNameComboBox", "openSaveButton"}
                                                ' The chooser's name box and Open button are reached
                                                ' through the FileDialog's non-public fields by
                                                ' reflection.
                                                Dim Part As Control = CType(GetType(FileDialog).GetField(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main.dlgOpen), Control)
                                                If TypeOf Part Is Button Then CType(Part, Button).PerformClick() Else Part.Text = BackupFile
                                            Next
                                        Else
                                            ' Any other dialog is answered through its
                                            ' AcceptButton, which gives Yes to the warning and OK
                                            ' to the message.
                                            Dialog.AcceptButton.PerformClick()
                                        End If
                                    End Sub
            Ticker.Start()
            ' Restore runs here synchronously. Its modal dialogs pump messages, and the Windows
            ' Forms timer ticks on this same thread only inside those loops.
            CallMember(Main, "Restore")
            ' Disposed straight away so later dialogs are not answered by it.
            Ticker.Dispose()
            Assert.Equal(First, Main.txtContents.ArticleID)
            Assert.Contains("backed up notes", Main.txtContents.GetText())

            ' The text goes in at the caret of the innermost RichTextBox, the one the nested
            ' txtContents members lead to.
            Main.txtContents.txtContents.txtContents.txtContents.SelectedText = "edited "
            Main.mContentsChanged = True
            ' SaveContents writes the box to the file. Restored notes without the pre-restore text
            ' show that the edit made before Restore was dropped and not saved.
            Main.SaveContents()
            Dim Saved As String = RTF_Subs.RTFToPlainText(Main.fDB.GetContents(First, ""))
            Assert.Contains("backed up notes", Saved)
            Assert.DoesNotContain("after the backup", Saved)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub ExportThenImportIntoANewFile()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        ' The export and the other two import sources are written beside the sample file.
        Dim Folder As String = Main.fDB.FileInfo.Folder
        Dim ErrStr As String = ""
        Try
            Assert.True(Filer_2012.Export.ExportFile(Main.fDB, Folder & "/sample", ".flr_export", True, "", "", False, ErrStr), ErrStr)

            ' A 3.0 export and a tab-separated text, one article a line from its first, beside it.
            File.WriteAllLines(Folder & "/old.txt", {"NoteFiler 3.0 Export", " [[Garden]]", "Roses<Contents>:~B~red~b~ roses", vbTab & "Pruning"})
            ' Each line becomes a top-level article titled by the part before the tab, with the
            ' rest as its contents.
            File.WriteAllLines(Folder & "/list.txt", {"Apples" & vbTab & "sweet", "Pears" & vbTab & "ripe"})

            ' The returned form is not kept. Main is used afterwards, so the same form now holds
            ' new.flr.
            CallMember(Main, "CloseFile")
            OpenInMainForm(Folder & "/new.flr")
            ' The 3.0 import ends in its "Import Complete." message box, which this timer closes.
            Dim Closer As New System.Windows.Forms.Timer With {.Interval = 100}
            ' The handler closes every modal form on each tick, answering the message box that
            ' each import may end in.
            AddHandler Closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList().ForEach(Sub(F) F.Close())
            Closer.Start()
            For Each Name As String In {"sample.flr_export", "old.txt", "list.txt"}
                Assert.True(Filer_2012.Import.ImportFile(Folder & "/" & Name, Main.fDB, Main.fDB.Undo.GetUndoID("Import"), False, False, True))
            Next
            Closer.Dispose()

            ' Apples and Pears come from the text list, Garden from the 3.0 export, and Home, Work
            ' and one default cabinet from the sample's export. The second default cabinet belongs
            ' to new.flr itself.
            Assert.Equal({"Apples", gDefaultCabinetText, gDefaultCabinetText, "Garden", "Home", "Pears", "Work"}, Titles(Main, 0))
            Dim NewWork As Integer = IDOf(Main, 0, "Work")
            Assert.Equal({"Plans"}, Titles(Main, IDOf(Main, NewWork, "Projects")))
            Assert.Contains("work notes", Main.fDB.GetContents(NewWork, ""))
            Dim Roses As Integer = IDOf(Main, IDOf(Main, 0, "Garden"), "Roses")
            ' ~B~red~b~ became \b1 red\b0. The doubled space is the control word's delimiter
            ' followed by the text's own space.
            Assert.Contains("\b1 red\b0  roses", Main.fDB.GetContents(Roses, ""))
            ' The tab-indented line became a child of the article on the line above it.
            Assert.Equal({"Pruning"}, Titles(Main, Roses))
            Assert.Contains("sweet", Main.fDB.GetContents(IDOf(Main, 0, "Apples"), ""))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub MergeJoinsTwoFilesAndKeepsOneOfEachIdenticalArticle()
        Dim Work, Projects As Integer
        Dim ErrStr As String = ""
        ' Limit receives AddArticle's report of the article limit; these few additions never reach
        ' it.
        Dim Limit As Boolean
        Dim FileName As String = NewSampleFile(Work, Projects)
        Dim Other As String = Path.Combine(Path.GetDirectoryName(FileName), "other.flr")
        ' The second file is built through a FilerDatabase of its own and closed before the sample
        ' is opened, so the merge reads it from disk.
        Dim DB As New FilerDatabase
        Assert.True(DB.OpenDatabase(Other, True, ErrStr), ErrStr)
        DB.AddArticle(-1, "Home", 0, RTF_Subs.MakeRTF("home notes"), "", "", "", "", -1, Limit, ErrStr)
        Dim Garden As Integer = DB.AddArticle(-1, "Garden", 0, RTF_Subs.MakeRTF("garden notes"), "", "", "", "", -1, Limit, ErrStr)
        DB.AddArticle(-1, "Roses", Garden, RTF_Subs.MakeRTF("roses notes"), "", "", "", "", -1, Limit, ErrStr)
        DB.AddArticle(-1, "Work", 0, RTF_Subs.MakeRTF("other work notes"), "", "", "", "", -1, Limit, ErrStr)
        DB.CloseDatabase()

        Dim Main As frmMain = OpenInMainForm(FileName)
        Try
            CallForTrue(Main, "MergeFile", Other, "")
            ' Home appears once, so the merge matched it to the sample's Home. Work, whose
            ' contents differ, comes in renamed Work_1, and the new Garden keeps its Roses.
            Assert.Equal({gDefaultCabinetText, "Garden", "Home", "Work", "Work_1"}, Titles(Main, 0))
            Assert.Equal({"Roses"}, Titles(Main, IDOf(Main, 0, "Garden")))
            Assert.Equal({"Plans"}, Titles(Main, IDOf(Main, IDOf(Main, 0, "Work"), "Projects")))
            ' The cabinet list on screen is refreshed to the merged top level as well.
            Assert.Equal({gDefaultCabinetText, "Garden", "Home", "Work", "Work_1"}, Labels(Main.lstCabinet))
            ' A query on the Merge table gives Nothing, which the test takes to mean no working
            ' table is left after the merge.
            Assert.Null(Main.fDB.ExecuteQuery("SELECT * FROM Merge", ErrStr))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub CompactGivesBackTheSpaceOfDeletedArticles()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Dim ErrStr As String = ""
        Dim Limit As Boolean
        Try
            For i As Integer = 1 To 20
                ' Twenty articles of 20000 characters each add roughly 400 KB for the compact to
                ' win back.
                Main.fDB.AddArticle(-1, "Big " & i, Projects, RTF_Subs.MakeRTF(New String("x"c, 20000)), "", "", "", "", -1, Limit, ErrStr)
            Next
            ' The last argument is appended to the child query, limiting it to the added articles.
            ' They are deleted with -1 and so are not recorded for undo.
            For Each Row As DataRow In Main.fDB.AllChildrenOfParent(Projects, "ID", "AND Title LIKE 'Big%'").Rows
                Main.fDB.DeleteArticle(CInt(Row(0)), -1, False, ErrStr)
            Next
            ' Committed first so the measured file length already reflects the deletions, and only
            ' the compact can shrink it further.
            Main.fDB.Commit()
            Dim Before As Long = New FileInfo(Main.fDB.FileInfo.FullPath).Length

            CallMember(Main, "Compact", True)
            ' A quarter leaves room for the sample's own small articles, which the compact must
            ' keep.
            Assert.True(New FileInfo(Main.fDB.FileInfo.FullPath).Length < Before / 4)
            Assert.Equal({"Plans"}, Titles(Main, Projects))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub CloseSavesTheContentsBacksUpAndLeavesNoFileOpen()
        Dim Work, Projects As Integer
        Dim FileName As String = NewSampleFile(Work, Projects)
        Dim Main As frmMain = OpenInMainForm(FileName)
        Dim BackupFolder As String = Main.fDB.FileInfo.BackupFolder.Replace("\", "/")
        ' Typed into the first cabinet, which the file shows again when it is opened.
        Dim First As Integer = Main.txtContents.ArticleID
        ' Makes CloseFile write a backup, counted after the close.
        Preferences.iBackupAfterClose = True
        Main.txtContents.SetContents(RTF_Subs.MakeRTF("typed notes"), First, "")
        ' The typed word leaves an undo step in the box, so the check after closing has something
        ' to clear.
        Main.txtContents.txtContents.txtContents.txtContents.SelectedText = " more"
        Main.mContentsChanged = True
        Assert.True(Main.txtContents.CanUndo())

        ' Closing sits outside Try so the checks that follow see the closed state.
        CallMember(Main, "CloseFile")
        Assert.False(Main.fDB.IsOpen)
        ' Nothing is left to undo or redo: Mono's undo of the emptied box would end the program.
        Assert.False(Main.txtContents.CanUndo())
        Assert.False(Main.tbUndo.Enabled OrElse Main.tbRedo.Enabled OrElse Main.miUndo.Enabled OrElse Main.miRedo.Enabled)
        Assert.False(Preferences.FileIsOpen(FileName))
        Assert.Empty(Labels(Main.lstCabinet))
        Assert.False(Main.lstCabinet.Visible)
        Assert.False(Main.miCloseFile.Enabled)
        Assert.False(Main.timBackupTimer.Enabled)
        Assert.DoesNotContain("sample", Main.Text)
        Assert.Single(Directory.GetFiles(BackupFolder, "sample (*).flr_backup"))

        OpenInMainForm(FileName)
        Try
            ' Reopening shows the same article with the typed text, so the close saved the unsaved
            ' contents.
            Assert.Equal(First, Main.txtContents.ArticleID)
            Assert.Contains("typed notes", Main.txtContents.GetText())
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

End Class
