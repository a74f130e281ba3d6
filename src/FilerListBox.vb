''' <summary>
''' A user control that shows one level of a four-level cabinet, drawer, folder and item hierarchy
''' as an owner-drawn list of label and ID pairs. Selecting a row goes through SelectArticle.
''' SelectArticle saves pending edits, raises PopulateChildList and, when this box has focus, raises
''' LoadContents. It then repaints the selected rows of all four sibling boxes, which it reaches
''' through FilerListBoxGivenFilerListLevel. The host answers the ByRef Query events to supply the
''' database and the parent list. Text or RTF dropped on the list or on the New button becomes a new
''' article under the row selected in the box one level up. The panel behind the list draws a
''' rounded border whose style follows focus and whether the selection is the current article.
''' </summary>
Public Class FilerListBox
    Public Event DeleteID(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event ItemDoubleClicked(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event ItemClicked(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event LoadContents(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event MoveFocusToParent(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event NewClicked(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event PopulateChildList(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event FilerBoxGotFocus(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    Public Event FilerBoxLostFocus(ByVal sender As Object, ByVal e As FilerListboxEventArgs)
    ''' <summary>
    ''' The handler fills the ByRef argument. Callers that use the result start from Nothing and
    ''' test for Nothing afterwards, so when no handler answers, the database-dependent step is
    ''' skipped.
    ''' </summary>
    Public Event QueryDataSource(ByRef FilerDB As FilerDatabase)
    ''' <summary>
    ''' Raised by UpdateNewButtonEnabledStatus. A handler that leaves List as Nothing means this box
    ''' has no parent list, and the New button stays enabled.
    ''' </summary>
    Public Event QueryParentList(ByVal ListLevel As FilerListLevel, ByRef List As ListBox)
    Public Event QueryTop(ByVal ListType As FilerListLevel, ByRef TopY As Integer)

    ''' <summary>
    ''' Levels 0 to 3 are the four list boxes. The code finds a box's parent box at ListLevel - 1
    ''' and visits every box with a loop from 0 to 3. The negative values are never treated as list
    ''' boxes.
    ''' </summary>
    Public Enum FilerListLevel
        ltUnknown = -3
        ltContents = -2
        ltRoot = -1
        ltCabinet = 0
        ltDrawer = 1
        ltFolder = 2
        ltItem = 3
    End Enum
    ''' <summary>
    ''' Stays ltUnknown until the host sets it. At that level the drop handlers find no parent ID
    ''' (-1), so drops are refused.
    ''' </summary>
    Public Property ListLevel As FilerListLevel = FilerListLevel.ltUnknown
    Private WithEvents mTooltip As New ToolTip
    ''' <summary>
    ''' Fill colour for the selected row while this list has focus. Unfocused selections use fixed
    ''' colours in DrawItem.
    ''' </summary>
    Private mSelectedBackColor As Color = System.Drawing.SystemColors.MenuHighlight
    Private mInteriorColor As Color = System.Drawing.SystemColors.Window


    ''' <summary>
    ''' Set by the list's GotFocus and LostFocus handlers. It decides the selected-row colour, the
    ''' border style, and whether SelectArticle raises LoadContents.
    ''' </summary>
    Private mHasFocus As Boolean = False
    Private mLoaded As Boolean = False
    Private mSelectionState As SelectionState = SelectionState.NoSelection

    ' Drag Drop Stuff

    Private mDragMouseDown As Boolean = False
    ''' <summary>
    ''' Client coordinates of the last left-button press. MouseMove cancels the press once the
    ''' pointer moves more than 6 pixels along either axis from here.
    ''' </summary>
    Private mDragMouseDownX As Integer = 0
    Private mDragMouseDownY As Integer = 0
    ''' <summary>
    ''' Last pointer position over the list, zeroed on MouseLeave. The tooltip timer treats a zero
    ''' coordinate as "no position" and does nothing.
    ''' </summary>
    Private mMouseMoveX As Integer = 0
    Private mMouseMoveY As Integer = 0

    ''' <summary>
    ''' Pointer position seen at the previous tooltip tick. When it matches the current position,
    ''' the pointer has rested for a full tick.
    ''' </summary>
    Private mTooltipMouseMoveX As Integer = 0
    Private mTooltipMouseMoveY As Integer = 0

    ''' <summary>
    ''' Row last painted as a drop highlight, plus its draw state, so RestoreLastDrawnItem can
    ''' repaint it normally. -1 means no row is highlighted.
    ''' </summary>
    Private mDragLastDrawnDropItemIndex As Integer = -1
    Private mDragLastDrawnDropItemIsSelected As DrawItemState = DrawItemState.Default

    Private mDragSourceLevel As FilerListLevel
    ''' <summary>
    ''' List on which the drop ring was last drawn. EraseDropRing refreshes it, and Nothing means
    ''' there is nothing to erase.
    ''' </summary>
    Private mDropRingList As ListBox

    ''' <summary>
    ''' Hover-to-open countdown. StartFolderChange sets it to 9 and enables DragTimer at 200 ms.
    ''' Each tick decrements it, the hovered row flashes once the count is below 7, and at 0
    ''' ChangeFolder selects the row.
    ''' </summary>
    Private mDragFolderTimerCount As Integer = 0
    Private mDragFolderChangeListIndex As Integer = -1
    Private mDragFolderChangePending As Boolean = False
    ''' <summary>
    ''' Row and level most recently switched to by hovering. StartFolderChange ignores that same row
    ''' at that same level so the countdown does not restart on it.
    ''' </summary>
    Private mDragFolderLastChangedIndex As Integer = -1
    Private mDragFolderChangeListLevel As Integer = -1
    ''' <summary>
    ''' Payload for every event this control raises: the control, its inner ListBox, its level, and
    ''' an article ID with its parent ID. Both IDs use -1 for none.
    ''' </summary>
    Public Class FilerListboxEventArgs
        Public ArticleID As Integer = -1
        Public ArticleParentID As Integer = -1
        Public List As ListBox = Nothing
        Public Filerbox As FilerListBox = Nothing
        Public ListLevel As FilerListLevel = FilerListLevel.ltCabinet
        Public ForceReload As Boolean = False
        Public Sub New(Filerbox As FilerListBox, List As ListBox, ListLevel As FilerListLevel, ID As Integer, ParentID As Integer)
            Me.List = List
            Me.Filerbox = Filerbox
            Me.ListLevel = ListLevel
            Me.ArticleID = ID
            Me.ArticleParentID = ParentID
            ForceReload = False
        End Sub
        ''' <summary>
        ''' Same as the five-argument constructor, but lets the caller set ForceReload. Otherwise
        ''' ForceReload is False.
        ''' </summary>
        Public Sub New(Filerbox As FilerListBox, List As ListBox, ListLevel As FilerListLevel, ID As Integer, ParentID As Integer, ForceReload As Boolean)
            Me.List = List
            Me.Filerbox = Filerbox
            Me.ListLevel = ListLevel
            Me.ArticleID = ID
            Me.ArticleParentID = ParentID
            Me.ForceReload = ForceReload
        End Sub
    End Class
    ''' <summary>
    ''' UpdateSelectionStateForAllListboxes classifies a selected row by whether it equals the given
    ''' article ID and whether its box has focus. Boxes with no selection get NoSelection.
    ''' </summary>
    Public Enum SelectionState
        SelectionIsCurrentArticleWithFocus = 0
        SelectionIsCurrentArticleWithoutFocus = 1
        SelectionIsNotCurrentArticle = 2
        NoSelection = 3
    End Enum

    ''' <summary>
    ''' The border is drawn directly on the panel's surface, so the panel's paint handler is run
    ''' here with a fresh Graphics. The colours are set first so the border is drawn over the
    ''' correct background.
    ''' </summary>
    Private Sub FilerListBox_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Not Parent Is Nothing Then
            If Me.BackColor <> Parent.BackColor Then
                Me.BackColor = Parent.BackColor
            End If
        End If
        If lstList.BackColor <> System.Drawing.SystemColors.Window Then
            lstList.BackColor = System.Drawing.SystemColors.Window
        End If
        pnlBackground_Paint(Me.pnlBackground, New System.Windows.Forms.PaintEventArgs(Me.pnlBackground.CreateGraphics(), Me.pnlBackground.ClientRectangle))
    End Sub

    ''' <summary>
    ''' Rerunning the Paint handler redraws the border with the current gThemeColors values. The New
    ''' button is refreshed separately.
    ''' </summary>
    Public Sub UpdateAfterThemeChange()
        FilerListBox_Paint(Me, New PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle))
        btnNew.Refresh()
    End Sub

    ''' <summary>
    ''' The button width is measured from the fixed text "New Cabinet" plus 10, whatever the caption
    ''' is. For a font height of 13, the button is 17 high and the panel starts at 3+17+6=26. The
    ''' label then sits at 26-(17+3)=6.
    ''' </summary>
    Private Sub FilerListbox_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        btnNew.Height = btnNew.Font.Height + 4
        btnNew.Width = Me.CreateGraphics.MeasureString("New Cabinet", btnNew.Font).ToSize.Width + 10
        btnNew.Left = Me.Width - btnNew.Width
        btnNew.Top = 3
        lblListName.Height = btnNew.Height
        lblNumItems.Left = lblListName.Left + lblListName.Width
        pnlBackground.SetBounds(0, btnNew.Top + btnNew.Height + 6, Me.Width, Me.Height - (btnNew.Height + 6 + 3))
        lblListName.Top = pnlBackground.Top - (lblListName.Height + 3)
        lblNumItems.Top = lblListName.Top
    End Sub
    Private Sub lstList_DoublelClick(sender As Object, e As EventArgs) Handles lstList.DoubleClick
        ' The parent ID comes from the database lookup on the selected ID, not from the ParentID
        ' property's fallback.
        RaiseEvent ItemDoubleClicked(sender, New FilerListboxEventArgs(Me, Me.lstList, Me.ListLevel, SelectedID, GetParentID(SelectedID)))
    End Sub
    ''' <summary>
    ''' After the handler runs, every box's selected row is repainted so the rows reflect the
    ''' current article the handler leaves behind.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        RaiseEvent NewClicked(sender, New FilerListboxEventArgs(Me, Me.lstList, ListLevel, CurrentID, Me.ParentID))
        UpdateSelectionStateForAllListboxes(ListboxSubs.CurrentID)
    End Sub
    ''' <summary>
    ''' Repaints only the selected row of fLst by calling its DrawItem with synthesized arguments.
    ''' fLst must have a selected row, or GetItemRectangle gets -1.
    ''' </summary>
    Public Sub DrawSelectedListItem(fLst As FilerListBox, State As DrawItemState)
        DrawItem(fLst, New DrawItemEventArgs(fLst.lstList.CreateGraphics(), fLst.lstList.Font, fLst.lstList.GetItemRectangle(fLst.lstList.SelectedIndex), fLst.lstList.SelectedIndex, State))
    End Sub

    ''' <summary>
    ''' A selected row is filled with mSelectedBackColor when the list has focus. Without focus it
    ''' is light blue (150,180,220) if it is the current article, else grey (200,200,200).
    ''' Unselected rows keep the default background from DrawBackground.
    ''' </summary>
    Public Sub DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstList.DrawItem
        Dim bgBrush As Brush = Nothing

        ' Draw the background of the ListBox control for each item.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            If mHasFocus Then
                bgBrush = New SolidBrush(mSelectedBackColor)
            Else
                ' The current-article test reads the list's selected item rather than e.Index.
                ' This branch only runs for a row drawn in the Selected state.
                If CurrentID = CType(lstList.SelectedItem, FilerListItem).ID Then
                    bgBrush = New SolidBrush(Color.FromArgb(150, 180, 220))
                Else
                    bgBrush = New SolidBrush(Color.FromArgb(200, 200, 200))
                End If
            End If
        End If
        ' Paints the default background first. For selected rows, the fill below then covers it
        ' with bgBrush.
        e.DrawBackground()

        ' Get the Item text        
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            If mHasFocus Then
                ' The ListBox has focus, so use the standard background and foreground colors
                e.Graphics.FillRectangle(bgBrush, e.Bounds)
            Else
                e.Graphics.FillRectangle(bgBrush, e.Bounds)
            End If
        End If
        ' Draw the text

        Using sb As New SolidBrush(e.ForeColor)

            Try
                ' The list passes Index -1 when it has no items, so no text is drawn. Any
                ' exception from drawing the text is ignored so painting continues.
                If e.Index >= 0 Then
                    e.Graphics.DrawString(lstList.GetItemText(lstList.Items(e.Index)), e.Font, sb, e.Bounds)
                End If
            Catch ex As Exception
            End Try

        End Using

        ' If the ListBox has focus, draw the focus rectangle.
        e.DrawFocusRectangle()
    End Sub
    ''' <summary>
    ''' mHasFocus is set first so that DrawItem and SelectArticle, reached through the selection
    ''' change below, see this list as focused. With items but no selection, the first row is
    ''' selected. LoadContents is raised when the selected article differs from
    ''' ListboxSubs.CurrentID.
    ''' </summary>
    Private Sub lstList_GotFocus(sender As Object, e As EventArgs) Handles lstList.GotFocus
        mHasFocus = True
        If lstList.Items.Count > 0 Then
            If lstList.SelectedIndex >= 0 Then
                mInteriorColor = SystemColors.Window
                lstList.BackColor = mInteriorColor
                RaiseEvent FilerBoxGotFocus(sender, New FilerListboxEventArgs(Me, lstList, ListLevel, ListboxSubs.CurrentID, Me.ParentID))
                If SelectedID() <> ListboxSubs.CurrentID Then
                    RaiseEvent LoadContents(sender, New FilerListboxEventArgs(Me, lstList, ListLevel, SelectedID, ParentID))
                End If
            Else
                RaiseEvent FilerBoxGotFocus(sender, New FilerListboxEventArgs(Me, lstList, ListLevel, ListboxSubs.CurrentID, Me.ParentID))
                If lstList.SelectedIndex < 0 Then
                    ' Setting SelectedIndex raises SelectedIndexChanged, which runs SelectArticle
                    ' before the ID comparison on the next line.
                    lstList.SelectedIndex = 0
                    If SelectedID() <> ListboxSubs.CurrentID Then
                        RaiseEvent LoadContents(sender, New FilerListboxEventArgs(Me, lstList, ListLevel, SelectedID, ParentID))
                    End If
                End If
            End If
        End If
        Call pnlBackground_Paint(sender, New System.Windows.Forms.PaintEventArgs(Me.pnlBackground.CreateGraphics(), Me.pnlBackground.ClientRectangle))
        UpdateSelectionStateForAllListboxes(ListboxSubs.CurrentID)
    End Sub
    ''' <summary>
    ''' Clears focus before redrawing the border, so DrawListBorder picks the disabled border
    ''' colour.
    ''' </summary>
    Private Sub lstList_LostFocus(sender As Object, e As EventArgs) Handles lstList.LostFocus
        mHasFocus = False
        RaiseEvent FilerBoxLostFocus(sender, New FilerListboxEventArgs(Me, Me.lstList, ListLevel, ListboxSubs.CurrentID, ParentID))
        Call pnlBackground_Paint(sender, New System.Windows.Forms.PaintEventArgs(Me.pnlBackground.CreateGraphics(), Me.pnlBackground.ClientRectangle))
    End Sub
    ''' <summary>
    ''' Visits the boxes at levels 0 to 3 and compares each selected ID with SelectedID. For
    ''' example, if the drawer box has 42 selected, is unfocused, and SelectedID is 42, its state is
    ''' SelectionIsCurrentArticleWithoutFocus. That state is compared with the stored one to decide
    ''' whether to redraw the row.
    ''' </summary>
    Private Sub UpdateSelectionStateForAllListboxes(ByVal SelectedID As Integer)
        Dim newSelectionState As SelectionState = SelectionState.NoSelection

        For i As Integer = 0 To 3
            Dim fLst As FilerListBox = FilerListBoxGivenFilerListLevel(CType(i, FilerListLevel))
            If fLst.lstList.SelectedIndex >= 0 Then
                If fLst.SelectedID = SelectedID Then
                    If fLst.mHasFocus Then
                        newSelectionState = SelectionState.SelectionIsCurrentArticleWithFocus
                    Else
                        newSelectionState = SelectionState.SelectionIsCurrentArticleWithoutFocus
                    End If
                Else
                    newSelectionState = SelectionState.SelectionIsNotCurrentArticle
                End If
                If newSelectionState <> fLst.mSelectionState Then
                    fLst.DrawSelectedListItem(fLst, DrawItemState.Selected)
                End If
            Else
                ' A box with no selected row has nothing to redraw. Only its stored state is
                ' reset.
                fLst.mSelectionState = SelectionState.NoSelection
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pending edits are saved before any list reloads, so they are written before the lists are
    ''' reloaded. ID -1 (nothing selected) loads nothing. LoadContents depends on this instance's
    ''' focus, while the lists used come from FilerBox.
    ''' </summary>
    Public Sub SelectArticle(ByVal FilerBox As FilerListBox, ByVal ListLevel As FilerListLevel, ByVal ID As Integer)
        Dim List As ListBox = FilerBox.lstList
        If frmMain.mContentsChanged Then frmMain.SaveContents()
        ' the following line calls the beginning of the sequence of events that loads everything.
        ' the process starts by loading the cabinet listbox and finishes after all the other lists are loaded.
        If ID <> -1 Then
            RaiseEvent PopulateChildList(FilerBox, New FilerListboxEventArgs(FilerBox, List, ListLevel, ID, GetParentID(ID)))
            If List.Items.Count > 0 Then
                UpdateSelectionStateForAllListboxes(ID)
                If mHasFocus Then
                    RaiseEvent LoadContents(FilerBox, New FilerListboxEventArgs(FilerBox, List, ListLevel, ID, ParentID))
                End If
            End If
        End If
    End Sub
    Public Sub lstList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstList.SelectedIndexChanged
        If frmMain.mContentsChanged Then frmMain.SaveContents()

        ' if index = -1 then item list is empty
        Dim itemID As Integer = -1
        ' SelectedIndex -1 means the list is empty or nothing is selected, so SelectArticle
        ' receives -1 and does nothing.
        If SelectedIndex() >= 0 Then itemID = SelectedID()
        SelectArticle(Me, Me.ListLevel, itemID)
    End Sub
#Region "Drop Drop Code"
    ''' <summary>
    ''' The countdown starts at 9 and falls by one per 200 ms tick. Ticks at counts 6 to 1 alternate
    ''' the row between grey and window colour. On the tenth tick, at count 0, ChangeFolder runs,
    ''' about 2 seconds after the countdown started.
    ''' </summary>
    Private Sub DragTimer_Tick(sender As Object, e As EventArgs) Handles DragTimer.Tick
        If mDragFolderChangePending Then
            If mDragFolderTimerCount < 7 AndAlso mDragFolderChangeListIndex <> -1 Then
                DrawDragOverItem(mDragFolderChangeListIndex)
            End If
            mDragFolderTimerCount -= 1
            DragTimer.Interval = 200
        End If
    End Sub

    ''' <summary>
    ''' The new article's parent is 0 for the cabinet box, or the row selected in the box one level
    ''' up. For a folder box, that is the drawer box's selection. If that box is empty the parent
    ''' stays -1 and the drop only beeps.
    ''' </summary>
    Private Sub btnNew_DragDrop(sender As Object, e As DragEventArgs) Handles btnNew.DragDrop
        Dim rtfContents As String = ""
        Dim FilerDB As FilerDatabase = Nothing
        Dim ErrMsg As String = ""
        Dim FilerDataFormats As String() = e.Data.GetFormats()
        Dim newParentID As Integer = -1
        Dim DidntAdd As Boolean = False

        RaiseEvent QueryDataSource(FilerDB)
        If Me.ListLevel = FilerListLevel.ltCabinet Then
            newParentID = 0
        ElseIf Me.ListLevel > FilerListLevel.ltCabinet And Me.ListLevel <= FilerListLevel.ltItem Then
            Dim NextHigherLevel As FilerListLevel = CType(Me.ListLevel - 1, FilerListLevel)
            Dim NextHigherLevelBox As FilerListBox = FilerListBoxGivenFilerListLevel(NextHigherLevel)
            If NextHigherLevelBox.lstList.Items.Count > 0 Then
                newParentID = NextHigherLevelBox.SelectedID
            End If
        End If
        If newParentID <> -1 Then
            If Not IsNothing(FilerDB) Then
                ' RTF is preferred over Unicode text, which is preferred over plain text.
                ' Whichever is found is passed through RTF_Subs.MakeRTF before the emptiness
                ' check.
                Dim newRTFTemplateID As String = FilerDB.GetTemplateForChildren(newParentID)
                If e.Data.GetDataPresent(DataFormats.Rtf) Then
                    rtfContents = RTF_Subs.MakeRTF(e.Data.GetData(DataFormats.Rtf).ToString)
                ElseIf e.Data.GetDataPresent(DataFormats.UnicodeText) Then
                    rtfContents = RTF_Subs.MakeRTF(e.Data.GetData(DataFormats.UnicodeText).ToString)
                ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
                    rtfContents = RTF_Subs.MakeRTF(e.Data.GetData(DataFormats.Text).ToString)
                End If

                ' Data with no usable content, or none of the three formats, adds nothing and
                ' shows no message.
                If Not RTF_Subs.RTFIsEmpty(rtfContents) Then
                    Dim Title As String = "* New Article " + Format(Now, "Short Date")

                    Dim RC As Integer = FilerDB.AddArticle(-1, Title, newParentID, rtfContents, newRTFTemplateID, "", "", "", FilerDB.Undo.GetUndoID("New Item"), DidntAdd, ErrMsg)

                    ' A nonzero RC is used as the new article's ID. The list is repopulated under
                    ' its parent, the new item is shown, and focus goes back to the main form.
                    If RC <> 0 Then
                        frmMain.Populate(Me, ParentID)
                        frmMain.ShowItemGivenID(RC, False)
                        ' ShowItemGivenID left focus at the new destination, so send back to frmMain - where the drop operation originated.
                        frmMain.Focus()
                    Else
                        ' DidntAdd is set by AddArticle when it refused the new article. Only that
                        ' case shows the article-limit message.
                        If DidntAdd Then
                            MsgBox("Your new article could not be added because it would have exceeded the NoteFiler Lite edition's article limit of " & 50 & " articles.")
                        End If
                    End If

                End If
            End If
        Else
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same parent rule as btnNew_DragDrop to choose Copy or None. Data without RTF or
    ''' text leaves e.Effect as the framework set it.
    ''' </summary>
    Private Sub btnNew_DragOver(sender As Object, e As DragEventArgs) Handles btnNew.DragOver
        If e.Data.GetDataPresent(DataFormats.Rtf) Or e.Data.GetDataPresent(DataFormats.UnicodeText) Or e.Data.GetDataPresent(DataFormats.Text) Then
            Dim newDropAllowed As Boolean = False
            If Me.ListLevel = FilerListLevel.ltCabinet Then
                newDropAllowed = True
            ElseIf Me.ListLevel > FilerListLevel.ltCabinet Then
                Dim NextHigherLevel As FilerListLevel = CType(Me.ListLevel - 1, FilerListLevel)
                Dim NextHigherLevelBox As FilerListBox = FilerListBoxGivenFilerListLevel(NextHigherLevel)
                If NextHigherLevelBox.lstList.Items.Count > 0 Then
                    newDropAllowed = True
                End If
            End If
            If newDropAllowed Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text or RTF dropped on the list is handled exactly like a drop on the New button. Data
    ''' carrying only Unicode text is not forwarded.
    ''' </summary>
    Private Sub lstList_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstList.DragDrop
        Dim fDragItem As FilerDragItem = Nothing
        Dim tgtItem As FilerListItem = Nothing
        Dim FilerDB As FilerDatabase = Nothing
        Dim tgtY As Integer = -1


        If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Then
            btnNew_DragDrop(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Reports the dropped item and its target in a message box and changes no data.
    ''' </summary>
    Private Sub DropAsChildofItem(ByVal Item As FilerListItem, ByVal d As FilerDragItem)
        MsgBox("Dropped '" & d.ID & "' from: " & mDragSourceLevel & ". Dropping as a child of: " & Item.Label & "  Levels=" & d.Levels)
    End Sub

    ''' <summary>
    ''' Moves the dragged article under the row selected in the box one level up, or under 0 at
    ''' cabinet level, via PutParentID, then shows it. That box must have a selection, or the cast
    ''' of its SelectedItem fails. The drag drawing state is then cleared.
    ''' </summary>
    Private Sub DropIntoList(e As System.Windows.Forms.DragEventArgs, d As FilerDragItem)
        Dim FilerDB As FilerDatabase = Nothing
        Dim DropType As DropTypes
        Dim ErrMsg As String
        Dim DragItemLevel As Integer
        Dim NewParentID As Integer
        Dim RTFContents As String = ""
        ErrMsg = ""
        NewParentID = 0
        DragItemLevel = Me.ListLevel
        DropType = DropTypes.Move
        RaiseEvent QueryDataSource(FilerDB)
        If Not IsNothing(FilerDB) Then
            If DragItemLevel = 0 Then
                NewParentID = 0
            Else
                NewParentID = CType(ListBoxGivenFilerListType(CType(DragItemLevel - 1, FilerListLevel)).SelectedItem, FilerListItem).ID
            End If
            If DropType = DropTypes.Move Then
                FilerDB.PutParentID(d.ID, NewParentID, FilerDB.Undo.GetUndoID("Move Item"), ErrMsg)
                frmMain.ShowItemGivenID(d.ID, False)
            End If
        End If
        mDragLastDrawnDropItemIndex = -1
        mDragLastDrawnDropItemIsSelected = DrawItemState.Default
        mDragSourceLevel = FilerListLevel.ltCabinet
    End Sub

    ''' <summary>
    ''' Leaving the list cancels any pending hover countdown and repaints the list to remove the
    ''' drop ring.
    ''' </summary>
    Private Sub lstList_DragLeave(sender As Object, e As System.EventArgs) Handles lstList.DragLeave
        Dim g As Graphics

        g = lstList.CreateGraphics()
        If mDragFolderChangePending Then
            StopFolderChange()
        End If
        EraseDropRing()
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel dark green ring inset by 1 pixel inside the list's client area. If drawing
    ''' fails, the record is cleared so EraseDropRing does nothing.
    ''' </summary>
    Private Sub DrawDropRing(ByVal g As Graphics)
        Try
            g.DrawRectangle(New Pen(Brushes.DarkGreen, 2), Rectangle.FromLTRB(lstList.ClientRectangle.Left + 1, lstList.ClientRectangle.Top + 1, lstList.ClientRectangle.Right - 1, lstList.ClientRectangle.Bottom - 1))
            mDropRingList = lstList
        Catch ex As Exception
            mDropRingList = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Refresh repaints the whole list, which removes the ring along with any flash drawing.
    ''' </summary>
    Private Sub EraseDropRing()
        If Not IsNothing(mDropRingList) Then
            mDropRingList.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Repaints the previously highlighted row with its saved state, but only when the pointer has
    ''' moved to a different row. The record is cleared before drawing.
    ''' </summary>
    Private Sub RestoreLastDrawnItem(ByVal sender As Object, ByVal DragOverIndex As Integer)
        Dim e As System.Windows.Forms.DrawItemEventArgs
        Dim g As Graphics

        g = lstList.CreateGraphics()
        If mDragLastDrawnDropItemIndex <> -1 And mDragLastDrawnDropItemIndex <> DragOverIndex Then
            e = New System.Windows.Forms.DrawItemEventArgs(g, lstList.Font, lstList.GetItemRectangle(mDragLastDrawnDropItemIndex), mDragLastDrawnDropItemIndex, mDragLastDrawnDropItemIsSelected)

            mDragLastDrawnDropItemIndex = -1
            mDragLastDrawnDropItemIsSelected = DrawItemState.Default
            DrawItem(sender, e)

        End If

    End Sub
    ''' <summary>
    ''' Same parent rule as the New button. With a valid parent, text or RTF gets Copy and other
    ''' formats leave the effect unchanged. With no parent, the effect is None.
    ''' </summary>
    Private Sub lstList_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles lstList.DragOver
        Dim ListBox As FilerListBox
        Dim NextHigherLevel As FilerListLevel
        Dim parentID As Integer = -1
        Dim FilerDB As FilerDatabase = Nothing

        RaiseEvent QueryDataSource(FilerDB)
        If Me.ListLevel = FilerListLevel.ltCabinet Then
            parentID = 0
        ElseIf Me.ListLevel > FilerListLevel.ltCabinet And Me.ListLevel <= FilerListLevel.ltItem Then
            NextHigherLevel = CType(Me.ListLevel - 1, FilerListLevel)
            ListBox = FilerListBoxGivenFilerListLevel(NextHigherLevel)
            If ListBox.lstList.Items.Count > 0 Then
                parentID = ListBox.SelectedID
            End If
        End If
        If parentID <> -1 Then
            If e.Data.GetDataPresent(DataFormats.Text) Or e.Data.GetDataPresent(DataFormats.Rtf) Then
                e.Effect = DragDropEffects.Copy
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub
    ''' <summary>
    ''' The timer is stopped before changing the selection. Setting SelectedIndex raises
    ''' SelectedIndexChanged, so SelectArticle loads the hovered row's children. Recording the row
    ''' as last changed stops hovering on it from starting another countdown.
    ''' </summary>
    Private Sub ChangeFolder()
        DragTimer.Enabled = False
        lstList.SelectedIndex = mDragFolderChangeListIndex
        mDragLastDrawnDropItemIsSelected = DrawItemState.Selected
        mDragFolderLastChangedIndex = mDragFolderChangeListIndex
        mDragFolderChangePending = False
        mDragFolderChangeListIndex = -1
        lstList.Refresh()
    End Sub

    ''' <summary>
    ''' Clears every countdown field and repaints the list to remove any flashed row.
    ''' </summary>
    Private Sub StopFolderChange()
        mDragFolderChangeListIndex = -1
        mDragFolderChangeListLevel = -1
        mDragFolderChangePending = False
        DragTimer.Enabled = False
        mDragFolderTimerCount = 0
        lstList.Refresh()
    End Sub

    ''' <summary>
    ''' Does not start a countdown at level 3 or above, when no row is under the pointer, on the row
    ''' just switched to at this level, or on the already selected row. Otherwise it arms a 9-tick
    ''' countdown at 200 ms.
    ''' </summary>
    Private Sub StartFolderChange(ByVal ListLevel As Integer, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim DragOverIndex As Integer
        Dim NewDragIsSelected As DrawItemState


        ' Drag event coordinates are in screen space, so they are converted to a row index through
        ' the list's client coordinates.
        DragOverIndex = IndexGivenScreenXY(e.X, e.Y)


        If ListLevel >= 3 Then
            Exit Sub
        End If

        If DragOverIndex = -1 Then
            Exit Sub
        End If

        If (DragOverIndex = mDragFolderLastChangedIndex) And (mDragFolderChangeListLevel = ListLevel) Then
            Exit Sub
        End If
        If lstList.SelectedIndex = DragOverIndex Then
            Exit Sub
        End If

        mDragFolderChangeListLevel = ListLevel
        mDragFolderChangeListIndex = DragOverIndex
        mDragFolderChangePending = True
        If mDragFolderChangeListIndex = lstList.SelectedIndex Then
            NewDragIsSelected = DrawItemState.Selected
        Else
            NewDragIsSelected = DrawItemState.Default
        End If
        mDragFolderTimerCount = 9
        DragTimer.Interval = 200
        DragTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Paints one row's background in BackColor with black text directly on the list, outside a
    ''' paint cycle. The next list repaint replaces it. Index -1 is ignored.
    ''' </summary>
    Private Sub DrawItem(ByVal Index As Integer, ByVal BackColor As Color)
        Dim rect As Rectangle
        Dim g As Graphics
        Dim bgBrush As Brush

        If Index = -1 Then
            Exit Sub
        End If
        rect = lstList.GetItemRectangle(Index)
        bgBrush = New SolidBrush(BackColor)
        g = lstList.CreateGraphics()
        g.FillRectangle(bgBrush, rect)

        Using sb As New SolidBrush(Color.Black)

            Try

                g.DrawString(lstList.GetItemText(lstList.Items(Index)), lstList.Font, sb, rect)
            Catch ex As Exception
            End Try

        End Using
    End Sub

    ''' <summary>
    ''' Even counts paint the row grey and odd counts the window colour, producing the flash. At
    ''' count 0 the folder change happens.
    ''' </summary>
    Private Sub DrawDragOverItem(ByVal Index As Integer)
        If Index = -1 Then
            Exit Sub
        End If

        If mDragFolderChangePending Then
            If mDragFolderTimerCount Mod 2 = 0 Then
                DrawItem(Index, Color.FromArgb(180, 180, 180))
            Else
                DrawItem(Index, System.Drawing.SystemColors.Window)
            End If
        End If

        If mDragFolderTimerCount = 0 Then
            ChangeFolder()
        End If
    End Sub

    ''' <summary>
    ''' Requires a selected row, because SelectedIndex -1 would fail the Items lookup. Packs the
    ''' item's ID and its ChildLevels count under the custom format "FilerData". Move + Copy adds
    ''' the flag values 2 and 1, allowing both effects.
    ''' </summary>
    Private Sub BeginDrag()
        Dim Item As FilerListItem = CType(lstList.Items(SelectedIndex()), FilerListItem)
        Dim fd As FilerDatabase = Nothing
        Dim numgen As Integer = 0
        Dim FilerType As String = ""

        RaiseEvent QueryDataSource(fd)
        If Not IsNothing(fd) Then
            numgen = fd.ChildLevels(SelectedID, FilerType)
            ' put the listbox item down the stream
            lstList.DoDragDrop(New DataObject("FilerData", New FilerDragItem(Item.ID, numgen)), DragDropEffects.Move + DragDropEffects.Copy)
        End If
    End Sub

    ''' <summary>
    ''' Drag payload: the dragged article's ID and the number of child levels below it.
    ''' </summary>
    Private Class FilerDragItem
        Public ID As Integer
        Public Levels As Integer

        Public Sub New(ByVal ID As Integer, ByVal Levels As Integer)
            Me.ID = ID
            Me.Levels = Levels
        End Sub
    End Class
    Private Enum DropTypes
        Copy
        Move
    End Enum
    Private Sub lstList_GiveFeedback(sender As Object, e As System.Windows.Forms.GiveFeedbackEventArgs) Handles lstList.GiveFeedback
    End Sub

#End Region
    ''' <summary>
    ''' Asks the database for the selected article's parent. When that gives -1 below cabinet level,
    ''' it falls back to the selected ID of the box above. For an empty folder box with drawer 17
    ''' selected, it returns 17.
    ''' </summary>
    Public ReadOnly Property ParentID() As Integer
        Get
            Dim ListItemID As Integer = GetParentID(SelectedID)
            If ListItemID = -1 And Me.ListLevel > FilerListLevel.ltCabinet Then
                Dim fLst As FilerListBox = FilerListBoxGivenFilerListLevel(CType(Me.ListLevel - 1, FilerListLevel))
                ListItemID = fLst.SelectedID
            End If
            Return ListItemID
        End Get
    End Property

    ''' <summary>
    ''' The label and button text are derived from the caption. The label height scales with the
    ''' font, and the list is resized to fit beneath the label.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return lblListName.Text
        End Get
        Set(ByVal Value As String)
            ' Class label uses a bold font, so make sure that this new font has extra height padding built in
            Dim newFont As New Font(Me.Font.Name, Me.Font.Size)
            ' Removes every ampersand from the label text; the 1 is Replace's start position. The
            ' button text keeps them.
            lblListName.Text = Replace(Value, "&", "", 1)
            btnNew.Text = "New " + Value
            ' The height is 1.15 times the font height, converted to Integer. A height of 16 gives
            ' 18.4, stored as 18.
            lblListName.Height = newFont.GetHeight() * 1.15
            lstList.SetBounds(0, lblListName.Height, Me.Width, Me.Height - lblListName.Height)
        End Set
    End Property

    ''' <summary>
    ''' Items.Add returns the new row's index. Selecting it raises SelectedIndexChanged, so
    ''' SelectArticle runs before the article count is updated.
    ''' </summary>
    Public Sub Add(ByVal Label As String, ByVal ID As Integer, Optional ByVal SelectIt As Boolean = False)
        Dim FilerListItem As FilerListItem = New FilerListItem(Label, ID)
        Dim Index As Integer
        With Me.lstList
            Index = .Items.Add(FilerListItem)
            If SelectIt AndAlso (Index <> -1) Then .SelectedIndex = Index
        End With
        Call UpdateArticleCount()
    End Sub

    ''' <summary>
    ''' New stays enabled when there is no parent list. It is disabled when the parent list is
    ''' empty, since a new article would have no parent.
    ''' </summary>
    Private Sub UpdateNewButtonEnabledStatus()
        Dim parentlist As ListBox = Nothing
        RaiseEvent QueryParentList(Me.ListLevel, parentlist)
        If IsNothing(parentlist) Then
            Me.btnNew.Enabled = True
        ElseIf parentlist.Items.Count = 0 Then
            btnNew.Enabled = False
        Else
            btnNew.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Updates the count label and the New button state after emptying the list.
    ''' </summary>
    Public Sub Clear()
        Me.lstList.Items.Clear()
        Call UpdateArticleCount()
        Call UpdateNewButtonEnabledStatus()
    End Sub
    ''' <summary>
    ''' Select moves focus to the inner list, which runs its GotFocus handler.
    ''' </summary>
    Public Sub SetFocus()
        Me.lstList.Select()
    End Sub



    ''' <summary>
    ''' Visible rows are list height divided by row height, rounded by CInt. With height 100 and
    ''' rows 13 high, that gives 8, and rows TopIndex through TopIndex+8 are checked by ID. A failed
    ''' read past the end keeps the last row read.
    ''' </summary>
    Public Function ItemIsVisible(ByVal f As FilerListItem) As Boolean
        Dim numItems As Integer
        Dim topIndex As Integer
        Dim item As FilerListItem
        Dim i As Integer
        Dim currentItemIndex As Integer

        numItems = CInt(Me.lstList.Height / Me.lstList.GetItemHeight(0))
        topIndex = Me.lstList.TopIndex

        item = Nothing
        For i = 0 To numItems
            Try
                item = CType(Me.lstList.Items(i + topIndex), FilerListItem)
            Catch ex As Exception
            End Try
            If Not item Is Nothing Then
                If item.ID = f.ID Then
                    ItemIsVisible = True
                    Exit Function
                End If
            End If
        Next

        ItemIsVisible = False
    End Function
    ''' <summary>
    ''' Renames the selected row and repopulates the list, whose order may change. It then finds the
    ''' row again by its saved ID and restores the previous scroll. If the row is now hidden, it
    ''' scrolls so the row sits half a view below the top: with 20 visible rows and the row at index
    ''' 35, TopIndex becomes 25. A selection is required when items exist.
    ''' </summary>
    Public Sub UpdateSelected(ByVal NewTitle As String)
        Dim selID As Integer
        Dim numItems As Integer
        Dim testItem As FilerListItem
        Dim itm As FilerListItem
        Dim i As Integer
        Dim savedTopIndex As Integer
        Dim newItemIndex As Integer
        Dim newTopIndex As Integer

        If lstList.Items.Count > 0 Then

            itm = CType(Me.lstList.Items(Me.lstList.SelectedIndex), FilerListItem)
            selID = itm.ID
            numItems = CInt(Me.lstList.Height / Me.lstList.GetItemHeight(0) / 2)
            itm.Label = NewTitle
            ' Reassigning the item makes the list redraw the row with the new label.
            lstList.Items(lstList.SelectedIndex) = itm

            savedTopIndex = lstList.TopIndex

            RaiseEvent QueryDataSource(Nothing)
            frmMain.Populate(Me, ParentID)

            With Me.lstList
                For i = 0 To (.Items.Count - 1)
                    testItem = CType(.Items(i), FilerListItem)
                    If testItem.ID = selID Then
                        .TopIndex = savedTopIndex
                        If Not (Me.ItemIsVisible(testItem)) Then
                            newItemIndex = i - numItems
                            If newItemIndex < 0 Then newItemIndex = 0
                            .TopIndex = newItemIndex
                        End If
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Returns the ID to select after removing the row with ID, or -1 when the ID is absent or the
    ''' list becomes empty. Indexes are checked after Remove has shifted the rows. With five rows,
    ''' deleting index 1 returns the ID now at index 1, and deleting index 4 the ID now at index 3.
    ''' </summary>
    Public Function Delete(ByVal ID As Integer) As Integer
        ' returns the ID of the item to select after the current one is deleted.

        Dim itm As FilerListItem

        ' The loop bound is fixed when the loop starts, so each path returns right after Remove
        ' instead of continuing over shifted rows. Only the first row with the ID is removed.
        With Me.lstList.Items
            For i As Integer = 0 To (lstList.Items.Count - 1)
                itm = CType(.Item(i), FilerListItem)
                If itm.ID = ID Then
                    .Remove(itm)
                    If i < lstList.Items.Count Then
                        Return (CType(.Item(i), FilerListItem).ID)
                    Else
                        If lstList.Items.Count > 0 Then
                            Return (CType(.Item(lstList.Items.Count - 1), FilerListItem).ID)
                        Else
                            Return (-1)
                        End If
                    End If
                End If
            Next
        End With
        Return (-1)
    End Function
    ''' <summary>
    ''' IndexFromPoint returns -1 (ListBox.NoMatches) when the point is not over a row.
    ''' </summary>
    Private Function IndexGivenScreenXY(ByVal X As Integer, ByVal Y As Integer) As Integer
        Return Me.lstList.IndexFromPoint(Me.lstList.PointToClient(New Point(X, Y)))
    End Function
    Private Function ClientYGivenScreenPoint(ByVal pt As Point) As Integer
        Return lstList.PointToClient(pt).Y
    End Function

    ''' <summary>
    ''' Any level other than cabinet, drawer or folder, including the negative levels, is named
    ''' "Item".
    ''' </summary>
    Public Function ListName() As String
        Select Case Me.ListLevel
            Case FilerListLevel.ltCabinet : Return ("Cabinet")
            Case FilerListLevel.ltDrawer : Return ("Drawer")
            Case FilerListLevel.ltFolder : Return ("Folder")
            Case Else : Return ("Item")
        End Select
    End Function
    Private Function ListName(ByVal lType As FilerListLevel) As String
        Select Case lType
            Case FilerListLevel.ltCabinet : Return ("Cabinet")
            Case FilerListLevel.ltDrawer : Return ("Drawer")
            Case FilerListLevel.ltFolder : Return ("Folder")
            Case Else : Return ("Item")
        End Select
    End Function
    ''' <summary>
    ''' Returns -1 when nothing is selected, the same value the event arguments use for "none".
    ''' </summary>
    Public Function SelectedID() As Integer
        Dim itm As FilerListItem
        If Me.lstList.SelectedIndex <> -1 Then
            itm = CType(Me.lstList.Items(Me.lstList.SelectedIndex), FilerListItem)
            Return (itm.ID)
        Else
            Return -1
        End If
    End Function

    Public Function SelectedIndex() As Integer
        Return lstList.SelectedIndex
    End Function
    ''' <summary>
    ''' Index must be a valid row, or the Items lookup fails. -1 is returned only when the stored
    ''' row is Nothing.
    ''' </summary>
    Public Function IDGivenIndex(ByVal Index As Integer) As Integer
        Dim itm As FilerListItem = CType(lstList.Items(Index), FilerListItem)
        If Not IsNothing(itm) Then
            Return itm.ID
        Else
            Return (-1)
        End If
    End Function
    ''' <summary>
    ''' Returns the next row's ID, or the previous row's ID when the last row is selected. For three
    ''' rows with index 2 selected, it returns the ID at index 1. It returns -1 with no selection or
    ''' a single row.
    ''' </summary>
    Public Function NextID() As Integer
        Dim i As Integer = -1
        Dim itm As FilerListItem
        With Me.lstList
            If (.SelectedIndex <> -1) And (.SelectedIndex < (.Items.Count - 1)) Then
                itm = CType(Me.lstList.Items(Me.lstList.SelectedIndex + 1), FilerListItem)
                i = itm.ID
            ElseIf (.SelectedIndex <> -1) And (.SelectedIndex > 0) Then
                itm = CType(Me.lstList.Items(Me.lstList.SelectedIndex - 1), FilerListItem)
                i = itm.ID
            End If
        End With
        Return i
    End Function
    Public Function ListControl() As ListBox
        Return Me.lstList
    End Function

    ''' <summary>
    ''' The list's row height follows the new font's line height, and the layout is redone because
    ''' the button size depends on the font.
    ''' </summary>
    Public Sub SetFont(NewFont As Font)
        Dim LabelFont As New Font(NewFont, FontStyle.Bold)
        Me.Font = NewFont
        Me.lblListName.Font = LabelFont
        Me.lstList.ItemHeight = NewFont.GetHeight
        FilerListbox_Resize(Me, New EventArgs())
    End Sub
    ''' <summary>
    ''' Reduces CursorY to an offset within its row. Offsets within 2 pixels of the top or bottom
    ''' edge of a row return False. With ItemHeight 16, Y 34 reduces to 2 and gives False, Y 40
    ''' gives 8 and True, and Y 30 gives 14 and False.
    ''' </summary>
    Private Function PasteAsChild(ByVal CursorY As Integer) As Boolean
        PasteAsChild = True
        Do While CursorY >= Me.lstList.ItemHeight
            CursorY -= Me.lstList.ItemHeight
        Loop
        If (CursorY >= 0) And (CursorY <= 2) Then
            PasteAsChild = False
        End If
        If (CursorY >= (Me.lstList.ItemHeight - 2)) And (CursorY <= Me.lstList.ItemHeight) Then
            PasteAsChild = False
        End If
    End Function
    ''' <summary>
    ''' Shows the row count in the label, for example "(0 articles)" for an empty list.
    ''' </summary>
    Public Sub UpdateArticleCount()
        Me.lblNumItems.Text = "(" & CStr(lstList.Items.Count) & " articles)"

    End Sub

    ''' <summary>
    ''' Returns Nothing when no QueryDataSource handler supplies a database.
    ''' </summary>
    Private Function FilerDatabase() As FilerDatabase
        Dim filerDB As FilerDatabase = Nothing
        RaiseEvent QueryDataSource(filerDB)
        FilerDatabase = filerDB
    End Function

    ''' <summary>
    ''' Returns 0 for the cabinet box, the parent ID used for top-level articles, otherwise the
    ''' selection in the box one level up. Returns -1 when there is no database, no such box, or no
    ''' selection there.
    ''' </summary>
    Public Function SelectedIDofParentList() As Integer
        Dim lvlDB As FilerDatabase = FilerDatabase()
        If Not IsNothing(lvlDB) Then
            If Me.ListLevel = FilerListLevel.ltCabinet Then
                Return 0
            Else
                ' get the list that is one level greater than in this instance of FilerListBox
                Dim higherLevelBox As FilerListBox = FilerListBoxGivenFilerListLevel(CType(Me.ListLevel - 1, FilerListLevel))
                If Not IsNothing(higherLevelBox) Then
                    Return higherLevelBox.SelectedID
                End If
            End If
        End If
        Return -1
    End Function
    
    ''' <summary>
    ''' Returns -1 without a database, otherwise whatever GetParent returns for the ID.
    ''' </summary>
    Private Function GetParentID(ByVal ID As Integer) As Integer
        Dim lvlDB As FilerDatabase = FilerDatabase()
        If Not IsNothing(lvlDB) Then
            Return lvlDB.GetParent(ID)
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Setting SelectedIndex first raises SelectedIndexChanged (SelectArticle), then ItemClicked is
    ''' raised with a Nothing sender. Only the first matching row is used, and an absent ID does
    ''' nothing.
    ''' </summary>
    Public Sub SelectItem(ByVal ID As Integer)
        Dim itm As FilerListItem
        With Me.lstList
            For i As Integer = 0 To (.Items.Count - 1)
                itm = CType(.Items(i), FilerListItem)
                If itm.ID = ID Then
                    .SelectedIndex = i
                    RaiseEvent ItemClicked(Nothing, New FilerListboxEventArgs(Me, Me.lstList, ListLevel, itm.ID, GetParentID(itm.ID)))
                    Exit For
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' The list displays ToString, so it shows Label, while ID identifies the article.
    ''' </summary>
    Public Class FilerListItem
        Public Label As String
        Public ID As Integer

        Public Sub New(ByVal Label As String, ByVal ID As Integer)
            Me.Label = Label
            Me.ID = ID
        End Sub
        Public Overloads Overrides Function ToString() As String
            Return (Label)
        End Function
    End Class
    '   ***** end of FilerListItem Class
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        mTooltip.Active = False
        ' Shows "(0 articles)" before any rows are added.
        UpdateArticleCount()
    End Sub

#Region "Tooltip Code"
    ''' <summary>
    ''' A left press records its point for the 6-pixel movement check. A right press selects the row
    ''' under the pointer, which raises SelectedIndexChanged, then raises ItemClicked and focuses
    ''' the control.
    ''' </summary>
    Private Sub lstList_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstList.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            mDragMouseDown = True
            mDragMouseDownX = e.X
            mDragMouseDownY = e.Y
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim LB As ListBox = DirectCast(sender, ListBox)
            Dim idx As Integer = LB.IndexFromPoint(e.X, e.Y)
            Dim New_LBClient_Point As Point

            If idx >= 0 Then

                ' Select Clicked Item (if not selected)
                LB.SelectedIndex = idx
                RaiseEvent ItemClicked(sender, New FilerListboxEventArgs(Me, Me.lstList, Me.ListLevel, Me.SelectedID, GetParentID(SelectedID)))
            End If
            Focus()
        End If
    End Sub
    ''' <summary>
    ''' Zeroing the positions makes the tooltip timer idle until the pointer returns.
    ''' </summary>
    Private Sub lstList_MouseLeave(sender As Object, e As System.EventArgs) Handles lstList.MouseLeave
        mDragMouseDown = False
        frmMain.HideToolTip(Me.pnlBackground)
        mTooltipMouseMoveX = 0 : mTooltipMouseMoveY = 0
        mMouseMoveX = 0 : mMouseMoveY = 0
    End Sub
    ''' <summary>
    ''' The tooltip is hidden only when both coordinates differ from the last tick, so movement
    ''' along a single axis keeps it. A press that travels more than 6 pixels is dropped.
    ''' </summary>
    Private Sub lstList_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstList.MouseMove
        mMouseMoveX = e.X : mMouseMoveY = e.Y
        If (mMouseMoveX <> mTooltipMouseMoveX) And (mMouseMoveY <> mTooltipMouseMoveY) Then
            frmMain.HideToolTip(Me.pnlBackground)
        End If
        If mDragMouseDown Then
            If Math.Abs(mDragMouseDownX - e.X) > 6 Or Math.Abs(mDragMouseDownY - e.Y) > 6 Then
                mDragMouseDown = False
                mDragMouseDownX = 0
                mDragMouseDownY = 0
            End If
        End If
    End Sub
    Private Sub lstList_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstList.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            mDragMouseDown = False
        End If
    End Sub

    ''' <summary>
    ''' When the pointer has stayed still between two ticks and no tooltip is showing, the label of
    ''' the row under it is shown. Any movement hides the tooltip. The positions seen are then
    ''' stored for the next tick.
    ''' </summary>
    Private Sub timToolTip_Tick(sender As Object, e As EventArgs) Handles timToolTip.Tick
        If mMouseMoveX <> 0 And mMouseMoveY <> 0 Then
            If (mTooltipMouseMoveX = mMouseMoveX) And (mTooltipMouseMoveY = mMouseMoveY) Then
                If Not frmMain.lblToolTip.Visible Then
                    Dim index As Integer = lstList.IndexFromPoint(mMouseMoveX, mMouseMoveY)
                    If index >= 0 Then
                        Dim item As FilerListItem = CType(lstList.Items(index), FilerListItem)
                        frmMain.ShowToolTip(item.Label, mMouseMoveX, mMouseMoveY, Me, index)
                    End If
                End If
            Else
                frmMain.HideToolTip(Me.pnlBackground)
            End If
            mTooltipMouseMoveX = mMouseMoveX : mTooltipMouseMoveY = mMouseMoveY
        End If
    End Sub

    Private Sub lstList_MouseEnter(sender As Object, e As EventArgs) Handles lstList.MouseEnter
        frmMain.HideToolTip(Me.pnlBackground)
    End Sub

#End Region

    ''' <summary>
    ''' Keystrokes on an empty list are swallowed, and the user is pointed to the New button by its
    ''' caption.
    ''' </summary>
    Private Sub lstList_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstList.KeyPress
        If lstList.Items.Count() = 0 Then
            e.Handled = True
            MsgBox("To add something to this list, please click the 'New " & Caption & "' button.")
        End If
    End Sub
    ''' <summary>
    ''' Focused with the current article selected: two rounded borders, radius 4 and then radius 3
    ''' inset by 1 pixel. Focused otherwise: one border. Unfocused: the disabled border colour.
    ''' </summary>
    Private Sub DrawListBorder()
        Dim g As Graphics
        Dim r As Rectangle
        g = pnlBackground.CreateGraphics
        r = New Rectangle(0, 0, pnlBackground.Width, pnlBackground.Height)
        If mHasFocus Then
            If SelectedID() = ListboxSubs.CurrentID Then
                GraphicsSubs.DrawBorder(g, r, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, pnlBackground.BackColor, gThemeColors.BorderNormal.Color, System.Drawing.SystemColors.Window, False)
                GraphicsSubs.DrawBorder(g, New Rectangle(r.Left + 1, r.Top + 1, r.Width - 2, r.Height - 2), 3, GraphicsSubs.GraphicsBorderStyle.Rounded, gDontDrawColor, gThemeColors.BorderNormal.Color, System.Drawing.SystemColors.Window, False)
            Else
                GraphicsSubs.DrawBorder(g, r, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, pnlBackground.BackColor, gThemeColors.BorderNormal.Color, System.Drawing.SystemColors.Window, False)
            End If
        Else
            GraphicsSubs.DrawBorder(g, r, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, pnlBackground.BackColor, gThemeColors.BorderDisabled.Color, System.Drawing.SystemColors.Window, False)
        End If
    End Sub
    ''' <summary>
    ''' The list is inset 4 pixels on every side, so the border drawn in that margin stays visible.
    ''' </summary>
    Private Sub pnlBackground_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBackground.Resize
        lstList.SetBounds(4, 4, pnlBackground.Width - 8, pnlBackground.Height - 8)
        DrawListBorder()
    End Sub

    ''' <summary>
    ''' Matches the parent's background before drawing, so the border's outer colour blends with the
    ''' surrounding form.
    ''' </summary>
    Private Sub pnlBackground_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBackground.Paint
        If Not pnlBackground.Parent Is Nothing Then
            If pnlBackground.BackColor <> pnlBackground.Parent.BackColor Then
                pnlBackground.BackColor = pnlBackground.Parent.BackColor
            End If
        End If
        DrawListBorder()
    End Sub

End Class
