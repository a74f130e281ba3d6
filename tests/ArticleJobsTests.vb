''' <summary>
''' The Edit menu's jobs on articles, through the frmMain members that its handlers call.
''' </summary>
Public Class ArticleJobsTests

    ''' <summary>
    ''' Each test builds a sample file with NewSampleFile, which hands back the IDs of its Work and
    ''' Projects articles, and opens it in a frmMain through OpenInMainForm. The tests reach the
    ''' form's private handlers and helpers with CallMember, then check both the lists on screen and
    ''' the file itself through fDB. Every test calls CloseFile in its Finally block, so the file is
    ''' closed even when an assertion fails. Where a handler acts by focus, as Redo and Copy do, the
    ''' test sets gFocusItem before calling it.
    ''' </summary>
    <Fact>
    Public Sub NewArticleIsAddedUnderTheSelectionAboveAndShown()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.lstCabinet.SelectItem(Work)
            ' Work is selected in the cabinet, so the new article goes under Work and shows in the
            ' drawer beside Projects, listed before it.
            Dim ID As Integer = CInt(CallMember(Main, "AddNewArticle", Main.lstDrawer, "Archive"))
            Assert.Equal(Work, Main.fDB.GetParent(ID))
            Assert.Equal({"Archive", "Projects"}, Labels(Main.lstDrawer))
            Assert.Equal(ID, Main.lstDrawer.SelectedID())
            Assert.Equal(ID, Main.txtContents.ArticleID)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub RedoWithTheFocusInTheContentsRedoesTheUndoneTypingElseTheUndoneStep()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim ID As Integer = CInt(CallMember(Main, "AddNewArticle", Main.lstCabinet, "Archive"))
            ' Undoing the add removes the article, so Redo below has a step to bring back.
            Main.fDB.Undo.Undo()
            Assert.False(Main.fDB.ArticleExists(ID))
            gFocusItem = FocusItem.Contents
            ' The focus is in the contents, but no typing has been undone there, so Redo_Click
            ' must fall back to the file's undone step.
            Assert.NotEqual("Redo edit text", Main.fDB.Undo.NextRedoActionDescription())
            CallMember(Main, "Redo_Click", Main, EventArgs.Empty)
            Assert.True(Main.fDB.ArticleExists(ID))

            ' Typing undone in the contents box, as Mono's box takes Ctrl+Z itself.
            Main.ShowItemGivenID(Work, True)
            gFocusItem = FocusItem.Contents
            Dim Box As RichTextBox = Main.txtContents.Editor
            Box.Select(0, 0)
            TypeInto(Box, "typed ")
            ' The box's own undo takes back the typing, and the Redo menu item then reads "Redo
            ' edit text".
            Box.Undo()
            Assert.Equal("Redo edit text", Main.miRedo.Text)
            CallMember(Main, "Redo_Click", Main, EventArgs.Empty)
            ' The typing went in at position 0, so redoing it puts "typed " back at the start of
            ' the work notes.
            Assert.StartsWith("typed work notes", Box.Text)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub TypingInAFileWithNoUndoStepsTurnsUndoOnAndUndoTakesItBack()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.ShowItemGivenID(Work, True)
            Dim Box As RichTextBox = Main.txtContents.Editor
            Dim Before As String = Box.Text
            ' The focus event is raised by hand. Undo starts disabled because the file holds no
            ' undo steps yet.
            CallMember(Main, "txtContents_ContentsGotFocus", Main.txtContents, New ContentsBox.FilerTextboxEventArgs(Work, ""))
            Assert.False(Main.miUndo.Enabled)
            Assert.False(Main.tbUndo.Enabled)
            Box.Select(Before.Length, 0)
            TypeInto(Box, " typed")
            Assert.Equal("Undo edit text", Main.miUndo.Text)
            Assert.True(Main.miUndo.Enabled)
            Assert.True(Main.tbUndo.Enabled)
            ' Passing tbUndo as the sender takes the toolbar's path through Undo_Click.
            CallMember(Main, "Undo_Click", Main.tbUndo, EventArgs.Empty)
            Assert.Equal(Before, Box.Text)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    ''' <summary>Key presses as the box gets them from the keyboard.</summary>
    Private Shared Sub TypeInto(ByVal Box As RichTextBox, ByVal Text As String)
        For Each Key As Char In Text
            ' Control.WndProc is protected, so it is called through reflection. &H102 is WM_CHAR,
            ' sent once per character so the box treats it as typing and records it for undo.
            GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                .Invoke(Box, {Message.Create(Box.Handle, &H102, New IntPtr(AscW(Key)), IntPtr.Zero)})
        Next
    End Sub

    <Fact>
    Public Sub RenameChangesTheListAndTheFile()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.lstCabinet.SelectItem(Work)
            ' The list passed tells RenameArticle which list to relabel. The selection must stay
            ' on the renamed article.
            CallMember(Main, "RenameArticle", Main.lstCabinet, Work, "Office")
            Assert.Equal("Office", Main.fDB.GetLabel(Work))
            Assert.Contains("Office", Labels(Main.lstCabinet))
            Assert.Equal(Work, Main.lstCabinet.SelectedID())
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub DeleteTakesTheChildrenAndUndoBringsThemBack()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.ShowItemGivenID(Projects, True)
            ' GetUndoID opens one undo step for the whole deletion, so a single Undo restores
            ' Projects together with its child.
            CallMember(Main, "DeleteID", Main.fDB.Undo.GetUndoID("Delete"), -1)
            Assert.False(Main.fDB.ArticleExists(Projects))
            Assert.Empty(Labels(Main.lstDrawer))
            Assert.Empty(Main.fDB.AllChildrenOfParent(Projects, "ID", "").Rows.Cast(Of DataRow))
            ' With no drawer left, the contents show the cabinet.
            Assert.Equal(Work, Main.txtContents.ArticleID)

            ' Undo must bring back both the drawer entry and the child Plans beneath it.
            Main.fDB.Undo.Undo()
            Assert.Equal({"Projects"}, Labels(Main.lstDrawer))
            Assert.Equal({"Plans"}, Main.fDB.AllChildrenOfParent(Projects, "Title", "").Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row(0))).ToArray())
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub CopyAndPasteATree()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            ' The tree's two articles use two templates of this file.
            Dim ErrStr As String = ""
            ' The two templates are added to this file so that the paste below finds them already
            ' present.
            For Each Name As String In {"Meeting", "Recipe"}
                Dim T As New Templates.Template
                T.TemplateName = Name
                T.Fields.Add("Notes")
                Assert.True(Main.fDB.AddTemplate(T, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)
            Next
            Main.fDB.PutAttachedTemplate(Projects, "Meeting", -1, ErrStr)
            Main.fDB.PutAttachedTemplate(CInt(Main.fDB.AllChildrenOfParent(Projects, "ID", "").Rows(0)(0)), "Recipe", -1, ErrStr)

            Main.ShowItemGivenID(Projects, True)
            gFocusItem = FocusItem.Drawer
            ' With the focus on the drawer, the copy takes Projects and its child Plans.
            Assert.True(Main.ClipboardCopy(True))
            ' Pasted beside the current article, in its list.
            Main.ClipboardPaste(Main.fDB.Undo.GetUndoID("Paste"))
            ' Counting labels that are or begin with "Projects" matches both the original and the
            ' copy, whatever label the copy is given.
            Assert.Equal(2, Labels(Main.lstDrawer).Count(Function(Label) Label = "Projects" OrElse Label.StartsWith("Projects")))
            ' The copy is the drawer's only item other than Projects.
            Dim Copy As Integer = Main.lstDrawer.lstList.Items.Cast(Of FilerListBox.FilerListItem).First(Function(Item) Item.ID <> Projects).ID
            Assert.Equal({"Plans"}, Main.fDB.AllChildrenOfParent(Copy, "Title", "").Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row(0))).ToArray())
            ' Templates the file holds with the same fields are not added again.
            Assert.Equal({"Meeting", "Recipe"}, Main.fDB.ExecuteQuery("SELECT Name FROM Templates ORDER BY Name", ErrStr).Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row(0))).ToArray())
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub MoveToPutsTheArticleUnderTheChosenParent()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        ' Home is found by its title in the sample file's FilerData table.
        Dim Home As Integer = CInt(Main.fDB.ExecuteQuery("SELECT ID FROM FilerData WHERE Title = 'Home'", "").Rows(0)(0))
        Try
            Main.ShowItemGivenID(Projects, True)
            ' What MoveToOrCopyTo does around the dialog, the user's choice made in its tree.
            dlgMoveToForm = New frmMoveTo
            ' MoveTo fills the dialog's tree for the current article. The test then picks Home
            ' among the root's children, as the user would.
            dlgMoveToForm.MoveTo(ListboxSubs.CurrentID())
            Dim Tree As TreeView = CType(dlgMoveToForm.Controls.Find("treeList", True)(0), TreeView)
            Tree.SelectedNode = Tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(Node) CInt(Node.Tag) = Home)
            CallMember(dlgMoveToForm, "btnOK_Click", dlgMoveToForm, EventArgs.Empty)
            Main.ShowItemGivenID(ListboxSubs.CurrentID())

            Assert.Equal(Home, Main.fDB.GetParent(Projects))
            Assert.Equal(Home, Main.lstCabinet.SelectedID())
            Assert.Equal({"Projects"}, Labels(Main.lstDrawer))

            ' Move To Again with the destination itself selected is refused with the code's message.
            Main.ShowItemGivenID(Home, True)
            ' The timer closes any modal form 100 ms after the call below opens it, so the refusal
            ' message cannot block the test.
            Dim Closer As New Timer With {.Interval = 100}
            AddHandler Closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal).ToList().ForEach(Sub(F) F.Close())
            Closer.Start()
            CallMember(Main, "MoveToAgain_Click", Main, EventArgs.Empty)
            Closer.Stop()
            ' A parent of 0 shows that Home stayed at the top level and was not moved into itself.
            Assert.Equal(0, Main.fDB.GetParent(Home))
        Finally
            ' The dialog is cleared so that no later test finds it left over from this one.
            dlgMoveToForm = Nothing
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub FindAllListsTheArticlesHoldingTheText()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        ' The form's default instance is the one the program uses.
        Dim Find As frmFindAll = Filer_2012.My.MyProject.Forms.frmFindAll
        Try
            Find.Show(Main)
            Find.txtFindWhat.Text = "notes"
            CallMember(Find, "btnFindAll_Click", Find, EventArgs.Empty)
            Dim Found = Find.lstResults.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CStr(Row.Cells(0).Value)).ToArray()
            ' The text "notes" appears in four of the sample's articles, one of them Plans.
            Assert.Equal(4, Found.Length)
            Assert.Contains("Plans", Found)
        Finally
            Find.Close()
            CallMember(Main, "CloseFile")
        End Try
    End Sub

End Class
