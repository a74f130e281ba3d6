Imports System.IO

''' <summary>
''' The File menu's jobs: close, backup, compact, import, export, merge helpers, rename and delete.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Saves the contents, makes the backup and the compaction the preferences ask for, closes the
    ''' database and takes it off the open-files list, then leaves the window as it is with no file.
    ''' </summary>
    Public Sub CloseFile()
        Dim Message As String = ""
        If fDB.IsOpen Then
            SaveContents()
            If iBackupAfterClose Then
                Backup(fDB.FileInfo.BackupFolder & "\" & fDB.FileInfo.NameOnly, ".flr_backup", False, True, Message)
            End If
            If iCompactOnClose Then Compact(True)
            Preferences.RemoveFileFromOpenFilesList(fDB.FileInfo.FullPath)
            fDB.CloseDatabase()
        End If
        timBackupTimer.Enabled = False
        ClearAll()
        ' Mono keeps the emptied box's undo, and undoing it there ends the program.
        txtContents.txtContents.txtContents.txtContents.ClearUndo()
        ' No article is shown now, so a file opened next loads its first article even where the IDs match.
        txtContents.ArticleID = 0
        HideListboxes()
        ' Mono leaves the keyboard on a hidden list, which takes a key as typing into an empty list.
        Me.Focus()
        DisableMenus()
        Me.Text = "NoteFiler 1.0"
    End Sub

    ''' <summary>
    ''' File > Backup: a time-stamped backup in the file's backup folder.
    ''' </summary>
    Private Sub Backup()
        Dim Message As String = ""
        If Backup(fDB.FileInfo.BackupFolder & "\" & fDB.FileInfo.NameOnly, ".flr_backup", False, True, Message) Then
            SetStatusText("Backup Complete.")
        Else
            MsgBox("The backup could not be made. " & Message)
        End If
    End Sub

    ''' <summary>
    ''' Writes the open file as an export (Restore reads it back) named FileName, the time stamp if
    ''' asked, and Extension, then keeps only the newest iMaxBackups backups of this file.
    ''' </summary>
    Private Function Backup(ByVal FileName As String, ByVal Extension As String, ByVal Overwrite As Boolean, ByVal AppendTimeStamp As Boolean, ByRef Message As String) As Boolean
        If Not Directory.Exists(fDB.FileInfo.BackupFolder) Then Directory.CreateDirectory(fDB.FileInfo.BackupFolder)
        Backup = Filer_2012.Export.ExportFile(fDB, FileName, Extension, Overwrite, "Backing up...", "", AppendTimeStamp, Message)
        RemoveOldBackups(fDB.FileInfo.BackupFolder, fDB.FileInfo.NameOnly, Extension, iMaxBackups)
    End Function

    ''' <summary>
    ''' Quiet leaves out the message that tells how it went (closing compacts quietly).
    ''' </summary>
    Private Sub Compact(ByVal Quiet As Boolean)
        Dim ErrStr As String = ""
        Dim Message As String
        SetStatusText("Compacting...")
        If fDB.CompactDatabase(ErrStr) Then
            Message = "Compact Complete."
        Else
            Message = "The file could not be compacted. " & ErrStr
        End If
        SetStatusText(Message)
        If Not Quiet Then MsgBox(Message)
    End Sub

    ''' <summary>
    ''' Adds the articles of an export (4.0 or 3.0), a tab-separated text or a Filer 2.1 database to
    ''' the open file as one undo step, then shows them. The importers tell that they are done.
    ''' </summary>
    Private Sub Import()
        With dlgOpen
            .Title = "Choose a file to import..."
            .InitialDirectory = FolderExists(Preferences.iLastVisitedImportFolder)
            .FileName = ""
            .DefaultExt = ".flr_export"
            .Filter = "NoteFiler Export (*.flr_export)|*.flr_export|Text (*.txt)|*.txt|Filer 2.1 (*.mdb)|*.mdb|All Files (*.*)|*.*"
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Preferences.iLastVisitedImportFolder = FolderGivenFullPath(.FileName)
                If Filer_2012.Import.ImportFile(.FileName, fDB, fDB.Undo.GetUndoID("Import"), False, False, True) Then
                    ShowFirstCabinet()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the open file in the export format that Import and Merge read.
    ''' </summary>
    Private Sub Export()
        Dim ErrStr As String = ""
        With dlgSave
            .Title = "Specify a name for the export file..."
            .InitialDirectory = FolderExists(Preferences.iLastVisitedExportFolder)
            .FileName = fDB.FileInfo.NameOnly
            .DefaultExt = ".flr_export"
            .Filter = "NoteFiler Export (*.flr_export)|*.flr_export"
            .OverwritePrompt = True
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Preferences.iLastVisitedExportFolder = FolderGivenFullPath(.FileName)
                Dim fi As New FileInfo(.FileName)
                If Filer_2012.Export.ExportFile(fDB, StripFilenameExtension(.FileName), fi.Extension, True, "Exporting...", "Export Complete.", False, ErrStr) Then
                    MsgBox("The file was exported to '" & .FileName & "'.")
                Else
                    MsgBox("The file could not be exported. " & ErrStr)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows the first cabinet after the articles were replaced or added.
    ''' </summary>
    Private Sub ShowFirstCabinet()
        Populate(lstCabinet, 0)
        If lstCabinet.lstList.Items.Count > 0 Then
            ShowItemGivenID(DirectCast(lstCabinet.lstList.Items(0), FilerListBox.FilerListItem).ID)
        End If
    End Sub

    ''' <summary>
    ''' Renames a chosen file; the open file is closed first and opened again under its new name.
    ''' </summary>
    Private Sub RenameFile()
        Dim OldName As String
        Dim NewName As String
        Dim WasOpen As Boolean
        SaveContents()
        OldName = ChooseFile("Choose a NoteFiler database to rename...")
        If OldName = "" Then Exit Sub
        With dlgSave
            .Title = "Specify the new name for '" & Path.GetFileName(OldName) & "'..."
            .InitialDirectory = FolderGivenFullPath(OldName)
            .FileName = Path.GetFileNameWithoutExtension(OldName)
            .DefaultExt = ".flr"
            .Filter = "NoteFiler (*.flr)|*.flr"
            .OverwritePrompt = False
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            NewName = .FileName
        End With
        If File.Exists(NewName) Then
            MsgBox("The file '" & NewName & "' exists already. Please choose another name.")
            Exit Sub
        End If
        WasOpen = IsOpenFile(OldName)
        If WasOpen Then CloseFile()
        Try
            File.Move(OldName, NewName)
        Catch ex As Exception
            MsgBox("The file could not be renamed: " & ex.Message)
            NewName = OldName
        End Try
        If WasOpen Then OpenFile(NewName)
    End Sub

    ''' <summary>
    ''' Deletes a chosen file, and its backups and report where frmDeleteFile's choices ask; the
    ''' open file is closed first.
    ''' </summary>
    Private Sub DeleteFile()
        Dim FileName As String
        Dim Folder As String
        Dim NameOnly As String
        SaveContents()
        FileName = ChooseFile("Choose a NoteFiler database to delete...")
        If FileName = "" Then Exit Sub
        Dim Dialog As New frmDeleteFile
        Dialog.infMessage.InfoText = Replace(Dialog.infMessage.InfoText, "%1", FileName)
        Dialog.ShowDialog(Me)
        If Dialog.OkayClicked Then
            Folder = FolderGivenFullPath(FileName)
            NameOnly = Path.GetFileNameWithoutExtension(FileName)
            If IsOpenFile(FileName) Then CloseFile()
            Try
                Kill(FileName)
                ' The backup folder and the report are named as FilerDatabase and the report wizard name them.
                If Dialog.chkDeleteBackups.Checked Then RemoveOldBackups(Folder & "\Backups", NameOnly, ".flr_backup", 0)
                If Dialog.chkDeleteReport.Checked AndAlso File.Exists(Folder & "\" & NameOnly & ".rtf") Then Kill(Folder & "\" & NameOnly & ".rtf")
            Catch ex As Exception
                MsgBox("The file could not be deleted: " & ex.Message)
            End Try
        End If
        Dialog.Dispose()
    End Sub

    Private Function ChooseFile(ByVal Title As String) As String
        With dlgOpen
            .Title = Title
            .InitialDirectory = FolderExists(Preferences.iLastVisitedOpenFolder)
            .FileName = ""
            .DefaultExt = ".flr"
            .Filter = "NoteFiler (*.flr)|*.flr"
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Return .FileName
        End With
        Return ""
    End Function

    Private Function IsOpenFile(ByVal FileName As String) As Boolean
        Return fDB.IsOpen AndAlso Path.GetFullPath(FileName).ToLower = fDB.FileInfo.FullPath.ToLower
    End Function

#Region " Merge table "

    ''' <summary>
    ''' The Merge table holds, for each note of both files, its path of titles (CookieCrum), its
    ''' fields and the file it came from.
    ''' </summary>
    Private Function CreateTemporaryMergeTable() As Boolean
        Dim ErrStr As String = ""
        fDB.ExecuteNonQuery("DROP TABLE IF EXISTS [Merge]", ErrStr)
        fDB.ExecuteNonQuery("CREATE TABLE [Merge] (RowID INTEGER PRIMARY KEY, CookieCrum TEXT, Contents TEXT, Template TEXT," & _
                            " TemplateForChildren TEXT, Created TEXT, Edited TEXT, ID INTEGER, IsImportDB INTEGER)", ErrStr)
        Return ErrStr = ""
    End Function

    ''' <summary>
    ''' The titles from the cabinet down to Level, tab-delimited: "Work" + Tab + "Meetings".
    ''' </summary>
    Private Function CookieCrum(ByVal Level As Integer) As String
        Dim i As Integer
        CookieCrum = mTitles(0)
        For i = 1 To Level
            CookieCrum &= vbTab & mTitles(i)
        Next
    End Function

    Private Sub AddRecordToMergeTable(ByVal DestDB As FilerDatabase, ByVal IsImportDB As Boolean, ByVal ID As Integer, ByVal CookieCrum As String, _
                                      ByVal Contents As Object, ByVal Template As Object, ByVal TemplateForChildren As Object, _
                                      ByVal Created As String, ByVal Edited As String)
        Dim ErrStr As String = ""
        DestDB.DB.ExecuteNonQuery("INSERT INTO [Merge] (CookieCrum, Contents, Template, TemplateForChildren, Created, Edited, ID, IsImportDB)" & _
                                  " VALUES (?, ?, ?, ?, ?, ?, ?, ?)", ErrStr, _
                                  CookieCrum, Contents, Template, TemplateForChildren, Created, Edited, ID, IsImportDB)
    End Sub

#End Region

End Class
