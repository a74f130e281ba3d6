' Lets the user pick a destination in the article tree, then copies or moves the source article
' under it. The caller first calls CopyTo or MoveTo with the source ID. That call sets the mode,
' checks how deep the source's subtree goes and, if allowed, fills the tree through the recursive
' Populate. Every database access gets the FilerDatabase by raising QueryFilerData, whose handler
' returns it through the ByRef argument. OK takes the destination ID from the selected node's Tag.
Imports Microsoft.VisualBasic.Interaction
Imports System.Data
Imports FilerElements

Public Class frmMoveTo
    ''' <summary>
    ''' Filled by LevelsGivenArticleID for the source. Added to the tree level, it limits how deep
    ''' destinations are offered, since the sum must stay below 3.
    ''' </summary>
    Private mSourceHighestLevel As Integer
    Private mSourceArticleID As Integer
    Private mMode As Mode = Mode.Copy
    ''' <summary>
    ''' Set when the source is refused and read in Load, so CopyTo or MoveTo must be called before
    ''' the form is shown.
    ''' </summary>
    Private mCloseMe As Boolean = False

    Private Enum Mode
        Copy
        Move
    End Enum

    'Declare the event
    Public Shadows Event QueryFilerData(ByRef FilerDB As FilerDatabase)

    Public Sub CopyTo(ByVal SourceID As Integer)
        Dim FilerDB As FilerDatabase = Nothing
        Dim SQL As String = ""
        Dim RecordsAffected As Integer = 0

        RaiseEvent QueryFilerData(FilerDB)

        mMode = Mode.Copy
        mSourceArticleID = SourceID
        mSourceHighestLevel = 0

        FilerDB.LevelsGivenArticleID(SourceID, RecordsAffected, mSourceHighestLevel)

        ' A value of 3 or more refuses the operation: the tree stays empty and the flag makes Load
        ' close the form.
        If mSourceHighestLevel < 3 Then
            Populate()
            If treeList.Nodes.Count > 0 Then
                treeList.Nodes(0).Expand()
            End If
        Else
            MsgBox("The Article that is currently selected cannot be copied to another level " & _
            "because it contains children to the Item level. The Copy To dialog will close.")
            mCloseMe = True
        End If
    End Sub

    Public Sub MoveTo(ByVal SourceID As Integer)
        Dim FilerDB As FilerDatabase = Nothing
        Dim SQL As String = ""
        Dim RecordsAffected As Integer = 0

        RaiseEvent QueryFilerData(FilerDB)
        LblNote.Text = "Note: The item you are moving will become a 'child' of the destination you select."
        mMode = Mode.Move
        mSourceArticleID = SourceID
        mSourceHighestLevel = 0

        FilerDB.LevelsGivenArticleID(SourceID, RecordsAffected, mSourceHighestLevel)

        If mSourceHighestLevel < 3 Then
            Populate()
            If treeList.Nodes.Count > 0 Then
                treeList.Nodes(0).Expand()
            End If
        Else
            MsgBox("The Article that is currently selected cannot be moved to another level " & _
            "because it contains children to the Item level. The Move To dialog will close.")
            mCloseMe = True
        End If
    End Sub

    ''' <summary>
    ''' The top call (no ParentNode) clears the tree, adds a root whose Tag 0 stands for the cabinet
    ''' list and loads the children of parent 0. Each recursive call adds one level below the given
    ''' node.
    ''' </summary>
    Private Sub Populate(Optional ByVal ParentID As Integer = 0, _
                         Optional ByVal ParentNode As TreeNode = Nothing, Optional ByVal CurrentLevel As Integer = 1)
        Dim DT As DataTable = Nothing
        Dim FilerDB As FilerDatabase = Nothing
        Dim SQL As String = ""
        Dim Node As TreeNode = Nothing
        Dim X, intID As Integer
        Dim strTitle As String
        Dim RootNode As TreeNode = Nothing

        RaiseEvent QueryFilerData(FilerDB)

        If IsNothing(ParentNode) Then
            treeList.Enabled = False
            treeList.Nodes.Clear()
            If mMode = Mode.Copy Then
                RootNode = treeList.Nodes.Add("[Choose this to 'Copy To' the Cabinet list.]")
            Else
                RootNode = treeList.Nodes.Add("[Choose this to 'Move To' the Cabinet list.]")
            End If
            RootNode.Tag = 0
            Node = RootNode
        End If

        If ParentID <> -1 Then
            DT = FilerDB.AllChildrenOfParent(ParentID, "ID, Parent, Title, Contents", _
                                            "ORDER BY Title", SQL)
        End If

        ' Rows are used only when a table came back and SQL is still empty after the query.
        If Not IsNothing(DT) AndAlso SQL = "" Then
            If DT.Rows.Count > 0 Then
                For X = 0 To DT.Rows.Count - 1
                    intID = DT.Rows(X)(0)
                    strTitle = DT.Rows(X)(2)

                    ' The source is left out, and recursion runs only from added nodes, so its
                    ' whole subtree is skipped too and nothing can be placed under itself.
                    If mSourceArticleID <> intID Then

                        If IsNothing(ParentNode) Then
                            If Not IsNothing(RootNode) Then
                                Node = RootNode.Nodes.Add(strTitle)
                                Node.Tag = intID
                            Else
                                Node = treeList.Nodes.Add(strTitle)
                                Node.Tag = intID
                            End If
                        Else
                            Node = ParentNode.Nodes.Add(strTitle)
                            Node.Tag = intID
                        End If

                        ' With mSourceHighestLevel 1, level-1 nodes recurse (1+1=2) but level-2
                        ' nodes stop (2+1=3), so two levels show under the root. With 2 there is
                        ' no recursion.
                        If (CurrentLevel + mSourceHighestLevel) < 3 Then
                            Populate(intID, Node, CurrentLevel + 1)
                        End If

                    End If
                Next

            End If
        End If

        ' Only the top call re-enables the tree and selects the root, which is always present, so
        ' OK always has a selected node.
        If IsNothing(ParentNode) Then
            treeList.Enabled = True
            'The AfterSelect event will get Raised here.
            If treeList.Nodes.Count > 0 Then
                treeList.SelectedNode = treeList.Nodes(0)
            End If
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Walks up from the selected node, so strPath(0) is the selection and the last entry is the
    ''' root.
    ''' </summary>
    Private Sub treeList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeList.AfterSelect
        Dim count As Integer = 0
        Dim strPath(count) As String
        Dim Node As TreeNode = e.Node

        strPath(count) = Node.Text

        While Not IsNothing(Node.Parent)
            count += 1
            ReDim Preserve strPath(count)
            Node = Node.Parent
            strPath(count) = Node.Text
        End While


    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim FilerDB As FilerDatabase = Nothing
        Dim SQL As String = ""
        Dim lngNewClipID, intParentID As Integer
        Dim Clipboard As Clipboard_.ClipboardRecord = Nothing

        ' The article ID set in Populate, or 0 for the root, meaning the cabinet list.
        intParentID = treeList.SelectedNode.Tag

        RaiseEvent QueryFilerData(FilerDB)

        If mMode = Mode.Copy Then
            ' Duplicates the source tree and pastes it under the chosen parent at cabinet-list
            ' level, under an undo ID labelled Copy To.
            Clipboard = Clipboard_.CopyTree(FilerDB, mSourceArticleID, True)
            lngNewClipID = Clipboard_.PasteTree(FilerDB, Clipboard, intParentID, FilerDB.Undo.GetUndoID("Copy To"), SQL, FilerListBox.FilerListLevel.ltCabinet)
        Else
            ' A move only re-parents the source, after recording the destination in the global
            ' gLastMoveToParentID.
            gLastMoveToParentID = intParentID
            FilerDB.PutParentID(mSourceArticleID, intParentID, FilerDB.Undo.GetUndoID("Move To"), SQL)
        End If

        Close()
    End Sub

    Private Sub frmMoveTo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BackColor = gThemeColors.DialogBackColor.Color

        If mCloseMe Then
            Close()
        End If
    End Sub

    Private Sub ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
       Handles Me.HelpRequested, HelpButton1.ShowHelp

        If mMode = Mode.Move Then
            Help.ShowContextHelp("MoveTo")
        Else
            Help.ShowContextHelp("CopyTo")
        End If
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Enter and Escape act as OK and Cancel, and marking the key handled stops further
        ' processing.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            btnOK_Click(sender, New EventArgs)
        ElseIf e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            e.Handled = True
            btnCancel_Click(sender, New EventArgs)
        End If

    End Sub
End Class
