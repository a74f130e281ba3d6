Imports System.IO
Imports System.Environment
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Menu Items "

#End Region

#Region " Friends "

#End Region

#Region " Handles Form, not Controls "

#Region " NavDisable "

    ''' <summary>
    ''' The list boxes and the contents box get the database through this handler, so they receive
    ''' whatever fDB holds at the moment of the call.
    ''' </summary>
    Private Sub QueryDataSource(ByRef FilerDB As FilerDatabase) Handles lstCabinet.QueryDataSource, lstDrawer.QueryDataSource, _
                                                                        lstFolder.QueryDataSource, lstItem.QueryDataSource, _
                                                                        txtContents.QueryDataSource
        FilerDB = fDB
    End Sub

#End Region

    Private Sub DrawPanelBorders()
        Using g1 As System.Drawing.Graphics = SplitPane.Panel1.CreateGraphics()
            SplitPanel1_Paint(Me, New PaintEventArgs(g1, _
                                                     SplitPane.Panel1.ClientRectangle))
        End Using
        Using g2 As System.Drawing.Graphics = SplitPane.Panel2.CreateGraphics()
            SplitPanel2_Paint(Me, New PaintEventArgs(g2, _
                                                     SplitPane.Panel2.ClientRectangle))
        End Using
    End Sub
    Private Sub SplitPanel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitPane.Panel1.Paint
        With SplitPane.Panel1
            If .BackColor <> gThemeColors.DialogBackColor.Color Then .BackColor = gThemeColors.DialogBackColor.Color
            RepositionListboxes()
            Using g As System.Drawing.Graphics = .CreateGraphics
                DrawBorder(g, .ClientRectangle, 7, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, _
                           gThemeColors.BorderNormal.Color, gThemeColors.DialogBackColor.Color, True)
            End Using
        End With
    End Sub

#End Region

#Region " Menu Handlers "

#Region " File "

    Private Sub NewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miNewFile.Click, tbFileNew.Click
        SaveContents()
        mHelpContext = HelpContexts.NewFile
        NewFile("Specify a name for your NoteFiler database...", False)
    End Sub
    Private Sub OpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFileOpen.Click, miOpenFile.Click
        SaveContents()
        mHelpContext = HelpContexts.Open
        SelectFileToOpen()
    End Sub

    Private Sub RecentFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles miRecent1.Click, miRecent2.Click, miRecent3.Click, miRecent4.Click, miRecent5.Click _
        , miRecent6.Click, miRecent7.Click, miRecent8.Click, miRecent9.Click
        SaveContents()
        Dim method As ToolStripMenuItem = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)
        Dim index As Integer
        ' The second character of the menu caption is read as the entry's 1-based number, so a
        ' caption with "3" in that position opens MRU.Path(2). Only a single digit is read, which
        ' covers the nine entries handled here.
        index = Convert.ToInt16(Mid(method.Text, 2, 1)) - 1

        If File.Exists(MRU.Path(index)) Then
            OpenFile(MRU.Path(index))
        Else
            'File.Exists does not recognize files with an extra last character,
            'so see if the name is the same (except for the last character):
            Dim fi As New FileInfo(MRU.Path(index))
            ' A ".flr4" path is retried without its last character. The shortened path is stored
            ' in the list first. It no longer ends in ".flr4", so the recursive call can pass this
            ' point only once.
            If fi.Extension = ".flr4" Then
                Dim c As String = fi.FullName.Substring(0, fi.FullName.Length - 1)
                MRU.Path(index) = c
                RecentFile_Click(sender, e)
                Exit Sub
            End If
            MsgBox("The file '" & MRU.Path(index) & "' could not be found. " & _
                    "It has either been renamed, moved or deleted." & vbCrLf & vbCrLf & _
                    "The file has been removed from the recent files list.")
            MRU.Remove(index, True)
            UpdateRecentFilesMenuItems()
        End If
    End Sub

    Private Sub NewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miNewItem.Click
        SaveContents()
        NewArticle(ListboxSubs.CurrentFilerListLevel)
    End Sub

    Private Sub SaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSaveFileAs.Click
        SaveContents()
        Dim Message As String
        Message = ""
        mHelpContext = HelpContexts.SaveAs
        SaveAs(Message)
    End Sub

    Private Sub miRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRestore.Click
        SaveContents()
        mHelpContext = HelpContexts.Restore
        Restore()
    End Sub

    Private Sub CloseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCloseFile.Click, tbClose.Click
        CloseFile()
    End Sub

    Private Sub BackupFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBackupFile.Click, tbBackup.Click
        SaveContents()
        mHelpContext = HelpContexts.Backup
        Backup()
    End Sub

    Private Sub Merge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miMerge.Click
        Merge()
    End Sub

    Private Sub CompactFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCompactFile.Click
        SaveContents()
        mHelpContext = HelpContexts.Compact
        Compact(False)
    End Sub

    Private Sub Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miImport.Click
        SaveContents()
        mHelpContext = HelpContexts.Import
        Import()
    End Sub

    Private Sub Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miExport.Click
        SaveContents()
        Me.Export()
    End Sub

    Private Sub Preferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPreferences.Click
        SaveContents()
        frmPreferences.ShowDialog(Me)
    End Sub

    Private Sub ReportConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miReportConfiguration.Click
        SaveContents()
        frmReportOptions.ShowDialog(Me)
    End Sub

    Private Sub GenerateReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miGenerateReport.Click, tbPrint.Click, miPrint.Click
        SaveContents()

        Dim frmRep As frmReportWizard = New frmReportWizard()
        If Not frmRep Is Nothing Then
            'Report wizard form is loaded
            frmRep.ShowDialog(Me)
            frmRep.Close()
            frmRep.Dispose()
            frmRep = Nothing
        End If

    End Sub

    Private Sub Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miQuit.Click
        SaveContents()
        Me.Hide()
        Me.Dispose()
    End Sub

#End Region

#Region " Edit "

    Private Sub Undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbUndo.Click, miUndo.Click

        ' Text undo is used only while the contents box has focus and can undo. Otherwise the
        ' database undo runs. SaveContents is not called here, so unsaved typing stays in the text
        ' box's own undo buffer.
        If gFocusItem = FocusItem.Contents AndAlso txtContents.CanUndo Then
            txtContents.Undo()
            UpdateUndoMenuItem(fDB.Undo)
            UpdateRedoMenuItem(fDB.Undo)
        Else
            fDB.Undo.Undo()
        End If

    End Sub

    Private Sub Redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbRedo.Click, miRedo.Click
        SaveContents()
        If gFocusItem = FocusItem.Contents AndAlso txtContents.CanRedo Then
            txtContents.Redo()
            UpdateUndoMenuItem(fDB.Undo)
            UpdateRedoMenuItem(fDB.Undo)
        Else
            fDB.Undo.Redo()
        End If
    End Sub

    Private Sub Rename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRenameItem.Click, RenameMenuItem.Click
        SaveContents()
        ' Builds the same arguments a list box supplies for a rename, taking the parent from the
        ' database, so the menu path also goes through RenameItem.
        Dim args As New FilerListBox.FilerListboxEventArgs(ListboxSubs.CurrentFilerListBox, ListboxSubs.CurrentFilerListBox.ListControl, _
                                                           ListboxSubs.CurrentFilerListType, ListboxSubs.CurrentID, _
                                                           fDB.GetParent(ListboxSubs.CurrentID))
        RenameItem(sender, args)
    End Sub

    Private Sub Find_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFindAll.Click, tbFind.Click
        SaveContents()
        frmFindAll.StartPosition = FormStartPosition.CenterParent
        frmFindAll.Show(Me)
    End Sub

    Private Sub Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFindAndReplace.Click, tbReplace.Click
        SaveContents()

        MsgBox("The Lite Edition of NoteFiler does not include the Find and Replace feature." _
                & " If this is something that you would like, please purchase the Pro edition of NoteFiler." _
                    , MsgBoxStyle.OkOnly)
    End Sub

#End Region

#Region " Contents "

    Private mQueueFirstItem As FilerListBox.FilerListboxEventArgs

    ''' <summary>
    ''' Most commands call this first, so typed text is written to the database as an "Edit
    ''' Contents" undo step before the command reads or changes articles.
    ''' </summary>
    Public Sub SaveContents()
        Dim Message As String
        'If the contents of the contents box have changed, save them and clear the contents changed flag.
        If mContentsChanged Then
            mContentsChanged = False
            Message = ""
            fDB.PutContents(txtContents.ArticleID, txtContents.GetText, "", _
                            fDB.Undo.GetUndoID("Edit Contents"), Message)
        End If
    End Sub

    Private Sub LoadContents(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstItem.LoadContents, _
                                                lstFolder.LoadContents, lstDrawer.LoadContents, lstCabinet.LoadContents
        Dim Message As String = ""
        Dim sContents As String = ""
        Dim TemplateName As String
        SaveContents()          'Save unsaved information in Contents control
        mQueueFirstItem = Nothing
        'Load the Contents box without setting the ContentChanged flag
        If (txtContents.ArticleID <> e.ArticleID) Or (e.ForceReload) Then
            sContents = fDB.GetContents(e.ArticleID, Message)
            txtContents.SetContents(sContents, e.ArticleID, Message)
            NavHistory.AddID(e.ArticleID)
            'Message has the name of the template used for the current Article
            If Message = "" Then
                lblTemplate.Visible = False
            Else
                lblTemplate.Text = "Template: " & Message
                lblTemplate.Visible = True
            End If
            TemplateName = fDB.GetTemplateForChildren(e.ArticleID)
            If TemplateName = "" Then
                'No template is used to create new children of this Article
                lblForChildren.Visible = False
            Else
                lblForChildren.Text = "Children Tpl: " & TemplateName
                lblForChildren.Visible = True
            End If
        End If
    End Sub

    Private Sub txtContents_IDChanged(ByVal sender As Object, ByVal e As Contents.ContentsEventArgs) Handles txtContents.IDChanged
        UpdateMenuItemText()
    End Sub

    Private Sub txtContents_ContentsChanged(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsTextChanged
        mContentsChanged = True
        ' Each change to the text holds back the scheduled backup in timBackupTimer_Tick until six
        ' quiet ticks have passed.
        PauseCounter = 0
        ' While the text box can undo, the menu names the text edit. Otherwise UpdateUndoMenuItem
        ' sets it from the database undo list.
        If txtContents.CanUndo Then
            miUndo.Text = "Undo edit text"
            ' The focus handler may just have turned Undo off for an empty undo list.
            miUndo.Enabled = True
            tbUndo.Enabled = True
        Else
            UpdateUndoMenuItem(fDB.Undo)
        End If
        ' Mono's text box takes Ctrl+Z itself, before the menu's shortcut, so Undo_Click does not
        ' set the redo label that an undone edit gives. The label is asked for only while the box
        ' can redo or still names its edit, not from the file on every key typed.
        If txtContents.CanRedo OrElse miRedo.Text = "Redo edit text" Then UpdateRedoMenuItem(fDB.Undo)
    End Sub

    Private Sub txtContents_ContentsGotFocus(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsGotFocus
        gFocusItem = FocusItem.Contents
        UpdateMenuItemText()
    End Sub

    Private Sub txtContents_ContentsLostFocus(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsLostFocus
    End Sub

    Private Sub txtContents_DisableFormatMenuItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.DisableFormatMenuItems
        DisableFormatMenuItems()
    End Sub

    Private Sub txtContents_EnableFormatMenuItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.EnableFormatMenuItems
        EnableFormatMenuItems()
    End Sub

#End Region

#Region " View menu "
    ''' <summary>
    ''' Moves articles whose parent row no longer exists under a new "*Unlinked Items" article.
    ''' Every change uses one undo ID, so a single undo covers the whole pass.
    ''' </summary>
    Private Sub RevealUnlinkedItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevealUnlinkedItemsToolStripMenuItem.Click
        Dim i As Integer
        Dim UndoID As Integer = fDB.Undo.GetUndoID("Reveal Unlinked Items")
        Dim NewId As Integer
        Dim msg As String = ""
        Dim dt As DataTable
        dt = fDB.ExecuteQuery("SELECT ID, Parent FROM [FilerData] WHERE (ID > 0) AND (Parent <> 0)", msg)

        Dim b As Boolean = False
        Dim ToItem As String = ""

        SaveContents()
        If IsNothing(dt) = False Then
            If dt.Rows.Count > 0 Then
                ' The "*Unlinked Items" article is created before the scan. It is added whenever
                ' any non-root row has a parent, even if no orphan is found afterwards.
                NewId = fDB.AddArticle(-1, "*Unlinked Items", 0, "", "", "", "", "", UndoID, b, msg)
                ' Only the reparenting runs inside the transaction. The new article above is added
                ' outside it.
                fDB.BeginTransaction()
                For i = 0 To dt.Rows.Count - 1
                    ToItem = ToItem & CInt(dt.Rows(i)(0)) & ", " & CInt(dt.Rows(i)(1)) & vbCrLf
                    ' A row that names itself as parent is made top level (parent 0) instead of
                    ' being moved under "*Unlinked Items".
                    If CStr(dt.Rows(i)(0)) = CStr(dt.Rows(i)(1)) Then
                        fDB.PutParentID(CInt(dt.Rows(i)(0)), 0, UndoID, msg)
                    Else
                        Dim dt2 As DataTable
                        dt2 = fDB.ExecuteQuery("SELECT ID FROM [FilerData] WHERE ID = " & CInt(dt.Rows(i)(1)), msg)
                        If IsNothing(dt2) = False Then
                            ' A row counts as orphaned only when the parent lookup reported no
                            ' message and returned no row. Such a row is moved under "*Unlinked
                            ' Items".
                            If msg = "" AndAlso dt2.Rows.Count = 0 Then
                                fDB.PutParentID(CInt(dt.Rows(i)(0)), NewId, UndoID, msg)
                                ' Writes the article's current label and edit date back unchanged,
                                ' inside the same undo step.
                                fDB.PutLabel(CInt(dt.Rows(i)(0)), fDB.GetLabel(CInt(dt.Rows(i)(0))), fDB.GetDateEdited(CInt(dt.Rows(i)(0))), UndoID, msg)
                            End If
                            dt2.Dispose()
                            dt2 = Nothing
                        End If
                    End If
                Next
                fDB.EndTransaction()
            End If
            dt.Dispose()
            dt = Nothing
        End If

        ' Rebuilds the cabinet list from root 0 and selects its first entry, because the
        ' reparenting changes what each level shows.
        Populate(lstCabinet, 0)
        ListboxSubs.ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet).SelectedIndex = 0
    End Sub

#End Region

#Region " Edit 2 (tree) "

    Private Sub Cut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCut.Click, tbCut.Click, CutMenuItem.Click
        ClipboardCut(fDB.Undo.GetUndoID("Cut"))
    End Sub

    Private Sub Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopy.Click, tbCopy.Click, CopyMenuItem.Click
        ClipboardCopy(True)
    End Sub

    Private Sub CopyWithoutChildren(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCopyWithoutChildren.Click
        ClipboardCopy(False)
    End Sub

    Private Sub miDuplicateWithoutChildren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDuplicateWithoutChildren.Click
        ' Goes through the system clipboard like Duplicate, replacing the user's copied data.
        ' Nothing happens while the contents box has focus.
        If gFocusItem <> FocusItem.Contents Then
            ClipboardCopy(False)
            ClipboardPaste(fDB.Undo.GetUndoID("Duplicate (w/o children)"))
        End If
    End Sub

    Private Sub Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miPaste.Click, tbPaste.Click, PasteMenuItem.Click
        ClipboardPaste(fDB.Undo.GetUndoID("Paste"))
    End Sub

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDelete.Click, tbDelete.Click, DeleteMenuItem.Click
        ClipboardDelete(fDB.Undo.GetUndoID("Delete"))
    End Sub

    Private Sub SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSelectAll.Click, SelectAllMenuItem.Click
        SelectAll()
    End Sub

    Private Sub Duplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDuplicateItem.Click, _
                        tbDuplicate.Click, DuplicateMenuItem.Click
        Dim UndoID As Integer
        ' Duplicating goes through the system clipboard, so it replaces whatever the user had
        ' copied. Nothing happens while the contents box has focus.
        If gFocusItem <> FocusItem.Contents Then
            ClipboardCopy(True)
            UndoID = fDB.Undo.GetUndoID("Duplicate")
            ClipboardPaste(UndoID)
        End If
    End Sub

#End Region

#Region " Move and Copy functions "

    Private Sub MoveToAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToAgainMenuItem.Click, miMoveToAgain.Click
        Dim NewItem As String = ""
        Dim ID As Integer
        SaveContents()
        ' -1 means no earlier Move To destination is recorded.
        If gLastMoveToParentID <> -1 Then
            ID = ListboxSubs.CurrentID
            If fDB.GetParent(ID) <> gLastMoveToParentID AndAlso ID <> gLastMoveToParentID Then
                ' The moved article, the levels below it and the destination's level must fit
                ' within the four list levels. With levels numbered 0 to 3, an article with one
                ' level below it moved under a parent at level 2 gives 1 + 2 + 1 = 4 and is
                ' refused. Under a parent at level 1 it gives 3 and is allowed.
                If ListboxSubs.LevelsBelowGivenObject(ID) + CInt(ListboxSubs.FilerListLevelGivenID(gLastMoveToParentID)) + 1 < 4 Then
                    'Perform the Move To
                    fDB.PutParentID(ID, gLastMoveToParentID, fDB.Undo.GetUndoID("Move To"), NewItem)
                    ShowItemGivenID(ID, False)
                Else
                    MsgBox("Moving the selected Article would result in an Article becoming" & _
                            " inaccesible because it would be a child Article of an Item", MsgBoxStyle.Information, _
                            "Cannot perform Move Again")
                End If
            Else
                'The Current Article is already directly below the destination Article, or is the destination itself.
                MsgBox("You are trying to move the destination of the last Move To command to be a child Article" & _
                        " of itself. You cannot do this.")
            End If
        Else
            MsgBox("You must use the Move To command before you can use the Move To Again command.")
        End If
    End Sub
    Private Sub MoveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMoveTo.Click, miMoveTo.Click, MoveToMenuItem.Click
        SaveContents()
        MoveToOrCopyTo(False)
    End Sub

    Private Sub CopyTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCopyTo.Click, miCopyTo.Click, CopyToMenuItem.Click
        SaveContents()
        MoveToOrCopyTo(True)
    End Sub

#End Region

#End Region

#Region " Cut Copy Paste"


#Region " Cut Copy Paste Function "

    ''' <summary>
    ''' Returns True whenever a list has focus. In the contents box it returns True only when
    ''' non-empty selected text was copied without an exception. ClipboardCut uses this result to
    ''' decide whether to delete.
    ''' </summary>
    Public Function ClipboardCopy(ByVal CopyChildren As Boolean) As Boolean
        '***************************************************************************************************************************************
        '*  ClipboardCopy
        '*  Purpose:        Ctrl+Insert/Ctrl+C/Edit Copy/Copy button
        '*                  Copies to the clipboard the currently selected Item/Folder/Drawer/Cabinet or Article.
        '*                  If the Contents has focus then it makes a copy of the selected text.
        '*  Dependencies:   CopyTree
        '*  Parameters:     CopyChildren
        '*  Return value:   Return True if the copy was successful
        '***************************************************************************************************************************************

        'Cabinets, Drawers, Folders, Items and Articles

        Dim b As Boolean = False

        If gFocusItem = FocusItem.Contents Then
            'If the contents box has the focus then copy the selected text (if any)
            Try
                If txtContents.SelectedText <> "" Then
                    ' Clearing first removes any "FilerRecs" data, so a later paste into the lists
                    ' cannot reuse an earlier article copy once text has been copied.
                    System.Windows.Forms.Clipboard.Clear()
                    txtContents.Copy()
                    b = True
                End If
            Catch e As Exception
                'Do nothing
            End Try
        Else
            SaveContents()
            Dim ID As Integer
            ID = ListboxSubs.CurrentID
            'Copy the current Article, then all of its children
            Dim CBRecord As Clipboard_.ClipboardRecord
            CBRecord = Clipboard_.CopyTree(fDB, ID, CopyChildren)
            System.Windows.Forms.Clipboard.Clear()
            ' The tree is stored as text under "FilerRecs". ClipboardPaste rebuilds it with
            ' ClipboardRecord(Text). It only pastes when both this format and FilerFormat.Name are
            ' present.
            System.Windows.Forms.Clipboard.SetData("FilerRecs", CBRecord.ToString)
            SetStatusText("Article Copied")
            b = True
        End If
        UpdateMenuItemText()
        Return b
    End Function

    ''' <summary>
    ''' Precondition: below the cabinet level, the list one level up must have a selected item.
    ''' Otherwise the cast of its SelectedItem is Nothing and reading ID throws. At the cabinet
    ''' level the parent is 0. LB is always set to the current list box.
    ''' </summary>
    Private Function IDOfSelectedInParentListbox(ByRef LB As FilerListBox) As Integer
        'Selected ID of a listbox is either the index of the selected item, or the ID
        'number that is the Article ID of a Cabinet, Drawer, Folder or Folder listitem.

        '***************************************************************************************************************************************
        '*  IDOfSelectedInParentListbox
        '*  Purpose:        Returns the ID of the parent of the currently selected listbox item
        '*  Dependencies:   ListBoxGivenFilerListType
        '*  Parameters:     None
        '*  Return value:   ID of the parent item
        '***************************************************************************************************************************************

        'which is one level up.
        LB = ListboxSubs.CurrentFilerListBox 'This should be the right listbox
        Dim level As FilerListBox.FilerListLevel = ListboxSubs.CurrentFilerListLevel()
        If level = FilerListBox.FilerListLevel.ltItem Then 'Listbox 3 contains items
            Return DirectCast(ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltFolder).SelectedItem, FilerListBox.FilerListItem).ID
        ElseIf level = FilerListBox.FilerListLevel.ltFolder Then
            Return DirectCast(ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltDrawer).SelectedItem, FilerListBox.FilerListItem).ID
        ElseIf level = FilerListBox.FilerListLevel.ltDrawer Then
            Return DirectCast(ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet).SelectedItem, FilerListBox.FilerListItem).ID
        Else
            Return 0
        End If
    End Function
    ' Paste a Article or Item into the current Item.
    Public Sub ClipboardPaste(ByVal UndoID As Integer)
        '***************************************************************************************************************************************
        '*  ClipboardPaste
        '*  Purpose:        Ctrl+V or Edit Paste or Paste button
        '*                  Paste text into the Contents window if focus is in the Contents window.
        '*                  Paste either an item, a folder or drawer into listbox #3 if the parent of the
        '*                  selected item is the cabinet level
        '*                  Paste a folder into listbox #3 if there is an element listbox #3 and the
        '*                  parent of the selected item is a Folder
        '*                  Paste an Article into listbox #3 if the parent of the selected item is not the cabinet
        '*  Dependencies:   IDOfSelectedInParentListbox, IDOfSelectedArticle
        '*  Parameters:     UndoID
        '*  Return value:   None
        '***************************************************************************************************************************************

        'Copy the contents from the Filer clipboard data using the Clipboard object
        Dim Message As String = ""
        Dim SelectListBox As FilerListBox = Nothing         'The listbox that the new article appears in
        If gFocusItem = FocusItem.Contents Then
            txtContents.Paste()
        Else
            SaveContents()
            If Clipboard.ContainsData(FilerFormat.Name) AndAlso Clipboard.ContainsData("FilerRecs") Then
                'Put the text from the filer clipboard into the FilerRecord
                Dim iSelect As Integer
                Dim Text As String = System.Windows.Forms.Clipboard.GetData("FilerRecs").ToString
                Dim ClipboardTree As New Clipboard_.ClipboardRecord(Text)
                Dim ParentID As Integer
                ParentID = IDOfSelectedInParentListbox(SelectListBox)
                iSelect = Clipboard_.PasteTree(fDB, ClipboardTree, ParentID, UndoID, Message, ListboxSubs.CurrentFilerListType)
                ' PasteTree returns -1 when nothing was pasted, and only a non-empty Message is
                ' shown. On success the parent's children are reloaded before the returned index
                ' is selected.
                If iSelect <> -1 Then
                    Populate(ListboxSubs.CurrentFilerListBox, ParentID)                 '81 - Repopulate the children
                    SelectListBox.SelectItem(iSelect)
                    SetStatusText("Pasted")
                Else
                    If Message <> "" Then
                        MsgBox(Message)
                        Exit Sub
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletion runs only when ClipboardCopy reports success, so an empty text selection in the
    ''' contents box deletes nothing.
    ''' </summary>
    Public Sub ClipboardCut(ByVal UndoID As Integer)
        '***************************************************************************************************************************************
        '*  ClipboardCut
        '*  Purpose:        Ctrl+X or Edit Cut or Cut button
        '*  Dependencies:   ClipboardCopy ClipboardDelete
        '*  Parameters:     UndoID
        '*  Return value:   None
        '***************************************************************************************************************************************

        If ClipboardCopy(True) Then
            'Delete the data after it has been copied.
            ClipboardDelete(UndoID)
        End If
    End Sub

    Public Sub ClipboardDelete(ByVal UndoID As Integer)
        '***************************************************************************************************************************************
        '*  ClipboardDelete
        '*  Purpose:        Delete
        '*                  Delete the selected text from the Contents window if in the Contents window
        '*                  Otherwise, delete the selected item/folder/drawer/cabinet/Article
        '*  Dependencies:   DeleteID
        '*  Parameters:     UndoID
        '*  Return value:   None
        '***************************************************************************************************************************************

        If gFocusItem = FocusItem.Contents Then
            txtContents.PressDelete()
        Else
            SaveContents()
            DeleteID(UndoID, -1)
        End If
    End Sub


#End Region

#End Region

#Region " Backups "

    ''' <summary>
    ''' Deletes the oldest matching backups, by creation time, until NumToKeep remain. A NumToKeep
    ''' of 0 removes every matching file.
    ''' </summary>
    Private Sub RemoveOldBackups(ByVal Folder As String, ByVal FileName As String, ByVal ExtensionWithPeriod As String, _
                                ByVal NumToKeep As Integer)
        'Remove all backup files that exceed the number to keep. Delete the oldest ones until only NumToKeep remain
        '
        Dim BackupFiles As System.Windows.Forms.ListBox = New System.Windows.Forms.ListBox()
        Dim NumFiles As Integer = 0
        Dim i, j As Integer
        Dim BackupName As String
        Dim fi As System.IO.FileInfo
        Dim FoundFile As String
        Dim pos As Integer
        Try
            If IsNothing(BackupFiles) = False Then
                BackupFiles.Sorted = True
                ' An error while listing files is swallowed. The list is then short or empty, and
                ' fewer or no files are removed.
                Try
                    ' Only the names that Backup writes (FileName, its time stamp, the extension)
                    ' count toward the total and may be deleted, not those of another file.
                    For Each FoundFile In My.Computer.FileSystem.GetFiles(Folder, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, FileName & " (????????-??????)" & ExtensionWithPeriod)
                        'Sort the files by creation time

                        NumFiles += 1
                        fi = New System.IO.FileInfo(FoundFile)

                        If IsNothing(fi) = False Then
                            ' Each entry is the 14-digit yyyyMMddHHmmss creation stamp, a tab,
                            ' then the full path. Because the stamp has a fixed width, the sorted
                            ' list is in time order with the oldest first.
                            BackupFiles.Items.Add(Format(fi.CreationTime, "yyyyMMddHHmmss") & vbTab & FoundFile)
                            fi = Nothing
                        End If
                    Next
                Catch e As Exception
                End Try
            End If
            'j contains the number of backup files to remove
            j = BackupFiles.Items.Count - NumToKeep

            ' Seven files with NumToKeep = 5 give j = 2, deleting entries 0 and 1, the two oldest.
            ' Fewer files than NumToKeep give a negative j, which is set to 0.
            If j < 1 Then j = 0
            For i = 0 To j - 1
                'Remove the file in the ListBox item from position 0 until there are only NumToKeep left
                BackupName = BackupFiles.Items(i).ToString
                pos = InStr(BackupName, vbTab, CompareMethod.Binary)
                If pos > 0 Then
                    BackupName = Mid(BackupName, pos + 1)
                    Try
                        ' A file that cannot be deleted stays. Newer files are not deleted in its
                        ' place.
                        Kill(BackupName)
                    Catch ex As Exception
                        'If the file is not deleted, don't retry.
                    End Try
                End If
            Next
        Catch e As Exception
            MsgBox("Could not remove old backups: " & e.Message)
        End Try
        If IsNothing(BackupFiles) = False Then BackupFiles = Nothing
    End Sub
#End Region

#Region " Counters and Timers "

    Private Sub timBackupTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timBackupTimer.Tick
        Dim ID As Integer
        'Start of the backup on schedule routine
        If iBackupOnSchedule Then
            'Increment the backup counter. If it is greater than iBackupInterval, then reset the backup counter and backup
            BackupCounter += 1
            PauseCounter += 1
            ' Zeroing PauseCounter when the interval is reached makes every scheduled backup wait
            ' at least six more ticks, even when nothing has been edited for a long time.
            If BackupCounter = iBackupInterval Then PauseCounter = 0
            ' A scheduled backup needs both the interval passed and more than five ticks since the
            ' last edit, because each edit zeroes PauseCounter. With iBackupInterval = 10 and no
            ' typing, the counter reaches 10, PauseCounter is zeroed and the backup runs on tick
            ' 16. An edit just before tick 15 pushes it to tick 20.
            If BackupCounter > iBackupInterval _
                AndAlso PauseCounter > 5 Then           '86 - was > 6 (whoops)
                BackupCounter = 0
                Dim BackupMessage As String = ""
                Backup(fDB.FileInfo.BackupFolder & "\" & fDB.FileInfo.NameOnly, ".flr_backup", False, True, BackupMessage)
                If BackupMessage = "" Then
                    SetStatusText("Backup Complete.")
                Else
                    SetStatusText(BackupMessage)
                End If
            End If
        End If

        'GotoLinkID has the ID number of the Article that we will go to
        If GotoLinkID <> -1 Then
            ID = GotoLinkID
            ' Cleared before the article is shown, so each link request is handled on one tick
            ' only.
            GotoLinkID = -1
            'Check to see if the ID exists. It may have been deleted before the link was clicked
            If fDB.ArticleExists(ID) Then
                ShowItemGivenID(ID, False)
            Else
                MsgBox("The referenced Article does not exist. You may have " &
                        "deleted it or you may have performed a copy and paste operation on" &
                        " the Article which changes the Article's ID.", MsgBoxStyle.Information)
            End If
        End If

    End Sub

    Private Sub StatusTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTimer.Tick
        ' The timer runs once: it switches itself off and restores the default status text.
        StatusTimer.Enabled = False
        lblStatusText.Text = "Press F1 for Help."
    End Sub

#End Region

#Region " Event Handlers from other objects"
    ''' <summary>
    ''' Called by the database before a delete to learn which article to select next. The four
    ''' levels are searched, and the first list holding CurrentID decides the neighbour through
    ''' NextID. If the article does not exist or is not listed, IDAfterDelete is -1 and Listbox is
    ''' left as passed in.
    ''' </summary>
    Private Sub fData_GetIDAfterDelete(ByVal CurrentID As Integer, ByRef IDAfterDelete As Integer, ByRef Listbox As FilerListBox) Handles fDB.GetIDAfterDelete
        Dim Count As Integer
        Dim i As Integer
        Dim item As FilerListBox.FilerListItem = Nothing
        Dim found As Boolean
        Dim ListB As System.Windows.Forms.ListBox = Nothing
        Dim NewID As Integer = -1

        found = False           'No item in the listbox has been found

        'Make sure that the current Article exists.
        If fDB.ArticleExists(CurrentID) Then
            For i = 0 To 3                      'For each filer list level
                ListB = ListboxSubs.FilerListBoxGivenFilerListLevel(i).lstList
                Count = ListB.Items.Count - 1   'Find the number of items at the current level
                Dim j As Integer
                For j = 0 To Count              'Loop through the current filer list box
                    'Get the item at the current position in the list
                    item = DirectCast(ListB.Items(j), FilerListBox.FilerListItem)
                    If item.ID = CurrentID Then
                        found = True                'The item has been found in listbox i
                        Listbox = ListboxSubs.FilerListBoxGivenFilerListLevel(i)
                        Exit For
                    End If
                Next
                If found Then Exit For
            Next

            'If an item has been identified to be deleted, then select the item below it.
            'If there is no item below it, then select the item above it. If there is no
            'item below or above it, set IDAfterDelete to -1.
            If found Then
                ' ListB still refers to the list holding the match, because both loops stopped on
                ' it.
                NewID = NextID(ListB)
            Else
                NewID = -1
            End If
        End If
        IDAfterDelete = NewID
    End Sub

    Private Sub fData_ListboxGivenParentID(ByVal ParentID As Integer, ByRef List As System.Windows.Forms.ListBox) Handles fDB.ListboxGivenParentID
        List = FilerListBoxGivenParentID(ParentID).ListControl
    End Sub
#End Region

    Private Sub ClearChildFilerBoxes(ByVal FilerBox As FilerListBox)
        'Clear every listbox below the given listbox
        Dim j As Integer
        ' Clears only the levels below FilerBox, up to index 3. For the last level the loop does
        ' not run.
        For j = CInt(FilerListTypeGivenFilerListbox(FilerBox)) + 1 To 4 - 1
            gFilerListbox(j).Clear()
        Next

    End Sub


End Class
