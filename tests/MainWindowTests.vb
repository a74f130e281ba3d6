''' <summary>
''' The main window as the program starts it: the file named on the command line opened, its
''' cabinets listed, and the lists below filled as an article above is selected.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartWithFileListsCabinetsAndSelectingOneFillsItsDrawers()
        Dim Work, Projects As Integer
        Dim FileName As String = NewSampleFile(Work, Projects)
        ' The preferences of the older version still stand beside the current ones.
        Dim Older As String = Path.Combine(Path.GetDirectoryName(FileName), "Fabrikam Labs", "Filer 4.0")
        Directory.CreateDirectory(Older)
        File.WriteAllText(Path.Combine(Older, "Preferences.ini"), "")
        Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(FileName), "Fabrikam Labs", "NoteFiler 1"))
        ' The start's first step, here where an error reaches the test.
        Preferences.LoadPreferences()
        Dim Main As frmMain = MainForm()
        GlobalVars.gStartupFile = FileName
        Try
            If Not Main.Visible Then
                Main.Show()
            Else
                If Main.fDB.IsOpen Then CallMember(Main, "CloseFile")
                CallMember(Main, "frmMain_Load", Main, EventArgs.Empty)
            End If
            Assert.True(Main.fDB.IsOpen)
            Assert.True(Main.lstCabinet.Visible)
            Assert.True(Main.miEdit.Enabled)
            Assert.Equal({gDefaultCabinetText, "Home", "Work"}, Labels(Main.lstCabinet))

            Main.lstCabinet.SelectItem(Work)
            Assert.Equal({"Projects"}, Labels(Main.lstDrawer))
            Main.lstDrawer.SelectItem(Projects)
            Assert.Equal({"Plans"}, Labels(Main.lstFolder))

            ' Another cabinet empties the lists below its drawers.
            Main.lstCabinet.SelectItem(CInt(Main.fDB.AllChildrenOfParent(0, "ID", "ORDER BY Title").Rows(0)(0)))
            Assert.Empty(Labels(Main.lstDrawer))
            Assert.Empty(Labels(Main.lstFolder))
        Finally
            GlobalVars.gStartupFile = ""
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub AStartLeavesTheFilesOpenInAnotherRunningCopyOpen()
        Dim Work, Projects As Integer
        Dim FileName As String = NewSampleFile(Work, Projects)
        ' Another copy of the program started on the file; it shares the preferences folder.
        Dim Other As New ProcessStartInfo("mono", """" & GetType(frmMain).Assembly.Location & """ """ & FileName & """") With {.UseShellExecute = False}
        Using Copy As Process = Process.Start(Other)
            Try
                For i As Integer = 1 To 200
                    If Preferences.FileIsOpen(FileName) Then Exit For
                    ' The copy asks for the clipboard, which an earlier test may have left this process owning.
                    Application.DoEvents()
                    Threading.Thread.Sleep(100)
                Next
                Assert.True(Preferences.FileIsOpen(FileName))
                Preferences.LoadPreferences()
                Assert.True(Preferences.FileIsOpen(FileName))
            Finally
                Copy.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ListsStandTwoByTwoBesideTheContentsOrInARowOnTop()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Preferences.iListboxesOnTop = False
            Main.RepositionListboxes()
            Assert.Equal(Main.lstCabinet.Top, Main.lstDrawer.Top)
            Assert.True(Main.lstFolder.Top > Main.lstCabinet.Bottom)
            Assert.Equal(Orientation.Vertical, Main.SplitPane.Orientation)

            Preferences.iListboxesOnTop = True
            Main.RepositionListboxes()
            Assert.Equal(Orientation.Horizontal, Main.SplitPane.Orientation)
            Assert.Equal(Main.lstCabinet.Top, Main.lstItem.Top)
            Assert.True(Main.lstItem.Left > Main.lstFolder.Right)
        Finally
            Preferences.iListboxesOnTop = False
            CallMember(Main, "CloseFile")
        End Try
    End Sub

End Class
