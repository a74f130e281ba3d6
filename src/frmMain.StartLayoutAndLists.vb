Imports System.IO

''' <summary>
''' Start, close and layout of the main window, and the four lists.
''' </summary>
Partial Public Class frmMain

#Region " Start and close "

    ''' <summary>
    ''' Loads the preferences and the recent-files list, sets the globals the rest of the program
    ''' reads, places the window, and opens the file named on the command line, else the last file
    ''' where the preferences ask for it.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Preferences.LoadPreferences()
        MRU.LoadFromPreferencesString(Preferences.iRecentFiles)
        UpdateRecentFilesMenuItems()

        gFilerListbox(0) = lstCabinet
        gFilerListbox(1) = lstDrawer
        gFilerListbox(2) = lstFolder
        gFilerListbox(3) = lstItem
        goConverter = txtConverter
        RTF_Subs.ExtractRTFIntro()
        goReportGen = RptGen
        FilerFormat = DataFormats.GetFormat("FilerRecs")
        tbStandard.Renderer = New tbRenderer
        For Each FilerBox As FilerListBox In gFilerListbox
            FilerBox.lstList.ContextMenu = CntxtMenu
        Next

        If Preferences.iIconText Then ShowToolbarText() Else HideToolbarText()
        AddHandler Application.Idle, AddressOf Application_Idle

        ' A window opened for a second file keeps the default place instead of covering this one.
        If Preferences.GetIgnoreWindowSettings() Then
            Preferences.SetIgnoreWindowSettings(False)
        Else
            Preferences.iWindowState.Place(Me)
        End If

        ' frmMain_Resize places the split pane; anchored to nothing, Mono's layout would move it back.
        SplitPane.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        HideListboxes()
        DisableMenus()
        UpdateMenuItemText()
        UpdateFont(Preferences.iFontName, Preferences.iFontSize)
        mLoaded = True
        frmMain_Resize(Me, e)

        If gStartupFile <> "" Then
            OpenFile(gStartupFile)
        ElseIf Preferences.iLoadLastDatabase AndAlso File.Exists(Preferences.iLastOpenDatabase) Then
            OpenFile(Preferences.iLastOpenDatabase)
        End If
    End Sub

    ''' <summary>
    ''' The clipboard may have changed while another program was active, so Paste is rechecked.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If mLoaded Then UpdateMenuItemText()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ShutDown()
    End Sub

    ''' <summary>
    ''' File > Quit disposes the form without closing it; the program ends with it.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The dialogs end by hiding themselves. Under Mono a modal dialog that ends so, with no
    ''' DialogResult, never raises its closed event, where Mono gives the windows below it back
    ''' their input; so each dialog shown modally gets Cancel as its result as it hides, as a
    ''' dialog closed by its close box has.
    ''' </summary>
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each Dialog As Form In Application.OpenForms
            If Dialog.Modal AndAlso mDialogsSeen.Add(Dialog) Then AddHandler Dialog.VisibleChanged, AddressOf Dialog_VisibleChanged
        Next
    End Sub

    Private mDialogsSeen As New HashSet(Of Form)

    Private Sub Dialog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Dialog As Form = DirectCast(sender, Form)
        If Dialog.Modal AndAlso Not Dialog.Visible AndAlso Dialog.DialogResult = DialogResult.None Then Dialog.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Closes the open file (which saves its contents and takes it off the open-files list) and
    ''' saves the preferences with the window's place and the recent files. Runs once.
    ''' </summary>
    Private Sub ShutDown()
        If gClosing Then Exit Sub
        gClosing = True
        RemoveHandler Application.Idle, AddressOf Application_Idle
        If fDB.IsOpen Then CloseFile()
        Preferences.iRecentFiles = MRU.PreferencesString()
        Preferences.SavePreferences()
    End Sub

    ''' <summary>
    ''' Ctrl+] and Ctrl+[ change the font size, Ctrl+, and Ctrl+. go back and forward: the menu
    ''' shows these keys, which a menu item cannot take as its shortcut.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso Not e.Alt Then
            Select Case e.KeyCode
                Case Keys.OemCloseBrackets : If miFontSizeLarger.Enabled Then miFontSizeLarger.PerformClick()
                Case Keys.OemOpenBrackets : If miFontSizeSmaller.Enabled Then miFontSizeSmaller.PerformClick()
                Case Keys.Oemcomma : If miBack.Enabled Then miBack.PerformClick()
                Case Keys.OemPeriod : If miForward.Enabled Then miForward.PerformClick()
                Case Else : Exit Sub
            End Select
            e.Handled = True
        End If
    End Sub

#End Region

#Region " Layout "

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not mLoaded OrElse Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ResizeToolbar()
        Dim Top As Integer = pnlToolbar.Bottom + 12
        SplitPane.SetBounds(12, Top, Me.ClientSize.Width - 24, tbStatusBar.Top - Top - 8)
        pnlOpenFileNotice.Location = New Point((Me.ClientSize.Width - pnlOpenFileNotice.Width) \ 2, Top + 40)
        Preferences.iWindowState.Remember(Me)
        Me.Invalidate()
    End Sub

    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If mLoaded Then Preferences.iWindowState.Remember(Me)
    End Sub

    ''' <summary>
    ''' The toolbar takes its natural width, no wider than the window, at the left or centred as
    ''' the preferences ask; the panel around it follows.
    ''' </summary>
    Private Sub ResizeToolbar()
        tbStandard.AutoSize = True
        tbStandard.Location = New Point(0, 0)
        If tbStandard.Width > Me.ClientSize.Width - 32 Then
            tbStandard.AutoSize = False
            tbStandard.Width = Me.ClientSize.Width - 32
        End If
        With pnlToolbar
            .Size = tbStandard.Size
            .Top = tbMainMenu.Bottom + 8
            If Preferences.iCenterToolbars Then
                .Left = (Me.ClientSize.Width - .Width) \ 2
            Else
                .Left = 16
            End If
        End With
    End Sub

    ''' <summary>
    ''' Lists beside the contents stand two by two; lists on top stand in one row. The splitter is
    ''' placed at the share of the window that the preferences keep for each layout.
    ''' </summary>
    Public Sub RepositionListboxes()
        Const Gap As Integer = 12
        Dim Lists() As FilerListBox = {lstCabinet, lstDrawer, lstFolder, lstItem}
        Dim Columns As Integer = 2
        Dim Rows As Integer = 2
        Dim Length As Integer
        Dim Percent As Single

        With SplitPane
            If Preferences.iListboxesOnTop Then
                If .Orientation <> Orientation.Horizontal Then .Orientation = Orientation.Horizontal
                Length = .Height - .SplitterWidth
                Percent = Preferences.iSplitPercentListsOnTop
                Columns = 4
                Rows = 1
            Else
                If .Orientation <> Orientation.Vertical Then .Orientation = Orientation.Vertical
                Length = .Width - .SplitterWidth
                Percent = Preferences.iSplitPercentListsOnSide
            End If
            Dim Distance As Integer = Math.Max(.Panel1MinSize, Math.Min(CInt(Length * Percent), Length - .Panel2MinSize))
            If Distance > 0 AndAlso .SplitterDistance <> Distance Then .SplitterDistance = Distance
        End With

        Dim Area As Rectangle = SplitPane.Panel1.ClientRectangle
        Dim ListWidth As Integer = (Area.Width - Gap * (Columns + 1)) \ Columns
        Dim ListHeight As Integer = (Area.Height - Gap * (Rows + 1)) \ Rows
        For i As Integer = 0 To 3
            Lists(i).SetBounds(Gap + (i Mod Columns) * (ListWidth + Gap), Gap + (i \ Columns) * (ListHeight + Gap), ListWidth, ListHeight)
        Next
        With SplitPane.Panel2
            txtContents.SetBounds(Gap, Gap, .ClientSize.Width - 2 * Gap, .ClientSize.Height - 2 * Gap)
        End With
    End Sub

    ''' <summary>
    ''' A splitter dragged by the user sets the share that RepositionListboxes keeps.
    ''' </summary>
    Private Sub SplitPane_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitPane.SplitterMoved
        If Not mLoaded Then Exit Sub
        With SplitPane
            If .Orientation = Orientation.Horizontal Then
                Preferences.iSplitPercentListsOnTop = CSng(.SplitterDistance / (.Height - .SplitterWidth))
            Else
                Preferences.iSplitPercentListsOnSide = CSng(.SplitterDistance / (.Width - .SplitterWidth))
            End If
        End With
        RepositionListboxes()
    End Sub

    Private Sub SplitPanel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitPane.Panel2.Paint
        With SplitPane.Panel2
            If .BackColor <> gThemeColors.DialogBackColor.Color Then .BackColor = gThemeColors.DialogBackColor.Color
            DrawBorder(.CreateGraphics, .ClientRectangle, 7, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, _
                       gThemeColors.BorderNormal.Color, gThemeColors.DialogBackColor.Color, True)
        End With
    End Sub

#End Region

#Region " The four lists "

    ''' <summary>
    ''' Fills FilerBox with the children of ParentID in title order. Selecting is left to the
    ''' caller.
    ''' </summary>
    Public Sub Populate(ByVal FilerBox As FilerListBox, ByVal ParentID As Integer)
        Dim Message As String = ""
        Dim Children As DataTable = fDB.AllChildrenOfParent(ParentID, "ID, Title", "ORDER BY [Title] COLLATE NOCASE", Message)
        FilerBox.lstList.BeginUpdate()
        FilerBox.Clear()
        If Children IsNot Nothing Then
            For Each Row As DataRow In Children.Rows
                FilerBox.Add(CStr(Row("Title")), CInt(Row("ID")))
            Next
        End If
        FilerBox.lstList.EndUpdate()
        FilerBox.UpdateArticleCount()
    End Sub

    ''' <summary>
    ''' Selecting an article fills the list below it and clears the lists further down; the first
    ''' child is selected by timQueue unless something is selected before it ticks.
    ''' </summary>
    Private Sub FilerBox_PopulateChildList(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstCabinet.PopulateChildList, _
                                        lstDrawer.PopulateChildList, lstFolder.PopulateChildList, lstItem.PopulateChildList
        ClearChildFilerBoxes(e.Filerbox)
        If e.ListLevel < FilerListBox.FilerListLevel.ltItem Then
            Dim Child As FilerListBox = gFilerListbox(e.ListLevel + 1)
            Populate(Child, e.ArticleID)
            If Child.lstList.Items.Count > 0 Then
                mQueueFirstItem = New FilerListBox.FilerListboxEventArgs(Child, Child.lstList, Child.ListLevel, -1, e.ArticleID)
                timQueue.Enabled = True
            End If
        End If
    End Sub

    Private Sub FilerBox_GotFocus(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstCabinet.FilerBoxGotFocus, _
                                        lstDrawer.FilerBoxGotFocus, lstFolder.FilerBoxGotFocus, lstItem.FilerBoxGotFocus
        gFocusItem = CType(e.ListLevel, FocusItem)
        UpdateMenuItemText()
    End Sub

    Private Sub FilerBox_ItemClicked(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstCabinet.ItemClicked, _
                                        lstDrawer.ItemClicked, lstFolder.ItemClicked, lstItem.ItemClicked
        UpdateMenuItemText()
    End Sub

    Private Sub FilerBox_ItemDoubleClicked(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstCabinet.ItemDoubleClicked, _
                                        lstDrawer.ItemDoubleClicked, lstFolder.ItemDoubleClicked, lstItem.ItemDoubleClicked
        SaveContents()
        RenameItem(sender, e)
    End Sub

    Private Sub FilerBox_NewClicked(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstCabinet.NewClicked, _
                                        lstDrawer.NewClicked, lstFolder.NewClicked, lstItem.NewClicked
        SaveContents()
        NewArticle(e.ListLevel)
    End Sub

    Private Sub FilerBox_DeleteID(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs) Handles lstCabinet.DeleteID, _
                                        lstDrawer.DeleteID, lstFolder.DeleteID, lstItem.DeleteID
        SaveContents()
        DeleteID(fDB.Undo.GetUndoID("Delete"), e.ArticleID)
    End Sub

    ''' <summary>
    ''' The top of the list of that level, as RepositionListboxes places it.
    ''' </summary>
    Private Sub FilerBox_QueryTop(ByVal ListType As FilerListBox.FilerListLevel, ByRef TopY As Integer) Handles lstCabinet.QueryTop, _
                                        lstDrawer.QueryTop, lstFolder.QueryTop, lstItem.QueryTop
        TopY = gFilerListbox(ListType).Top
    End Sub

#End Region

#Region " Menus "

    ''' <summary>
    ''' Names the Edit commands after what has the focus (the contents' text or an article of the
    ''' focused list) and enables what can run on it.
    ''' </summary>
    Private Sub UpdateMenuItemText()
        Dim InContents As Boolean = (gFocusItem = FocusItem.Contents)
        Dim Article As String = ""
        Dim HasArticle As Boolean = False
        Dim CanPaste As Boolean

        If Not InContents AndAlso gFocusItem <> FocusItem.None Then
            Dim FilerBox As FilerListBox = gFilerListbox(gFocusItem)
            Article = " " & FilerBox.ListName()
            HasArticle = FilerBox.SelectedID() > 0
        End If
        Try
            CanPaste = InContents OrElse Clipboard.ContainsData("FilerRecs")
        Catch ex As Exception
            CanPaste = False
        End Try

        miCut.Text = "Cut" & Article
        miCopy.Text = "Copy" & Article
        miDelete.Text = "Delete" & Article
        miNewItem.Text = "New" & Article
        miRenameItem.Text = "Rename" & Article
        miDuplicateItem.Text = "Duplicate" & Article

        miCut.Enabled = InContents OrElse HasArticle
        miCopy.Enabled = miCut.Enabled
        miDelete.Enabled = miCut.Enabled
        miPaste.Enabled = CanPaste
        miCopyWithoutChildren.Enabled = HasArticle
        miDuplicateItem.Enabled = HasArticle
        miDuplicateWithoutChildren.Enabled = HasArticle
        miRenameItem.Enabled = HasArticle
        miMoveTo.Enabled = HasArticle
        miMoveToAgain.Enabled = HasArticle
        miCopyTo.Enabled = HasArticle
        miSelectAll.Enabled = InContents
        tbCut.Enabled = miCut.Enabled
        tbCopy.Enabled = miCopy.Enabled
        tbDelete.Enabled = miDelete.Enabled
        tbPaste.Enabled = CanPaste
        tbDuplicate.Enabled = HasArticle
        tbCopyTo.Enabled = HasArticle
        tbMoveTo.Enabled = HasArticle
        tbBack.Enabled = fDB.IsOpen
        tbForward.Enabled = fDB.IsOpen

        If fDB.IsOpen Then
            UpdateUndoMenuItem(fDB.Undo)
            UpdateRedoMenuItem(fDB.Undo)
        Else
            tbUndo.Enabled = False
            tbRedo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The right-click menu serves the contents box and the four lists: the text commands for the
    ''' one, the article commands for the others.
    ''' </summary>
    Private Sub CntxtMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles CntxtMenu.Popup
        Dim Context As MenuContext = If(TypeOf CntxtMenu.SourceControl Is TextBoxWithFormatting, MenuContext.Contents, MenuContext.FilerBox)
        CntxtMenu.MenuItems.Clear()
        If Context = MenuContext.Contents Then
            gFocusItem = FocusItem.Contents
            CntxtMenu.MenuItems.AddRange(New MenuItem() {CutMenuItem, CopyMenuItem, PasteMenuItem, DeleteMenuItem, Spacer1, SelectAllMenuItem})
        Else
            CntxtMenu.MenuItems.AddRange(New MenuItem() {CutMenuItem, CopyMenuItem, PasteMenuItem, DeleteMenuItem, Spacer1, DuplicateMenuItem, _
                RenameMenuItem, Spacer2, MoveToMenuItem, MoveToAgainMenuItem, CopyToMenuItem, Spacer3, AttachTemplateMenuItem, _
                DetachTemplateMenuItem, AttachTemplateToAllMenuItem, DetachTemplateFromAllMenuItem, AttachTemplateForAllChildrenMenuItem})
        End If
        UpdateMenuItemText()
        CutMenuItem.Enabled = miCut.Enabled
        CopyMenuItem.Enabled = miCopy.Enabled
        PasteMenuItem.Enabled = miPaste.Enabled
        DeleteMenuItem.Enabled = miDelete.Enabled
        DuplicateMenuItem.Enabled = miDuplicateItem.Enabled
        RenameMenuItem.Enabled = miRenameItem.Enabled
        MoveToMenuItem.Enabled = miMoveTo.Enabled
        MoveToAgainMenuItem.Enabled = miMoveToAgain.Enabled
        CopyToMenuItem.Enabled = miCopyTo.Enabled
    End Sub

#End Region

End Class
