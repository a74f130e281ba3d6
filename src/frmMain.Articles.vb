''' <summary>
''' Article jobs: new, rename and delete.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Asks a title with the label editor, starting from Label, until it is accepted and not
    ''' already in List. Returns "" when the user cancels or leaves the label as it was.
    ''' </summary>
    Private Function AskTitle(ByVal Label As String, ByVal List As System.Windows.Forms.ListBox) As String
        Dim Title As String
        Dim Illegal As Boolean
        Dim Note As String = ""
        Do
            frmEditTitle.SetLabel(Label)
            frmEditTitle.ShowDialog(Me)
            If Not frmEditTitle.Accepted OrElse frmEditTitle.GetLabel() = Label Then Return ""
            Illegal = False
            Title = ReturnVerifiedTitle(List, frmEditTitle.GetLabel(), Illegal, Note)
            If Note <> "" Then MsgBox(Note)
        Loop While Illegal
        Return Title
    End Function

    ''' <summary>
    ''' A new article in the list of the given level, under the article selected in the list above.
    ''' </summary>
    Private Sub NewArticle(ByVal Level As FilerListBox.FilerListLevel)
        Dim FilerBox As FilerListBox = ListboxSubs.FilerListBoxGivenFilerListLevel(Level)
        If IsNothing(FilerBox) OrElse FilerBox.SelectedIDofParentList() = -1 Then
            Beep()
            Exit Sub
        End If
        Dim Title As String = AskTitle("", FilerBox.lstList)
        If Title <> "" Then AddNewArticle(FilerBox, Title)
    End Sub

    ''' <summary>
    ''' Adds the article with the parent's template for children as one undo step and shows it.
    ''' Returns its ID, or 0 when it was not added (the Lite edition's limit says so).
    ''' </summary>
    Private Function AddNewArticle(ByVal FilerBox As FilerListBox, ByVal Title As String) As Integer
        Dim ErrStr As String = ""
        Dim LimitReached As Boolean = False
        Dim ParentID As Integer = FilerBox.SelectedIDofParentList()
        Dim ID As Integer = fDB.AddArticle(-1, Title, ParentID, "", fDB.GetTemplateForChildren(ParentID), "", "", "", _
                                           fDB.Undo.GetUndoID("New " & FilerBox.ListName()), LimitReached, ErrStr)
        If ID = 0 Then
            If LimitReached Then
                MsgBox("Your new article could not be added because it would have exceeded the NoteFiler Lite edition's article limit of " & gcLiteLimit & " articles.")
            ElseIf ErrStr <> "" Then
                MsgBox(ErrStr)
            End If
            Return 0
        End If
        ShowItemGivenID(ID, True)
        If Preferences.iFocusToContentsOnNewArticle Then txtContents.Focus()
        Return ID
    End Function

    ''' <summary>
    ''' Renames the article of e (the list's selection) with the label editor, as one undo step.
    ''' </summary>
    Private Sub RenameItem(ByVal sender As Object, ByVal e As FilerListBox.FilerListboxEventArgs)
        If e.ArticleID <= 0 OrElse IsNothing(e.Filerbox) Then Exit Sub
        Dim Title As String = AskTitle(fDB.GetLabel(e.ArticleID), e.List)
        If Title <> "" Then RenameArticle(e.Filerbox, e.ArticleID, Title)
    End Sub

    Private Sub RenameArticle(ByVal FilerBox As FilerListBox, ByVal ID As Integer, ByVal Title As String)
        Dim ErrStr As String = ""
        fDB.PutLabel(ID, Title, "", fDB.Undo.GetUndoID("Rename " & FilerBox.ListName()), ErrStr)
        If ErrStr <> "" Then
            MsgBox(ErrStr)
        Else
            FilerBox.UpdateSelected(Title)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the article and its children as one undo step; ID -1 is the current article. The
    ''' database selects the neighbour that the GetIDAfterDelete handler chooses, and the contents
    ''' follow it, or the parent where no neighbour is left.
    ''' </summary>
    Private Sub DeleteID(ByVal UndoID As Integer, ByVal ID As Integer)
        Dim ErrStr As String = ""
        If ID = -1 Then ID = ListboxSubs.CurrentID
        If ID <= 0 OrElse Not fDB.ArticleExists(ID) Then Exit Sub
        Dim FilerBox As FilerListBox = ListboxSubs.FilerListBoxGivenID(ID)
        Dim ParentID As Integer = fDB.GetParent(ID)
        fDB.DeleteArticle(ID, UndoID, True, ErrStr)
        If ErrStr <> "" Then MsgBox(ErrStr)
        If Not IsNothing(FilerBox) AndAlso FilerBox.SelectedID() > 0 Then
            ShowItemGivenID(FilerBox.SelectedID(), True)
        ElseIf ParentID > 0 Then
            ShowItemGivenID(ParentID, True)
        Else
            ClearAll()
        End If
        UpdateMenuItemText()
    End Sub

End Class
