#Region " Imports "

Imports System.IO

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Properites "

    ''' <summary>
    ''' Only one database is open per process. If one is already open here, a new instance of the
    ''' program is started with the file name as its argument.
    ''' </summary>
    Private Sub OpenFile(ByVal FileName As String)
        ' Filled in by OpenDatabase when opening fails, then shown to the user or checked for the
        ' edition-limit text.
        Dim Status As String = ""

        ' Check to see if the file the user wants to try to open is already open in the program...
        If Not Preferences.FileIsOpen(FileName) Then

            ' Open the file within this process...
            If Not fDB.IsOpen Then

                ' Try to open the database...
                If fDB.OpenDatabase(FileName, True, Status) Then
                    Dim List As System.Windows.Forms.ListBox

                    ' Update some tracking variables, insert it into the MRU List,
                    ' show the listboxes and toolbar buttons, and show the title 
                    ' for the file in the title bar.
                    Preferences.AddFileToOpenFileList(FileName)

                    ' Other misc file opening activities...
                    If fDB.IsOpen Then
                        txtContents.Enabled = True
                        ShowListboxes()
                        MRU.Add(FileName, True)
                        Preferences.iLastOpenDatabase = FileName
                        Preferences.SavePreferences()

                        ' Load the report options for this database...
                        goReportOpts.ReadFromString(fDB.GetConfiguration())

                        ' Update page units to points instead of inches.  This change was made in version 0.0.5.0
                        ' to correct potential units problems in printing.
                        With goReportOpts.PageLayout
                            ' Values above the limits are divided by 100. A height of 1100 becomes
                            ' 11. Values already at or below 100 (height) or 85 (width) are left
                            ' alone, so a layout that was converted before is not divided again.
                            If .PageHeight > 100 Then .PageHeight = .PageHeight / 100
                            If .PageWidth > 85 Then .PageWidth = .PageWidth / 100
                        End With

                        ' Populate the cabinet level list box...
                        Populate(lstCabinet, 0)
                        ' Cleared after the new cabinets are loaded, so history entries from the
                        ' previous file are not followed.
                        NavHistory.Clear()

                        ' This will ensure the first item in the cabinet listbox is selected
                        ' which will cause all of the lower listboxes and contents box to load...
                        If ListboxSubs.ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet).Items.Count > 0 Then ListboxSubs.ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet).SelectedIndex = 0

                        ' Runs after MRU.Add, so the menu already includes this file.
                        UpdateRecentFilesMenuItems()

                        ' Show the proper text in the title bar...
                        Me.Text = fDB.TitleBarText

                        BackupCounter = 0        ' Start the backup countdown again...
                        timBackupTimer.Enabled = True

                        gFocusItem = FocusItem.Cabinet
                        lstCabinet.Focus()
                        List = lstCabinet.lstList
                        If (List.Items.Count > 0) AndAlso (List.SelectedIndex = 0) Then
                        End If

                        EnableMenus()
                        ' Reapplies the saved font, which also repositions the list boxes for the
                        ' new file's lists.
                        UpdateFont(Preferences.iFontName, Preferences.iFontSize)

                        ' Clear the undo queue...
                        fDB.Undo.Clear()
                    End If

                Else
                    ' Any status containing "Lite" takes the edition-limit dialog path instead of
                    ' a plain message box.
                    If InStr(Status, "Lite") > 0 Then
                        Dim sMsg As String
                        sMsg = Status
                        sMsg = sMsg & vbCrLf & vbCrLf & "If you find NoteFiler to be helpful in your note taking and catagorizing activities, please consider upgrading to the Pro edition of NoteFiler. The Pro edition does not limit the number of articles that can be entered in a database."
                        frmLiteEditionLimit.SetMessage(sMsg)
                        frmLiteEditionLimit.ShowDialog()
                        ' A form shown with ShowDialog is only hidden when dismissed; Close
                        ' disposes it so the default instance is recreated on next use.
                        frmLiteEditionLimit.Close()
                    Else
                        MsgBox(Status)
                    End If
                End If

            Else    ' Open the file in another process...
                ' Ensure the new window does not inherit the current window's layout:
                Preferences.SetIgnoreWindowSettings(True)

                ' Open the file in another process...
                Shell(Application.ExecutablePath & " """ & FileName & """", AppWinStyle.NormalFocus)

            End If

        Else
            MsgBox("The file you're trying to open is already open.")
        End If
    End Sub

    Private Sub Restore()
        Dim Errstr As String = ""
        Dim UndoID As Integer
        Dim List As System.Windows.Forms.ListBox

        If MsgBox("IMPORTANT: The Restore command will replace the entire contents of the currently open database with the contents of a backup you select." & vbCrLf & vbCrLf & "NoteFiler will create a copy of this file named 'Before Last Restore.flr' prior to restoring in case you find that you regret restoring the database. Also keep in mind that you can use the Undo command to undo the Retore operation." & vbCrLf & vbCrLf & "Are you certain you want to continue restoring from a backup?", MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Important note about restoring...") = MsgBoxResult.Yes Then
            ' Get the backup name...
            SaveTo("Before Last Restore.flr", True)
            ' SaveTo above has already closed and reopened the database, and it makes the copy
            ' even if this dialog is cancelled.
            With dlgOpen
                .Title = "Choose a Backup to Restore From"
                .InitialDirectory = FolderExists(fDB.FileInfo.BackupFolder)
                .DefaultExt = ".flr_backup"
                .Filter = "NoteFiler Backup (*.flr_backup)|*.flr_backup"
                .FileName = fDB.FileInfo.NameOnly & " (*.flr"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' Get an undo ID for this restore operation, specifying that this is
                    ' a restore command as the ID parameter.  This will cause the current
                    ' undo tables to be deleted...
                    UndoID = fDB.Undo.GetUndoID("Restore")

                    ' Import the file...
                    If Filer_2012.Import.ImportFile(.FileName, fDB, UndoID, True, True, False, "Importing...", "Import Complete.", Nothing) Then

                        ' Clean up and show the user the results of the restore...
                        Populate(lstCabinet, 0)
                        ' A restored database with no cabinets skips the display step and still
                        ' reports success.
                        List = ListboxSubs.ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet)
                        If List.Items.Count > 0 Then
                            ShowItemGivenID(DirectCast(List.Items.Item(0), FilerListBox.FilerListItem).ID, True)
                        End If
                        MsgBox("Restore was successful.")
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub ProgramResized(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitPane.Resize
        Call RepositionListboxes()
    End Sub

    ''' <summary>
    ''' Keeps showing the Save dialog until the user picks a path other than the current file, or
    ''' cancels. Errstr is cleared here and never filled. Returns True only when the copy was
    ''' reopened.
    ''' </summary>
    Private Function SaveAs(ByRef Errstr As String) As Boolean
        Dim OrigFullFileName As String
        Dim FI1 As System.IO.FileInfo
        Dim FI2 As System.IO.FileInfo
        Dim ShowNameError As Boolean

        SaveAs = False        ' Assume failure...
        Errstr = ""
        ShowNameError = True
        Do While ShowNameError = True
            ShowNameError = False
            If fDB.IsOpen Then
                If fDB.FileInfo.FullPath <> "" Then
                    OrigFullFileName = fDB.FileInfo.Folder & "\" & fDB.FileInfo.NameOnly & ".flr"

                    With dlgSave
                        .Title = "Specify a file name and path for your duplicate file..."
                        .InitialDirectory = FolderExists(Preferences.iLastVisitedSaveFolder)
                        .DefaultExt = ".flr"
                        .Filter = "NoteFiler (*.flr)|*.flr"
                        .OverwritePrompt = True  ' Automatically display the "Do You Want To Overwrite This File" message if necessary...
                        .FileName = ""
                        If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            Preferences.iLastVisitedSaveFolder = FolderGivenFullPath(.FileName)

                            ' Prevent the user from trying to copy this file onto itself.
                            FI1 = New System.IO.FileInfo(fDB.FileInfo.FullPath)
                            FI2 = New System.IO.FileInfo(.FileName)

                            ' This reads as (A = B) = False, so the copy goes ahead only when the
                            ' paths differ. Lower-casing both treats "Notes.flr" and "NOTES.flr"
                            ' as the same file.
                            If FI1.FullName.ToLower = FI2.FullName.ToLower = False Then
                                Application.UseWaitCursor = True

                                ' Save the existing database...
                                CloseFile()

                                ' Delete the current document, if it exists...
                                Try
                                    ' CloseFile above saves and releases the database before the
                                    ' file is deleted or copied. Errors from Kill are ignored, so
                                    ' any failure shows up in File.Copy.
                                    If FI2.Exists Then Kill(FI2.FullName)
                                Catch ex As Exception
                                End Try

                                ' Copy the file to the new document, overwriting one that exists if necessary...
                                Try
                                    ' File.Copy without the overwrite flag throws if the target
                                    ' still exists. On failure the original file is reopened and
                                    ' the error is shown.
                                    File.Copy(FI1.FullName, FI2.FullName)
                                Catch ex As Exception
                                    OpenFile(FI1.FullName)
                                    Application.UseWaitCursor = False
                                    MsgBox("The file could not be copied: " & ex.Message)
                                    Exit Function
                                End Try

                                ' The new copy becomes the open file; the original stays closed.
                                OpenFile(FI2.FullName)

                                ' Make sure everything went well...
                                If fDB.IsOpen Then
                                    SaveAs = True
                                    MsgBox("Save As was successful. Please note that you are now editing this file: " & FI2.FullName)
                                Else
                                    MsgBox("An error unexpected occured when trying to open the newly saved file.")
                                End If

                                Application.UseWaitCursor = False

                            Else    ' User is trying to save to the current file...
                                Beep()
                                MsgBox("You cannot save the current file to itself. Please choose a different name for your Save As file.")
                                ' Sends the loop round again so the user is asked for a different
                                ' name.
                                ShowNameError = True
                            End If
                        Else            ' User cancelled out of the Save As dialog, don't display any error messages
                            ShowNameError = False
                        End If
                    End With

                Else
                    ShowNameError = False
                End If
            Else
                ShowNameError = False
            End If
        Loop

    End Function

    ''' <summary>
    ''' Filename is a bare name; the copy is placed in the same folder as the open database. Returns
    ''' False when the target is the open file, when deleting fails, or when the copy fails. This
    ''' includes an existing target with OverwriteExisting False, because File.Copy will not
    ''' overwrite.
    ''' </summary>
    Private Function SaveTo(ByVal Filename As String, ByVal OverwriteExisting As Boolean) As Boolean
        Dim CurFile As FileInfo
        Dim SaveToFile As FileInfo

        SaveTo = False
        CurFile = New FileInfo(fDB.FileInfo.FullPath)
        SaveToFile = New FileInfo(CurFile.Directory.ToString & "\" & Filename)

        'Delete the current document, if necessary...
        Application.UseWaitCursor = True    ' This process may take a bit...
        If CurFile.FullName.ToLower = SaveToFile.FullName.ToLower = False Then
            Try
                If SaveToFile.Exists Then
                    If OverwriteExisting Then Kill(SaveToFile.FullName)
                End If
            Catch ex As Exception
                Application.UseWaitCursor = False
                Return False
            End Try

            'Save the database...
            CloseFile()

            'Copy the file to the new document, overwriting one that exists if necessary...
            Try
                File.Copy(CurFile.FullName, SaveToFile.FullName)
            Catch ex As Exception
                OpenFile(CurFile.FullName)
                Application.UseWaitCursor = False
                Return False
            End Try

            ' Reopens the original file, not the copy, so editing carries on in the original.
            ' OpenFile also clears the undo queue and navigation history and restarts the backup
            ' countdown.
            OpenFile(CurFile.FullName)

        Else
            Application.UseWaitCursor = False
            Return False
        End If
        Application.UseWaitCursor = False
        Return True
    End Function

    Private Sub SelectAll()
        txtContents.Focus()
        txtContents.SelectAll()
    End Sub

    Private Function ContentsHasFocus() As Boolean

        If txtContents.HasFocus Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' There are nine fixed slots, so MRU entries past index 8 are never shown. The separator
    ''' appears only when at least one entry exists.
    ''' </summary>
    Private Sub UpdateRecentFilesMenuItems()
        ' Hide all the menu items...
        miRecent1.Visible = False
        miRecent2.Visible = False
        miRecent3.Visible = False
        miRecent4.Visible = False
        miRecent5.Visible = False
        miRecent6.Visible = False
        miRecent7.Visible = False
        miRecent8.Visible = False
        miRecent9.Visible = False
        miRecentSeparator.Visible = False

        If MRU.Count > 0 Then
            miRecent1.Text = MRU(0)
            miRecent1.Visible = True
            miRecentSeparator.Visible = True
        End If

        If MRU.Count > 1 Then
            miRecent2.Text = MRU(1)
            miRecent2.Visible = True
        End If

        If MRU.Count > 2 Then
            miRecent3.Text = MRU(2)
            miRecent3.Visible = True
        End If

        If MRU.Count > 3 Then
            miRecent4.Text = MRU(3)
            miRecent4.Visible = True
        End If

        If MRU.Count > 4 Then
            miRecent5.Text = MRU(4)
            miRecent5.Visible = True
        End If

        If MRU.Count > 5 Then
            miRecent6.Text = MRU(5)
            miRecent6.Visible = True
        End If

        If MRU.Count > 6 Then
            miRecent7.Text = MRU(6)
            miRecent7.Visible = True
        End If

        If MRU.Count > 7 Then
            miRecent8.Text = MRU(7)
            miRecent8.Visible = True
        End If

        If MRU.Count > 8 Then
            miRecent9.Text = MRU(8)
            miRecent9.Visible = True
        End If

    End Sub

    Public Function FocusListLevel() As FilerListBox.FilerListLevel

        Select Case gFocusItem
            Case FocusItem.Cabinet : Return FilerListBox.FilerListLevel.ltCabinet
            Case FocusItem.Drawer : Return FilerListBox.FilerListLevel.ltDrawer
            Case FocusItem.Folder : Return FilerListBox.FilerListLevel.ltFolder
            Case FocusItem.Item : Return FilerListBox.FilerListLevel.ltItem
            Case FocusItem.Contents : Return FilerListBox.FilerListLevel.ltContents
            Case Else : Return FilerListBox.FilerListLevel.ltUnknown
        End Select

    End Function

    ''' <summary>
    ''' The contents box has no list control, so Contents and unknown focus both give Nothing;
    ''' callers must check for it.
    ''' </summary>
    Public Function FocusControl() As Object

        Select Case gFocusItem
            Case FocusItem.Cabinet : Return lstCabinet
            Case FocusItem.Drawer : Return lstDrawer
            Case FocusItem.Folder : Return lstFolder
            Case FocusItem.Item : Return lstItem
            Case FocusItem.Contents : Return Nothing
            Case Else : Return Nothing
        End Select

    End Function

#End Region

#Region " User Interface Subs "

    ''' <summary>
    ''' DisableMenus also turns off tbDuplicate, tbMoveTo, tbCopyTo and miInsertPicture, which this
    ''' method leaves as they are.
    ''' </summary>
    Public Sub EnableMenus()
        miEdit.Enabled = True
        miFormat.Enabled = True
        miReport.Enabled = True
        miSearch.Enabled = True
        miTemplates.Enabled = True
        miCloseFile.Enabled = True
        miSaveFileAs.Enabled = True
        miSave.Enabled = True
        miCompactFile.Enabled = True
        miBackupFile.Enabled = True
        miMerge.Enabled = True
        miImport.Enabled = True
        miExport.Enabled = True
        miRestore.Enabled = True

        miPrint.Enabled = True
        tbPrint.Enabled = True
        tbBackup.Enabled = True
        tbClose.Enabled = True
        tbCopy.Enabled = True
        tbCut.Enabled = True
        tbPaste.Enabled = True
        tbDelete.Enabled = True
        tbFind.Enabled = True
        tbReplace.Enabled = True

        UpdateMenuItemText()

        ' Some changes for version 0.0.6.
        miInsertObjectLink.Enabled = True

    End Sub

    Public Sub DisableFormatMenuItems()
        miBold.Enabled = False
        miItalic.Enabled = False
        miUnderline.Enabled = False
        miStrikeOut.Enabled = False
        miSuperscript.Enabled = False
        miSubscript.Enabled = False
        miFont.Enabled = False
        miFontColor.Enabled = False
        miFontSizeLarger.Enabled = False
        miFontSizeSmaller.Enabled = False
        miLeftJustify.Enabled = False
        miRightJustify.Enabled = False
        miCenterJustify.Enabled = False
        miParagraphIndents.Enabled = False
        miBullets.Enabled = False
        miClearAll.Enabled = False
        miSelectionToPlainText.Enabled = False
        miInsertPicture.Enabled = False
    End Sub

    Public Sub EnableFormatMenuItems()
        miBold.Enabled = True
        miItalic.Enabled = True
        miUnderline.Enabled = True
        miStrikeOut.Enabled = True
        miSuperscript.Enabled = True
        miSubscript.Enabled = True
        miFont.Enabled = True
        miFontColor.Enabled = True
        miFontSizeLarger.Enabled = True
        miFontSizeSmaller.Enabled = True
        miLeftJustify.Enabled = True
        miRightJustify.Enabled = True
        miCenterJustify.Enabled = True
        miParagraphIndents.Enabled = True
        miBullets.Enabled = True
        miClearAll.Enabled = True
        miSelectionToPlainText.Enabled = True
        miInsertPicture.Enabled = True
    End Sub

    Public Sub DisableMenus()
        miEdit.Enabled = False
        miFormat.Enabled = False
        miReport.Enabled = False
        miSearch.Enabled = False
        miTemplates.Enabled = False
        miCloseFile.Enabled = False
        miSaveFileAs.Enabled = False
        miSave.Enabled = False
        miCompactFile.Enabled = False
        miBackupFile.Enabled = False
        miMerge.Enabled = False
        miImport.Enabled = False
        miExport.Enabled = False
        miRestore.Enabled = False

        miPrint.Enabled = False
        tbPrint.Enabled = False
        tbBackup.Enabled = False
        tbClose.Enabled = False
        tbCopy.Enabled = False
        tbCut.Enabled = False
        tbPaste.Enabled = False
        tbDelete.Enabled = False
        tbDuplicate.Enabled = False
        tbFind.Enabled = False
        tbReplace.Enabled = False
        tbMoveTo.Enabled = False
        tbCopyTo.Enabled = False
        tbUndo.Enabled = False
        tbRedo.Enabled = False
        ' Mono runs the shortcut of an item under the disabled Edit menu.
        miUndo.Enabled = False
        miRedo.Enabled = False

        miInsertObjectLink.Enabled = False

        miInsertPicture.Enabled = False

    End Sub

    ''' <summary>
    ''' DisableInput keeps menus, toolbar, lists and contents from taking input during a long job,
    ''' such as writing a report; EnableInput gives it back.
    ''' </summary>
    Public Sub EnableInput()
        tbMainMenu.Enabled = True
        pnlToolbar.Enabled = True
        SplitPane.Enabled = True
        Me.UseWaitCursor = False
    End Sub

    Public Sub DisableInput()
        tbMainMenu.Enabled = False
        pnlToolbar.Enabled = False
        SplitPane.Enabled = False
        Me.UseWaitCursor = True
    End Sub

#End Region

#Region " Misc Subs "

    ''' <summary>
    ''' Sizes outside 8 to 16 inclusive are ignored entirely, name included. The preferences are
    ''' updated before the font is built, so they keep the new values even if construction throws.
    ''' In that case the previous goProgramFont is applied again.
    ''' </summary>
    Public Sub UpdateFont(ByVal FontName As String, ByVal FontSize As Single)
        If FontSize >= 8.0# And FontSize <= 16.0# Then
            Preferences.iFontName = FontName
            Preferences.iFontSize = FontSize
            Try
                goProgramFont = New System.Drawing.Font(FontName, FontSize)
                If Not IsNothing(goProgramFont) Then
                    goLabelFont = New System.Drawing.Font(FontName, FontSize, Drawing.FontStyle.Bold)
                End If
            Catch ex As Exception
            End Try

            If Not IsNothing(goProgramFont) Then
                tbStatusBar.Font = goProgramFont

                ' Update the Font of all of the listboxes...
                lstCabinet.SetFont(goProgramFont)
                lstDrawer.SetFont(goProgramFont)
                lstFolder.SetFont(goProgramFont)
                lstItem.SetFont(goProgramFont)

                ' Update the Font of the contents, as well..
                txtContents.UpdateFont()

                ' Reposition all of the listboxes based on the new Font size...
                RepositionListboxes()

                lblToolTip.Font = goProgramFont
            End If
        End If
    End Sub

    Public Sub SetStatusText(ByVal Text As String)
        lblStatusText.Text = Text
        tbStatusBar.Refresh()
        StatusTimer.Enabled = True
    End Sub

    Public Sub ClearStatusText()
        ' Runs the timer's handler at once instead of waiting for the interval.
        StatusTimer_Tick(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Returns the ID of the item after the selection. If the selection is the last item, it
    ''' returns the one before. With three items and index 2 selected, it returns item 1's ID.
    ''' Returns -1 when nothing is selected or the list has a single item.
    ''' </summary>
    Private Function NextID(ByVal lstList As System.Windows.Forms.ListBox) As Integer
        Dim ListItem As FilerListBox.FilerListItem
        Dim List As System.Windows.Forms.ListBox

        NextID = -1
        List = lstList
        With List
            If .SelectedIndex <> -1 And .SelectedIndex < (.Items.Count - 1) Then
                ListItem = CType(lstList.Items(lstList.SelectedIndex + 1), FilerListBox.FilerListItem)
                NextID = ListItem.ID
            ElseIf .SelectedIndex <> -1 And .SelectedIndex > 0 Then
                ListItem = CType(lstList.Items(lstList.SelectedIndex - 1), FilerListBox.FilerListItem)
                NextID = ListItem.ID
            End If
        End With

    End Function

    ''' <summary>
    ''' An empty label is returned at once, and Illegal and Note are left exactly as the caller
    ''' passed them. Otherwise the label is cleaned, then rejected if it matches an existing label
    ''' in List ignoring case. For example, "Notes" clashes with "NOTES". On a clash the result is
    ''' "" and Illegal is True.
    ''' </summary>
    Public Function ReturnVerifiedTitle(ByVal List As System.Windows.Forms.ListBox, ByVal Label As String, ByRef Illegal As Boolean, ByRef Note As String) As String
        Dim OrigLabel As String
        Dim sFindString As String
        Dim ListItem As FilerListBox.FilerListItem
        Dim Count As Integer

        If Label = "" Then Return Label

        ' Clean the label of carriage returns, linefeeds, tabs etc...
        Illegal = False
        Note = ""
        OrigLabel = Label
        Label = Replace(Label, vbCr, "")
        Label = Replace(Label, vbLf, "")
        Label = Replace(Label, vbTab, " ")
        Label = Trim(Label)
        ' Note is set only when cleaning changed something. "\tA\r\n" becomes "A" and gets the
        ' note.
        If Label <> OrigLabel Then
            OrigLabel = Label
            Note = "The label was modified to remove carriage returns, linefeeds, tabs, and leading or trailing spaces."
        End If

        ' Check the list to make sure the new label is not a duplicate...
        ReturnVerifiedTitle = OrigLabel
        If IsNothing(List) = False Then
            With List
                sFindString = UCase(Label)
                For Count = 0 To (.Items.Count - 1)
                    ListItem = CType(.Items(Count), FilerListBox.FilerListItem)
                    If UCase(ListItem.Label) = sFindString Then
                        ReturnVerifiedTitle = ""
                        Illegal = True
                        Note = "The specified label cannot be used because it already exists in the current list."
                        Exit For
                    End If
                Next
            End With
        End If
    End Function

    ''' <summary>
    ''' Finds the article's ancestors and selects each level's list box in turn. Returns True only
    ''' when the ID is found in the last list; an ID whose parent is -1 returns False without
    ''' changing the lists.
    ''' </summary>
    Public Function ShowItemGivenID(ByVal ID As Integer, Optional ByVal ForceReload As Boolean = False) As Boolean
        Dim ParentID As Integer
        Dim Kid As Integer
        Dim Node As String
        Dim NodeArray() As String
        Dim Level As FilerListBox.FilerListLevel
        Dim List As System.Windows.Forms.ListBox
        Dim ItemCount As Integer

        ' Show the Article that corresponds to the passed in ID value...
        If fDB.GetParent(ID) <> -1 Then
            ' Builds the chain upward until GetParent gives -1. For item 42 in folder 17, drawer
            ' 5, cabinet 2 and root 1, Node ends as "42,17,5,2,1".
            Node = CStr(ID)
            ParentID = fDB.GetParent(ID)
            Do
                If ParentID = -1 Then Exit Do
                Node = Node & "," & CStr(ParentID)
                ParentID = fDB.GetParent(ParentID)
            Loop

            ' At this point, "Node" should contain a string with each parent ID between the 
            ' Archive and the current ID value.  Now create an array of strings from which we
            ' can select items in each of the listboxes...
            NodeArray = Split(Node, ",")

            ' The data is loaded and the listboxes are populated quite fast, therefore we're 
            ' ready to populate all of the listboxes in one fell swoop...
            Level = FilerListBox.FilerListLevel.ltCabinet
            Populate(lstCabinet, 0)

            ' Now select each parent starting with the Archive item...
            For Kid = (UBound(NodeArray) - 1) To 0 Step -1
                ' Runs from the second-to-last entry down to 0, so the top root entry is never
                ' selected. In the example it selects 2, 5, 17 and then 42, moving Level down one
                ' list each pass.
                ListboxSubs.FilerListBoxGivenFilerListLevel(Level).SelectItem(CInt(NodeArray(Kid)))

                ' Select the listbox item and give it the focus if this is the last load...
                If Kid = 0 Then
                    List = ListboxSubs.ListBoxGivenFilerListType(Level)
                    If List.Items.Count > 0 Then
                        For ItemCount = 0 To (List.Items.Count - 1)
                            If DirectCast(List.Items(ItemCount), FilerListBox.FilerListItem).ID = ID Then
                                ListboxSubs.FilerListBoxGivenFilerListLevel(Level).Focus()
                                List.SelectedIndex = ItemCount
                                ' Loads the contents for the found item and passes ForceReload
                                ' through so the caller can force a reload of the same article.
                                LoadContents(Me, New FilerListBox.FilerListboxEventArgs(ListboxSubs.FilerListBoxGivenFilerListLevel(Level), ListboxSubs.ListBoxGivenFilerListType(Level), Level, ID, fDB.GetParent(ID), ForceReload))
                                Return True
                            End If
                        Next
                    End If
                End If

                ' Determine the next level to loop through...
                Level += 1
            Next
        End If

    End Function

    ''' <summary>
    ''' Calls the resize handler because the item sizes change with the display style.
    ''' </summary>
    Public Sub ShowToolbarText()
        Dim Count As Integer

        With tbStandard
            For Count = 0 To (.Items.Count - 1)
                .Items(Count).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                .Items(Count).ImageAlign = ContentAlignment.TopCenter
                .Items(Count).TextAlign = ContentAlignment.BottomCenter
                .Items(Count).TextImageRelation = TextImageRelation.ImageAboveText
            Next
        End With
        Call frmMain_Resize(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Calls the resize handler again after the text is removed, for the same reason.
    ''' </summary>
    Public Sub HideToolbarText()
        Dim Count As Integer

        With tbStandard
            For Count = 0 To (.Items.Count - 1)
                .Items(Count).DisplayStyle = ToolStripItemDisplayStyle.Image
            Next
        End With
        Call frmMain_Resize(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' The current ID is read again after the dialog closes and shown, so the lists reflect the
    ''' move or copy.
    ''' </summary>
    Private Sub MoveToOrCopyTo(ByVal Copy As Boolean)
        dlgMoveToForm = New frmMoveTo
        If Copy = True Then
            dlgMoveToForm.CopyTo(ListboxSubs.CurrentID())
        Else
            dlgMoveToForm.MoveTo(ListboxSubs.CurrentID())
        End If

        dlgMoveToForm.ShowDialog(Me)
        ShowItemGivenID(ListboxSubs.CurrentID())
        dlgMoveToForm.Dispose()
        dlgMoveToForm = Nothing

    End Sub


    ''' <summary>
    ''' Hands the open database to the contents control when it asks for one.
    ''' </summary>
    Private Sub txtContents_QueryDataSource(ByRef FilerDB As FilerDatabase)
        FilerDB = fDB
    End Sub

    ''' <summary>
    ''' The label sits beside the pointer, 12 pixels right of the list's inner control, and one item
    ''' height plus 6 pixels above the row. With 16-pixel items, it is 22 pixels above.
    ''' </summary>
    Public Sub ShowToolTip(ByVal TipText As String, ByVal X As Integer, ByVal Y As Integer, ByVal List As FilerListBox, ByVal ItemIndex As Integer)
        Dim TopMargin As Integer

        ' When list tooltips are turned off in preferences, the label is left untouched.
        If Preferences.iEnableListboxToolTips = False Then Exit Sub

        ' Set the tooltips' properties...
        With lblToolTip
            .Visible = False
            ' Mono sizes a bordered AutoSize label too low to draw its line unless it measures
            ' as GDI+ draws.
            .UseCompatibleTextRendering = True
            .Text = TipText
            .Left = X + List.Left + List.ListControl.Left + 12
            TopMargin = tbMainMenu.Height + SplitPane.Top + List.Top + SplitPane.Margin.Top
            ' Under Mono the label stands taller than a row; its own height keeps it off the pointer,
            ' where it would take the mouse from the list, whose MouseLeave hides it.
            .Top = (Y + TopMargin + List.ListControl.Top) - (Math.Max(List.lstList.GetItemRectangle(ItemIndex).Height, .Height) + 6)
            .Visible = True
        End With


    End Sub

    ''' <summary>
    ''' ListParent may be Nothing, in which case only the label is hidden.
    ''' </summary>
    Public Sub HideToolTip(ByVal ListParent As System.Windows.Forms.Panel)
        If lblToolTip.Visible = True Then
            lblToolTip.Visible = False
            If IsNothing(ListParent) = False Then ListParent.Refresh()
        End If
    End Sub

    Private Sub txtContents_SelectionChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs) Handles txtContents.ContentsSelectionChanged, moTextFormatting.SelectionChanged
        Dim BoldIsOn As Boolean
        Dim ItalicIsOn As Boolean
        Dim UnderlineIsOn As Boolean
        Dim StrikeOutIsOn As Boolean

        ' And on the style flags gives a non-zero value when the flag is set, which converts to
        ' True.
        BoldIsOn = e.Style And FontStyle.Bold
        ItalicIsOn = e.Style And FontStyle.Italic
        UnderlineIsOn = e.Style And FontStyle.Underline
        StrikeOutIsOn = e.Style And FontStyle.Strikeout

        miBold.Checked = BoldIsOn
        miItalic.Checked = ItalicIsOn
        miUnderline.Checked = UnderlineIsOn
        miSuperscript.Checked = e.Superscript
        miSubscript.Checked = e.Subscript
        miStrikeOut.Checked = StrikeOutIsOn
        ' Any other alignment leaves the three justify checks as they were.
        Select Case e.HorizontalAlignment
            Case HorizontalAlignment.Left
                miLeftJustify.Checked = True
                miCenterJustify.Checked = False
                miRightJustify.Checked = False
            Case HorizontalAlignment.Center
                miLeftJustify.Checked = False
                miCenterJustify.Checked = True
                miRightJustify.Checked = False
            Case HorizontalAlignment.Right
                miLeftJustify.Checked = False
                miCenterJustify.Checked = False
                miRightJustify.Checked = True
        End Select
        miBullets.Checked = e.Bullets
    End Sub

    Public Sub ClearAll()
        lstCabinet.Clear()
        lstDrawer.Clear()
        lstFolder.Clear()
        lstItem.Clear()
        txtContents.Clear()

        ' Hide template labels...
        lblForChildren.Visible = False
        lblTemplate.Visible = False
        NavHistory.Clear()
        ' Emptying the box raised its text-changed event; an empty box is no edit to be saved.
        mContentsChanged = False
    End Sub

    Private Sub txtContents_QueryDateCreated(ByVal ID As Integer, ByRef DateAsText As String) Handles txtContents.QueryDateCreated
        ' Return the date created as per the database object...
        DateAsText = fDB.GetDateCreated(ID)
        If DateAsText <> "" Then
            ' Remove fractions of seconds from the stamp...
            If DateAsText.Length > 4 Then
                DateAsText = DateAsText.Substring(0, DateAsText.Length - 4)
            End If
        Else
            DateAsText = "Unknown"
        End If
    End Sub

    Private Sub txtContents_QueryDateModified(ByVal ID As Integer, ByRef DateAsText As String) Handles txtContents.QueryDateModified
        ' Return the date modified as per the database object...
        DateAsText = fDB.GetDateEdited(ID)
        If DateAsText <> "" Then
            ' Remove fractions of seconds from the stamp...
            If DateAsText.Length > 4 Then
                DateAsText = DateAsText.Substring(0, DateAsText.Length - 4)
            End If
        Else
            DateAsText = "Unknown"
        End If
    End Sub

    ''' <summary>
    ''' A cabinet has no parent, so the event from the cabinet list does nothing.
    ''' </summary>
    Private Sub lstCabinet_MoveFocusToParent(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstItem.MoveFocusToParent, lstFolder.MoveFocusToParent, lstDrawer.MoveFocusToParent, lstCabinet.MoveFocusToParent
        Select Case e.ListLevel
            Case FilerListBox.FilerListLevel.ltDrawer : lstCabinet.Focus()
            Case FilerListBox.FilerListLevel.ltFolder : lstDrawer.Focus()
            Case FilerListBox.FilerListLevel.ltItem : lstFolder.Focus()
        End Select
    End Sub

#End Region

    Private Sub miHelp_UsersGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelp_UsersGuide.Click
        SaveContents()
        Dim PDFFileName As String = Application.StartupPath & "\NoteFiler 1.0 User's Guide.pdf"
        ' Dir returns an empty string when the file is not found.
        If Dir(PDFFileName) = "" Then
            Beep()
            MsgBox("The User's Guide could not be located. Please try uninstalling and then reinstalling SKY Index to restore the User's Guide to your computer.", MsgBoxStyle.Information, "Notice")
        Else
            Try
                System.Diagnostics.Process.Start(PDFFileName)
            Catch ex As Exception
                MsgBox("SKY Index was not able to open the User's Guide. Error message: " & ex.Message, MsgBoxStyle.Information, "Notice")
            End Try
        End If
    End Sub

    Private Sub miHelp_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelp_About.Click
        SaveContents()
        frmAbout.ShowDialog(Me)
    End Sub

    Private Sub miShowLowestLevel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miShowLowestLevel.Click
        SaveContents()
        Dim FalseGrandID As String = ""
        ' FalseGrandID is passed ByRef to the call and is not shown.
        MsgBox(CStr(fDB.LowestLevelGivenArticleID(ListboxSubs.CurrentID, FalseGrandID)))
    End Sub

End Class
