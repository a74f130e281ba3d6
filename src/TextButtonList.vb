''' <summary>
''' Shows a vertical, scrollable stack of TextButton controls inside pnlContainer, which scrScroll
''' moves up and down by setting the panel's Top to the negative scroll value. Add builds and styles
''' a button and hands it to the mButtons collection. The collection's ItemAdded event then gives
''' the button its Index, parent, position and event wiring, and updates the scroll range. Removals
''' raise AfterItemRemoved, which restacks the remaining buttons. Button clicks and the
''' SelectedIndex setter both pass through ClickHandler, which records the highlighted button in
''' mSelectedIndex and re-raises the click as ButtonClicked. Lookups, selection and swapping all
''' rely on each button's Index matching its place in mButtons, and RenumberTextButtons restores
''' that after reordering.
''' </summary>
Public Class TextButtonList
    'Classes
    Public Class TextButtonListEventArgs
        ''' <summary>
        ''' SelectedIndex uses -1 for no button, as the ListEmptied event does.
        ''' </summary>
        Public Text As String = "", SelectedIndex As Int32 = -1
        Public Sub New(ByVal ButtonText As String, ByVal SelectedIndex As Int32)
            Text = ButtonText
            Me.SelectedIndex = SelectedIndex
        End Sub
    End Class

    'Events
    Public Event ButtonClicked(ByVal sender As Object, ByVal e As TextButtonListEventArgs)
    Public Event ButtonDblClicked(ByVal sender As Object, ByVal e As TextButtonListEventArgs)
    Public Event ButtonRenamed(ByVal sender As Object, ByVal e As TextButtonListEventArgs)
    Public Event ButtonSwapped(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ListEmptied(ByVal sender As Object, ByVal e As TextButtonListEventArgs)

    ''' <summary>
    ''' Declared WithEvents so the ItemAdded and AfterItemRemoved handlers below lay out and
    ''' renumber buttons whenever the collection changes; each button is keyed by the name given to
    ''' Add.
    ''' </summary>
    Friend WithEvents mButtons As New SKYCollection
    ''' <summary>
    ''' Position of the highlighted button in mButtons, or -1 when none; Swap moves it along with
    ''' the button.
    ''' </summary>
    Friend mSelectedIndex As Integer = -1
    Private mButtonHeight As Integer = 30, mSpaceBetweenButtons As Integer = 0

#Region "Basic Properties"
    'Set/Get
    Public Property ButtonFaceColor() As Color
        Set(ByVal value As Color)
            ' The stored color becomes the default for buttons added later through the first two
            ' Add overloads, and the loop applies it to every button already in the list.
            mButtonFaceColor = value
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).FaceColor = mButtonFaceColor
            Next
        End Set
        Get
            ButtonFaceColor = mButtonFaceColor
        End Get
    End Property
    'Set/Get
    Public Property ButtonFaceColor2() As Color
        Set(ByVal value As Color)
            mButtonFaceColor2 = value
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).FaceColor2 = mButtonFaceColor2
            Next
        End Set
        Get
            ButtonFaceColor2 = mButtonFaceColor2
        End Get
    End Property
    'Set/Get
    Public Property ButtonSelectedFaceColor() As Color
        Set(ByVal value As Color)
            mButtonSelectedFaceColor = value
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).SelectedFaceColor = mButtonSelectedFaceColor
            Next
        End Set
        Get
            ButtonSelectedFaceColor = mButtonSelectedFaceColor
        End Get
    End Property
    'Set/Get
    Public Property ButtonSelectedFaceColor2() As Color
        Set(ByVal value As Color)
            mButtonSelectedFaceColor2 = value
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).SelectedFaceColor2 = mButtonSelectedFaceColor2
            Next
        End Set
        Get
            ButtonSelectedFaceColor2 = mButtonSelectedFaceColor2
        End Get
    End Property

    'Set/Get
    Friend mButtonBorderStyle As TextButton.TextButtonBorderStyle = TextButton.TextButtonBorderStyle.BottomOnly
    Public Property ButtonBorderStyle() As TextButton.TextButtonBorderStyle
        Set(ByVal value As TextButton.TextButtonBorderStyle)
            ' Kept for later Add calls, which copy it into each new button; existing buttons get
            ' it at once.
            mButtonBorderStyle = value
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).ButtonBorderStyle = value
            Next
        End Set
        Get
            ButtonBorderStyle = mButtonBorderStyle
        End Get
    End Property

    'Set/Get
    Friend mButtonStyle As TextButton.TextButtonStyle = TextButton.TextButtonStyle.Flat
    Public Property ButtonStyle() As TextButton.TextButtonStyle
        Set(ByVal value As TextButton.TextButtonStyle)
            mButtonStyle = value
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).ButtonStyle = value
            Next
        End Set
        Get
            ButtonStyle = mButtonStyle
        End Get
    End Property

    'Set/Get
    Public Property SpaceBetweenButtons() As Int32
        Set(ByVal value As Int32)
            ' Restacks every button from the top with the new gap; for three 30-pixel buttons and
            ' a gap of 5 the tops become 0, 35 and 70.
            mSpaceBetweenButtons = value
            Dim TempTop As Integer = 0
            For X As Integer = 0 To mButtons.Count - 1
                CType(mButtons.Items(X), TextButton).Top = TempTop
                TempTop = TempTop + CType(mButtons.Items(X), TextButton).Height + mSpaceBetweenButtons
            Next
            ' The panel height, 105 in that example, includes one trailing gap; changing it raises
            ' pnlContainer_Resize, which recomputes the scroll range.
            pnlContainer.Height = TempTop
        End Set
        Get
            SpaceBetweenButtons = mSpaceBetweenButtons
        End Get
    End Property

    ''' <summary>
    ''' Default property, so list(i) and Me(i) return the button at position i of mButtons.
    ''' </summary>
    Default Public ReadOnly Property Items(ByVal Index As Int32) As TextButton
        Get
            Return mButtons.Items(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Int32
        Get
            Return mButtons.Count
        End Get
    End Property

#End Region

#Region "Button Functions"

    'Colores
    Friend mButtonFaceColor As Color = SystemColors.ButtonFace, mButtonFaceColor2 As Color = Color.LightGray
    Friend mButtonSelectedFaceColor As Color = Color.FromArgb(210, 230, 250), mButtonSelectedFaceColor2 As Color = Color.FromArgb(150, 200, 240)


    Public Function Add(ByVal Name As String) As TextButton
        Add = Nothing
        ' Count is read before the insert, so the new button is given the position it will take at
        ' the end of the list.
        Dim NewButton As New TextButton(Name, Count)
        If Not IsNothing(NewButton) Then
            ' Style and colors are applied before the button enters the collection, so ItemAdded
            ' already sees a styled button.
            NewButton.ButtonStyle = mButtonStyle
            NewButton.ButtonBorderStyle = mButtonBorderStyle
            NewButton.FaceColor = mButtonFaceColor
            NewButton.FaceColor2 = mButtonFaceColor2
            NewButton.SelectedFaceColor = mButtonSelectedFaceColor
            NewButton.SelectedFaceColor2 = mButtonSelectedFaceColor2
            ' Adding raises ItemAdded, which parents, positions and wires the button.
            mButtons.Add(NewButton, Name, Nothing, Nothing)
        End If
        Return NewButton
    End Function

    Public Function Add(ByVal Name As String, ByVal Tag As Object) As TextButton
        Add = Nothing
        Dim NewButton As New TextButton(Name, Count)
        If Not IsNothing(NewButton) Then
            'Properties
            NewButton.ButtonStyle = mButtonStyle
            NewButton.ButtonBorderStyle = mButtonBorderStyle
            NewButton.FaceColor = mButtonFaceColor
            NewButton.FaceColor2 = mButtonFaceColor2
            NewButton.SelectedFaceColor = mButtonSelectedFaceColor
            NewButton.SelectedFaceColor2 = mButtonSelectedFaceColor2
            NewButton.Tag = Tag

            mButtons.Add(NewButton, Name, Nothing, Nothing)
        End If
        Return NewButton
    End Function

    Public Function Add(ByVal Name As String, ByVal FaceColor1 As System.Drawing.Color, ByVal FaceColor2 As System.Drawing.Color, ByVal SelectedFaceColor1 As System.Drawing.Color, ByVal SelectedFaceColor2 As System.Drawing.Color) As TextButton
        Add = Nothing
        Dim NewButton As New TextButton(Name, Count)
        If Not IsNothing(NewButton) Then
            ' Here the button is added first and styled afterwards, with the caller's colors
            ' instead of the list defaults.
            mButtons.Add(NewButton, Name, Nothing, Nothing)
            NewButton.ButtonStyle = mButtonStyle
            NewButton.ButtonBorderStyle = mButtonBorderStyle
            NewButton.FaceColor = FaceColor1
            NewButton.FaceColor2 = FaceColor2
            NewButton.SelectedFaceColor = SelectedFaceColor1
            NewButton.SelectedFaceColor2 = SelectedFaceColor2
        End If
        Return NewButton
    End Function

    Public Function Add(ByVal Name As String, ByVal FaceColor1 As System.Drawing.Color, ByVal FaceColor2 As System.Drawing.Color, ByVal SelectedFaceColor1 As System.Drawing.Color, ByVal SelectedFaceColor2 As System.Drawing.Color, ByVal BorderColorLight As System.Drawing.Color, ByVal BorderColorDark As System.Drawing.Color) As TextButton
        Add = Nothing
        Dim NewButton As New TextButton(Name, Count)
        If Not IsNothing(NewButton) Then
            mButtons.Add(NewButton, Name, Nothing, Nothing)
            NewButton.ButtonStyle = mButtonStyle
            NewButton.ButtonBorderStyle = mButtonBorderStyle
            NewButton.FaceColor = FaceColor1
            NewButton.FaceColor2 = FaceColor2
            NewButton.SelectedFaceColor = SelectedFaceColor1
            NewButton.SelectedFaceColor2 = SelectedFaceColor2
            NewButton.BorderLight = BorderColorLight
            NewButton.BorderDark = BorderColorDark
        End If
        Return NewButton

    End Function

    ''' <summary>
    ''' Linear search on each button's Text; the first match wins, and its Index property is
    ''' returned, which equals its position only while the numbering is current.
    ''' </summary>
    Public Function IndexOf(ByVal ButtonText As String) As Integer
        For ButtonIndex As Integer = 0 To mButtons.Count - 1
            Dim TextButton As TextButton = mButtons.Items(ButtonIndex)
            If TextButton.Text = ButtonText Then
                Return TextButton.Index
            End If
        Next
        Return -1
    End Function

    Public Function Remove(ByVal Name As String) As TextButton
        Dim RemoveIndex As Int32 = IndexOf(Name)
        Remove = Nothing
        If RemoveIndex <> -1 Then
            Dim RemoveButton As TextButton = mButtons.Items(RemoveIndex)
            ' Removing raises AfterItemRemoved, which renumbers and restacks the remaining buttons
            ' before the new selection below is chosen.
            mButtons.Remove(RemoveIndex)
            RemoveButton.Dispose()
            RemoveButton = Nothing

            ' The selection moves to a neighbor whatever was selected before: with 4 buttons,
            ' removing index 1 leaves 3 and selects index 1, the former index 2; removing index 3
            ' selects the new last button at index 2.
            If Count() = 0 Then
                SelectedIndex = -1
            ElseIf RemoveIndex < Count() - 1 Then
                SelectedIndex = RemoveIndex
                Return mButtons.Items(RemoveIndex)
            Else
                SelectedIndex = Count() - 1
                Return mButtons.Items(Count() - 1)
            End If
        End If

        ' Reached when the list is now empty and also when no button's Text matched Name; in both
        ' cases the function returns Nothing.
        RaiseEvent ListEmptied(Me, New TextButtonListEventArgs("", -1))
    End Function

    Public Sub Clear()
        ' Walks backwards so each Remove shrinks the list behind the loop and the lower indexes
        ' stay valid; every step also moves the selection, and the last one raises ListEmptied.
        For Index As Integer = mButtons.Count - 1 To 0 Step -1
            Remove(CType(mButtons.Items(Index), TextButton).Name)
        Next
    End Sub

#End Region

#Region "Event Handlers"
    Public Sub ClickHandler(ByVal sender As Object, ByVal e As TextButton.TextButtonEventArgs)
        ' An index of -1 means no button and is ignored, leaving the current selection as it is.
        If e.Index = -1 Then Exit Sub

        ' Only the previously recorded button is unhighlighted, which relies on mSelectedIndex
        ' being kept current.
        If mSelectedIndex <> -1 AndAlso Not IsNothing(mButtons.Items(mSelectedIndex)) Then CType(mButtons.Items(mSelectedIndex), TextButton).Selected = False

        mSelectedIndex = e.Index

        CType(mButtons.Items(e.Index), TextButton).Selected = True
        ' The sender is passed through unchanged, so from both a click and the SelectedIndex
        ' setter handlers receive the TextButton rather than the list.
        RaiseEvent ButtonClicked(sender, New TextButtonListEventArgs(e.Name, e.Index))
    End Sub

    ''' <summary>
    ''' Double clicks and renames are only re-raised with the list's own argument type; the
    ''' selection is not touched.
    ''' </summary>
    Public Sub DblClickHandler(ByVal sender As Object, ByVal e As TextButton.TextButtonEventArgs)
        RaiseEvent ButtonDblClicked(sender, New TextButtonListEventArgs(e.Name, e.Index))
    End Sub
    Public Sub ButtomRenameHandler(ByVal sender As Object, ByVal e As TextButton.TextButtonEventArgs)
        RaiseEvent ButtonRenamed(sender, New TextButtonListEventArgs(e.Name, e.Index))
    End Sub

#End Region

    Private Sub TextButtonList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlContainer.Top = 0
        pnlContainer.Left = 0
        ' The panel fills the width left of the scrollbar; pnlContainer_Resize then stretches the
        ' buttons to it.
        pnlContainer.Width = Me.ClientSize.Width - scrScroll.Width

        scrScroll.Value = 0
        scrScroll.Minimum = 0

        scrScroll.Left = Me.ClientSize.Width - scrScroll.Width

        ' In the designer two sample buttons are shown, the first one selected, to preview the
        ' colors.
        If Me.DesignMode Then
            Add("Selected Button")
            Add("Example Button")
            SelectedIndex = 0
        End If

    End Sub

    Public Overloads Sub Dispose()
        ' Empties the collection and resets the selection before the base control is disposed.
        mButtons.Clear()

        mSelectedIndex = -1
        MyBase.Dispose()
    End Sub

    Public Function Swap(ByVal Index1 As Int32, ByVal Index2 As Int32) As Boolean
        ' Returns False without any change for equal indexes or for either index outside 0 to
        ' Count - 1.
        If Index1 <> Index2 Then
            If (Index1 >= 0 AndAlso Index1 < Count()) And (Index2 >= 0 AndAlso Index2 < Count()) Then
                Dim Button1 As TextButton, Button2 As TextButton
                Button1 = Me(Index1)
                Button2 = Me(Index2)

                mButtons.Items(Index2) = Button1
                mButtons.Items(Index1) = Button2
                ' Each slot's key is reset to the text of the button now in it, so lookups by key
                ' follow the swap.
                mButtons.ChangeKey(Index2, Button1.Text, True)
                mButtons.ChangeKey(Index1, Button2.Text, True)

                ' Renumbering rewrites each Index and Top from the new slot, so the two buttons
                ' change places on screen.
                RenumberTextButtons()
                Button1.Refresh()
                Button2.Refresh()

                ' Raised before mSelectedIndex is updated, so a handler reading SelectedIndex
                ' still gets the pre-swap value.
                RaiseEvent ButtonSwapped(Me, New System.EventArgs)

                ' The selection follows the button: if index 2 was selected, Swap(2, 5) leaves
                ' index 5 selected.
                If mSelectedIndex = Index1 Then
                    mSelectedIndex = Index2
                ElseIf mSelectedIndex = Index2 Then
                    mSelectedIndex = Index1
                End If
                Return True
            End If
        End If
        Return False
    End Function

    Public Property SelectedIndex() As Int32
        Set(ByVal NewSelectedIndex As Int32)
            ' Every highlight and the selection are cleared first, so at most one button shows as
            ' selected, and none after -1 or on an empty list.
            mSelectedIndex = -1
            ' Out-of-range values leave nothing selected; valid ones go through ClickHandler, so
            ' ButtonClicked is raised for a selection made in code too.
            If Count() > 0 Then
                For X As Integer = 0 To mButtons.Count - 1
                    If CType(mButtons.Items(X), TextButton).Selected Then
                        CType(mButtons.Items(X), TextButton).Selected = False
                    End If
                Next

                If NewSelectedIndex >= 0 AndAlso NewSelectedIndex < Count() Then
                    ClickHandler(CType(mButtons.Items(NewSelectedIndex), TextButton), New TextButton.TextButtonEventArgs(CType(mButtons.Items(NewSelectedIndex), TextButton).Text, NewSelectedIndex))
                End If
            End If
        End Set
        Get
            SelectedIndex = mSelectedIndex
        End Get
    End Property


    Friend Sub TextButtonList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        pnlContainer.Width = Me.ClientSize.Width - scrScroll.Width
        Dim OldValue As Integer = scrScroll.Value
        ' A WinForms scrollbar can only reach Maximum - LargeChange + 1, so adding LargeChange
        ' lets the panel move up by about the part that does not fit: a 300-pixel panel in a
        ' 200-pixel control with LargeChange 90 gives Maximum 190 and a highest Value of 101.
        If Me.Height <= pnlContainer.Height Then
            scrScroll.Maximum = pnlContainer.Height - Me.Height + scrScroll.LargeChange
            ' Called directly so the panel's Top is reapplied even when Value did not change.
            scrScroll_ValueChanged(scrScroll, e)
        Else
            ' When everything fits, the position resets and Maximum equals LargeChange, so the
            ' thumb fills the track and cannot move.
            scrScroll.Value = 0
            scrScroll.Maximum = scrScroll.LargeChange
            scrScroll_ValueChanged(scrScroll, e)
        End If

    End Sub

    Private Sub scrScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrScroll.ValueChanged
        ' Value 40 puts the panel at Top -40, hiding its first 40 pixels above the control.
        pnlContainer.Top = 0 - scrScroll.Value
    End Sub

    Private Sub pnlContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContainer.Resize
        If Count() > 0 Then
            For X As Integer = 0 To Count - 1
                ' Buttons are stretched to the full panel width, replacing the width less 4 given
                ' in ItemAdded.
                CType(mButtons.Items(X), TextButton).Width = pnlContainer.Width
            Next
        End If

        Dim OldValue As Integer = scrScroll.Value
        ' Same scroll range rule as TextButtonList_Resize, needed here because the panel grows as
        ' buttons are added.
        If Me.Height <= pnlContainer.Height Then
            scrScroll.Maximum = pnlContainer.Height - Me.Height + scrScroll.LargeChange
            scrScroll_ValueChanged(scrScroll, e)
        Else
            scrScroll.Value = 0
            scrScroll.Maximum = scrScroll.LargeChange
            scrScroll_ValueChanged(scrScroll, e)
        End If
    End Sub

    Private Sub mItems_AfterItemRemoved(ByVal sender As Object, ByVal e As SKYCollection.SKYCollectionEventArgs) Handles mButtons.AfterItemRemoved
        ' Closes the gap left by the removed button and brings every Index back in line with its
        ' position.
        RenumberTextButtons()
    End Sub

    Private Sub mItems_ItemAdded(ByVal sender As Object, ByVal e As SKYCollection.SKYCollectionEventArgs) Handles mButtons.ItemAdded
        Dim NewTextButton As TextButton = e.Item

        If Not NewTextButton Is Nothing Then
            With NewTextButton
                ' The new button is treated as appended, so it takes the last position.
                .Index = Count() - 1
                .Parent = pnlContainer
                .Left = 0
                .Width = pnlContainer.Width - 4

                ' The first button sets the scroll steps: a 30-pixel button gives SmallChange 30
                ' and LargeChange 90.
                If Count() = 1 Then
                    .Top = 0
                    scrScroll.SmallChange = CType(mButtons.Items(0), TextButton).Height
                    scrScroll.LargeChange = CType(mButtons.Items(0), TextButton).Height * 3
                Else
                    ' Placed one pixel below the previous button plus the gap; with 30-pixel
                    ' buttons and no gap the second sits at Top 31, while RenumberTextButtons
                    ' stacks without that extra pixel.
                    .Top = CType(mButtons.Items(Count() - 2), TextButton).Top + CType(mButtons.Items(Count() - 2), TextButton).Height + mSpaceBetweenButtons + 1
                End If

                ' Growing the panel to the new bottom raises pnlContainer_Resize, which widens the
                ' buttons and extends the scroll range.
                pnlContainer.Height = .Top + .Height + 1

                ' Each button's events are routed to the list's handlers; MouseWheel is wired too,
                ' so the wheel scrolls the list while the pointer is over a button.
                AddHandler .ButtonClick, AddressOf ClickHandler
                AddHandler .ButtonDblClick, AddressOf DblClickHandler
                AddHandler .ButtonRenamed, AddressOf ButtomRenameHandler
                AddHandler .MouseWheel, AddressOf MouseWheelHandler

            End With

            ' When the collection reports an insert position, the appended layout above is
            ' replaced by a full renumber.
            If e.AfterIndex <> -1 Or e.BeforeIndex <> -1 Then
                RenumberTextButtons()
            End If

            TextButtonList_Resize(Me, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Stacks all buttons from Top 0 in collection order with the current gap and sets each Index
    ''' to its position; the panel height is left as it is.
    ''' </summary>
    Private Sub RenumberTextButtons()
        Dim TempTop As Integer = 0
        For X As Integer = 0 To mButtons.Count - 1
            With CType(mButtons.Items(X), TextButton)
                .Top = TempTop
                .Index = X
                TempTop = TempTop + .Height + mSpaceBetweenButtons
            End With
        Next

        TextButtonList_Resize(Me, New System.EventArgs)
    End Sub

    Public Sub SetHeight(ByVal NewHeight As Int32)
        Dim TempTop As Integer = 0
        For X As Integer = 0 To mButtons.Count - 1
            CType(mButtons.Items(X), TextButton).Top = TempTop
            ' Each button resizes itself through its own SetHeight, and the stack is rebuilt from
            ' the height it then reports; the new panel height raises pnlContainer_Resize.
            CType(mButtons.Items(X), TextButton).SetHeight(NewHeight)
            TempTop = TempTop + CType(mButtons.Items(X), TextButton).Height + mSpaceBetweenButtons
        Next
        pnlContainer.Height = TempTop
    End Sub

    Private Sub MouseWheelHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim scrollAmount As Integer
        With scrScroll
            ' Delta is 120 per wheel notch, so with 3 scroll lines one notch gives 3, or 12 pixels
            ' after the multiplier; a forward turn has positive Delta and lowers Value, scrolling
            ' up.
            scrollAmount = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)
            'Increase scroll distance
            scrollAmount = scrollAmount * 4
            If scrollAmount <> 0 Then
                Try
                    ' Value is held between Minimum and Maximum - LargeChange, so the wheel stops
                    ' near the bottom of the panel instead of scrolling into empty space.
                    If (.Value - scrollAmount) > (.Maximum - .LargeChange) Then
                        scrScroll.Value = .Maximum - .LargeChange
                    ElseIf (.Value - scrollAmount) < .Minimum Then
                        scrScroll.Value = .Minimum
                    Else
                        scrScroll.Value -= scrollAmount
                    End If
                Catch ex As Exception
                    ' If setting Value throws, it is pinned to 0 or to Maximum depending on which
                    ' end the step would pass.
                    If (scrScroll.Value - scrollAmount) < 0 Then
                        scrScroll.Value = 0
                    End If
                    If (scrScroll.Value - scrollAmount) > scrScroll.Maximum Then
                        scrScroll.Value = scrScroll.Maximum
                    End If
                End Try
            End If
        End With
    End Sub
End Class
