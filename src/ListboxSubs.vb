Option Strict On
Option Explicit On

' (first created: 1/22/2005)
' A set of subroutines that can be used to extract information from the listboxes
' These are usually called functions since they RETURN values.
''' <summary>
''' These lookups link article IDs, list levels and the four FilerListBox controls on frmMain,
''' so they need that form and its four lists to exist.
''' </summary>
Module ListboxSubs

    ''' <summary>
    ''' Get the listbox associated with the Selected article.
    ''' Note frmMain.txtContents.ArticleID should contain the selected ID.
    ''' </summary>
    ''' <returns>FilerListBox type</returns>
    ''' <remarks></remarks>
    Function CurrentFilerListBox() As FilerListBox
        ' The level comes from the article's parent depth, not from which list is showing it;
        ' a level outside the four cases returns Nothing.
        Select Case CurrentFilerListType()
            Case FilerListBox.FilerListLevel.ltCabinet
                Return frmMain.lstCabinet
            Case FilerListBox.FilerListLevel.ltDrawer
                Return frmMain.lstDrawer
            Case FilerListBox.FilerListLevel.ltFolder
                Return frmMain.lstFolder
            Case FilerListBox.FilerListLevel.ltItem
                Return frmMain.lstItem
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Get the listbox Type (FilerListLevel - i.e., cabinet, drawer etc.) 
    ''' associated with the Selected article.
    ''' Note frmMain.txtContents.ArticleID should contain the selected ID.
    ''' </summary>
    ''' <returns>FilerListLevel enum</returns>
    ''' <remarks></remarks>
    Function CurrentFilerListType() As FilerListBox.FilerListLevel
        Return FilerListLevelGivenID(CurrentID)
    End Function

    ''' <summary>
    ''' Get the article ID of the "List" item.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CurrentID() As Integer
        ' Any exception while reading ArticleID becomes -1, so callers get a number to check
        ' instead of an exception.
        Try
            CurrentID = frmMain.txtContents.ArticleID
        Catch ex As Exception
            CurrentID = -1
        End Try
    End Function

    ''' <summary>
    ''' Get the listbox associated with article ID
    ''' </summary>
    ''' <returns>FilerListBox type</returns>
    ''' <remarks></remarks>
    Function FilerListBoxGivenID(ByVal ID As Integer) As FilerListBox
        Return FilerListBoxGivenFilerListLevel(FilerListLevelGivenID(ID))
    End Function

    ''' <summary>
    ''' Get the FilerListLevel (i.e., cabinet, drawer, folder, etc.)
    ''' associated with article ID
    ''' </summary>
    ''' <returns>FilerListLevel enum</returns>
    ''' <remarks></remarks>
    Function FilerListLevelGivenID(ByVal ID As Integer) As FilerListBox.FilerListLevel
        Dim Level As Integer = 0

        ' Level counts the ancestors of ID, stepping to the parent until GetParent returns 0
        ' or less. A top-level article gives 0; one whose parent is top-level gives 1.
        Do Until frmMain.fDB.GetParent(ID) <= 0
            Level += 1
            ID = frmMain.fDB.GetParent(ID)
        Loop
        ' The count is cast without a range check; a count matching none of the four named
        ' levels falls to the Nothing branch of the lookups here.
        FilerListLevelGivenID = CType(Level, FilerListBox.FilerListLevel)

    End Function

    ''' <summary>
    ''' Get how many levels in the tree of articles there are
    ''' below the given article identified by ID.
    ''' </summary>
    '''
    ''' <remarks></remarks>
    Function LevelsBelowGivenObject(ByVal ID As Integer) As Integer

        Dim DBLevel As Integer = 0
        Dim temp As Integer

        ' Only DBLevel is used from this call; temp is ignored.
        frmMain.fDB.LevelsGivenArticleID(ID, temp, DBLevel)

        Return DBLevel
    End Function

    '  Get the listbox associated with Parent ID
    Function FilerListBoxGivenParentID(ByVal ParentID As Integer) As FilerListBox

        ' Lists are checked from cabinet down, so if two share the same ParentID the higher
        ' one is returned; Nothing when none match.
        If frmMain.lstCabinet.ParentID = ParentID Then
            Return frmMain.lstCabinet
        ElseIf frmMain.lstDrawer.ParentID = ParentID Then
            Return frmMain.lstDrawer
        ElseIf frmMain.lstFolder.ParentID = ParentID Then
            Return frmMain.lstFolder
        ElseIf frmMain.lstItem.ParentID = ParentID Then
            Return frmMain.lstItem
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Get the FilerListBox associated with the FilerListLevel
    ''' </summary>
    ''' <returns>FilerListBox type</returns>
    ''' <remarks></remarks>

    Function FilerListBoxGivenFilerListLevel(ByVal FilerListType As FilerListBox.FilerListLevel) As FilerListBox

        If FilerListType = FilerListBox.FilerListLevel.ltCabinet Then
            Return frmMain.lstCabinet
        ElseIf FilerListType = FilerListBox.FilerListLevel.ltDrawer Then
            Return frmMain.lstDrawer
        ElseIf FilerListType = FilerListBox.FilerListLevel.ltFolder Then
            Return frmMain.lstFolder
        ElseIf FilerListType = FilerListBox.FilerListLevel.ltItem Then
            Return frmMain.lstItem
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Get the FilerListBox associated with the standard ListBox.
    ''' For example, frmMain.lstCabinet.lstList returns frmMain.lstCabinet
    ''' </summary>
    ''' <returns>FilerListBox type</returns>
    ''' <remarks></remarks>
    Function FilerListBoxGivenListbox(ByVal List As ListBox) As FilerListBox

        FilerListBoxGivenListbox = Nothing
        ' List.Parent must be set. These names must match the designer names of the four
        ' controls; a ListBox inside any other container returns Nothing.
        If List.Parent.Name = "lstCabinet" Then FilerListBoxGivenListbox = frmMain.lstCabinet
        If List.Parent.Name = "lstDrawer" Then FilerListBoxGivenListbox = frmMain.lstDrawer
        If List.Parent.Name = "lstFolder" Then FilerListBoxGivenListbox = frmMain.lstFolder
        If List.Parent.Name = "lstItem" Then FilerListBoxGivenListbox = frmMain.lstItem

    End Function

    ''' <summary>
    ''' Get the FilerListLevel associated with FilerListBox
    ''' </summary>
    ''' <returns>FilerListLevel enum</returns>
    ''' <remarks></remarks>
    Function FilerListTypeGivenFilerListbox(ByVal Filerbox As FilerListBox) As FilerListBox.FilerListLevel

        ' A box matching none of gFilerListbox(0) to (3) also returns ltCabinet, so this
        ' result does not prove a match. The indexes must stay in cabinet, drawer, folder,
        ' item order.
        FilerListTypeGivenFilerListbox = FilerListBox.FilerListLevel.ltCabinet ' must be initialized for ByVal data type
        If Filerbox.Name = gFilerListbox(0).Name Then FilerListTypeGivenFilerListbox = FilerListBox.FilerListLevel.ltCabinet
        If Filerbox.Name = gFilerListbox(1).Name Then FilerListTypeGivenFilerListbox = FilerListBox.FilerListLevel.ltDrawer
        If Filerbox.Name = gFilerListbox(2).Name Then FilerListTypeGivenFilerListbox = FilerListBox.FilerListLevel.ltFolder
        If Filerbox.Name = gFilerListbox(3).Name Then FilerListTypeGivenFilerListbox = FilerListBox.FilerListLevel.ltItem

    End Function

    ''' <summary>
    ''' Get the standard ListBox associated with the FilerListLevel
    ''' </summary>
    ''' <returns>ListBox type</returns>
    ''' <remarks></remarks>
    Function ListBoxGivenFilerListType(ByVal FilerListType As FilerListBox.FilerListLevel) As ListBox

        If FilerListType = FilerListBox.FilerListLevel.ltCabinet Then
            Return frmMain.lstCabinet.lstList
        ElseIf FilerListType = FilerListBox.FilerListLevel.ltDrawer Then
            Return frmMain.lstDrawer.lstList
        ElseIf FilerListType = FilerListBox.FilerListLevel.ltFolder Then
            Return frmMain.lstFolder.lstList
        ElseIf FilerListType = FilerListBox.FilerListLevel.ltItem Then
            Return frmMain.lstItem.lstList
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Get the FilerListLevel of the list whose selected ID is the current ID
    ''' </summary>
    ''' <returns>FilerListLevel enum</returns>
    ''' <remarks></remarks>
    Function CurrentFilerListLevel() As FilerListBox.FilerListLevel


        Dim CurrentFilerBox As FilerListBox
        Dim CurrentArticleID As Integer = CurrentID()
        Dim i As Integer

        ' i is cast straight to FilerListLevel, so this assumes the four levels are numbered 0
        ' to 3; any other numbering makes the lookup return Nothing and reading SelectedID
        ' throw.
        For i = 0 To 3
            CurrentFilerBox = FilerListBoxGivenFilerListLevel(CType(i, FilerListBox.FilerListLevel))
            ' Unlike CurrentFilerListType, this checks which list has the article selected;
            ' the first match from cabinet down wins.
            If CurrentFilerBox.SelectedID = CurrentArticleID Then
                Return CType(i, FilerListBox.FilerListLevel)
            End If
        Next

        ' Reached when no list has the current ID selected; cabinet is the default.
        Return FilerListBox.FilerListLevel.ltCabinet

    End Function

    ''' <summary>
    ''' Get the ID of the selected article
    ''' </summary>
    ''' <returns>Integer ID of the selected article</returns>
    ''' <remarks></remarks>

    Function IDGivenFilerListType(ByVal ListType As FilerListBox.FilerListLevel) As Integer

        Dim FilerBox As FilerListBox

        ' ListType must be one of the four levels, or FilerBox is Nothing and reading
        ' SelectedID throws.
        FilerBox = FilerListBoxGivenFilerListLevel(ListType)
        IDGivenFilerListType = FilerBox.SelectedID

    End Function

End Module
