''' <summary>
''' The filer file through frmMain's own FilerDatabase, as the program uses it.
''' </summary>
Public Class FilerDatabaseTests

    ''' <summary>
    ''' Returns the main form's own FilerDatabase opened on notes.flr in TempFolder, so every test
    ''' must close it in Finally.
    ''' </summary>
    Private Function OpenNewFile(ByRef FileName As String) As FilerDatabase
        Dim ErrStr As String = ""
        FileName = Path.Combine(TempFolder(), "notes.flr")
        Dim fDB As FilerDatabase = MainForm().fDB
        Assert.True(fDB.OpenDatabase(FileName, True, ErrStr), ErrStr)
        Return fDB
    End Function

    ''' <summary>
    ''' Undo (or Redo) once; with nothing recorded it would stop on a message box, so that fails first.
    ''' </summary>
    Private Sub UndoOnce(ByVal fDB As FilerDatabase, Optional ByVal Redo As Boolean = False)
        ' Each branch checks the next action's description before acting, so an empty stack fails
        ' the assertion instead of reaching the message box.
        If Redo Then
            Assert.NotEqual("Can't Redo", fDB.Undo.NextRedoActionDescription())
            fDB.Undo.Redo()
        Else
            Assert.NotEqual("Can't Undo", fDB.Undo.NextUndoActionDescription())
            fDB.Undo.Undo()
        End If
    End Sub

    <Fact>
    Public Sub CreateAndReopenFile()
        Dim FileName As String = ""
        Dim fDB As FilerDatabase = OpenNewFile(FileName)
        Dim Limit As Boolean, ErrStr As String = ""
        Try
            ' A new file holds the default cabinet, so the program has one to select.
            Assert.Equal(1, fDB.RecordCount)
            ' The first top-level row is the default cabinet, the only article a new file holds.
            Dim Cabinet As Integer = CInt(fDB.AllChildrenOfParent(0, "ID", "").Rows(0)(0))
            Dim Drawer As Integer = fDB.AddArticle(-1, "Drawer", Cabinet, "{\rtf1 x}", "", "", "", "", -1, Limit, ErrStr)
            fDB.CloseDatabase()
            Assert.False(fDB.IsOpen)

            ' The same object is reopened on the same path to show that the article, its parent
            ' and its contents were written to the file.
            Assert.True(fDB.OpenDatabase(FileName, True, ErrStr), ErrStr)
            Assert.Equal("notes", fDB.FileInfo.NameOnly)
            Assert.Equal(2, fDB.RecordCount)
            Assert.Equal("Drawer", fDB.GetLabel(Drawer))
            Assert.Equal(Cabinet, fDB.GetParent(Drawer))
            Assert.Equal("{\rtf1 x}", fDB.GetContents(Drawer, ""))
        Finally
            ' Reached after the reopen, and also when an assertion fails before the close above.
            fDB.CloseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub ArticleChangesUndoAndRedo()
        Dim FileName As String = ""
        Dim fDB As FilerDatabase = OpenNewFile(FileName)
        Dim Limit As Boolean, ErrStr As String = ""
        Try
            Dim CabinetA As Integer = CInt(fDB.AllChildrenOfParent(0, "ID", "").Rows(0)(0))
            ' Seven changes, each with its own undo ID: B, Drawer and Folder added, then Drawer
            ' renamed, moved to B, edited and deleted.
            Dim CabinetB As Integer = fDB.AddArticle(-1, "B", 0, "", "", "", "", "", fDB.Undo.GetUndoID("New"), Limit, ErrStr)
            Dim Drawer As Integer = fDB.AddArticle(-1, "Drawer", CabinetA, "", "", "", "", "", fDB.Undo.GetUndoID("New"), Limit, ErrStr)
            Dim Folder As Integer = fDB.AddArticle(-1, "Folder", Drawer, "", "", "", "", "", fDB.Undo.GetUndoID("New"), Limit, ErrStr)
            fDB.PutLabel(Drawer, "Renamed", "", fDB.Undo.GetUndoID("Rename"), ErrStr)
            fDB.PutParentID(Drawer, CabinetB, fDB.Undo.GetUndoID("Move"), ErrStr)
            fDB.PutContents(Drawer, "{\rtf1 text}", "", fDB.Undo.GetUndoID("Edit Contents"), ErrStr)
            ' Folder is deleted with its parent Drawer and comes back with it on the first undo.
            fDB.DeleteArticle(Drawer, fDB.Undo.GetUndoID("Delete"), False, ErrStr)
            Assert.False(fDB.ArticleExists(Drawer))
            Assert.False(fDB.ArticleExists(Folder))

            UndoOnce(fDB)         ' the delete: both come back as they were
            Assert.Equal(Drawer, fDB.GetParent(Folder))
            Assert.Equal("{\rtf1 text}", fDB.GetContents(Drawer, ""))
            UndoOnce(fDB)         ' the contents
            Assert.Equal("", fDB.GetContents(Drawer, ""))
            UndoOnce(fDB)         ' the move
            Assert.Equal(CabinetA, fDB.GetParent(Drawer))
            UndoOnce(fDB)         ' the rename
            Assert.Equal("Drawer", fDB.GetLabel(Drawer))
            ' After five undos the state is as it was just after Drawer was added.
            UndoOnce(fDB)         ' the folder added
            Assert.False(fDB.ArticleExists(Folder))

            ' Five redos replay the folder, rename, move, contents and delete, leaving both
            ' articles gone again.
            For i As Integer = 1 To 5
                UndoOnce(fDB, True)
            Next
            Assert.False(fDB.ArticleExists(Drawer))
            Assert.False(fDB.ArticleExists(Folder))
            ' Undoing only the delete brings both articles back with the rename and the move still
            ' in place.
            UndoOnce(fDB)
            Assert.Equal("Renamed", fDB.GetLabel(Drawer))
            Assert.Equal(CabinetB, fDB.GetParent(Drawer))
            Assert.Equal("Folder", fDB.GetLabel(Folder))
        Finally
            fDB.CloseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub TemplatesAddedAttachedRenamedDeleted()
        Dim FileName As String = ""
        Dim fDB As FilerDatabase = OpenNewFile(FileName)
        Dim ErrStr As String = ""
        RTF_Subs.ExtractRTFIntro()      ' as the program's start does; fields are packed after it
        Try
            Dim ID As Integer = CInt(fDB.AllChildrenOfParent(0, "ID", "").Rows(0)(0))
            Dim T As New Templates.Template
            T.TemplateName = "Contact"
            T.Fields.Add("Name")
            T.Fields.Add("Phone")
            T.DefaultField = 1
            Assert.True(fDB.AddTemplate(T, Templates.TemplateLocations.GlobalDB, fDB.Undo.GetUndoID("Create New Template"), ErrStr), ErrStr)
            ' A second add under the same name in the same place is refused.
            Assert.False(fDB.AddTemplate(T, Templates.TemplateLocations.GlobalDB, -1, ErrStr))

            ' Attaching copies the global template into the file and lays the contents out in its fields.
            Assert.True(MainForm().AttachTemplate(ID, "Contact", fDB.Undo.GetUndoID("Attach Template"), ErrStr), ErrStr)
            Assert.Equal("Contact", fDB.GetAttachedTemplate(ID))
            Assert.NotNull(fDB.GetTemplate("Contact", Templates.TemplateLocations.LocalDB, ErrStr))
            Dim Fields As New FieldEncoderAndDecoder
            ' The contents are split into one field per template field, so a two-field template
            ' gives two.
            Fields.SplitIntoFields(fDB.GetContents(ID, ""))
            Assert.Equal(2, Fields.Count)

            ' The new name comes first and the old name second. The attached name follows the
            ' rename.
            Assert.True(fDB.RenameTemplate("Person", "Contact", Templates.TemplateLocations.LocalDB, fDB.Undo.GetUndoID("Rename Template"), ErrStr), ErrStr)
            Assert.Equal("Person", fDB.GetAttachedTemplate(ID))
            Assert.Equal("Person", fDB.GetTemplate("Person", Templates.TemplateLocations.LocalDB, ErrStr).TemplateName)

            ' Deleting the template also clears the article's attachment. The first undo below
            ' restores both, fields included.
            fDB.DeleteTemplate("Person", Templates.TemplateLocations.LocalDB, fDB.Undo.GetUndoID("Delete Template"), ErrStr)
            Assert.Null(fDB.GetTemplate("Person", Templates.TemplateLocations.LocalDB, ErrStr))
            Assert.Equal("", fDB.GetAttachedTemplate(ID))
            UndoOnce(fDB)
            Assert.Equal("Person", fDB.GetAttachedTemplate(ID))
            Assert.Equal(2, fDB.GetTemplate("Person", Templates.TemplateLocations.LocalDB, ErrStr).Fields.Count)
            UndoOnce(fDB)
            Assert.Equal("Contact", fDB.GetAttachedTemplate(ID))

            ' The global template is kept apart from the file: both lists show it once.
            Dim All As Templates = GetLocalAndGlobalTemplates(fDB, True, False, False)
            ' The global "Contact" and the file's copy share one name and are counted once.
            Assert.Equal(1, All.Count)
        Finally
            fDB.CloseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub LiteEditionRefusesThe51stArticle()
        Dim FileName As String = ""
        Dim fDB As FilerDatabase = OpenNewFile(FileName)
        Dim Limit As Boolean, ErrStr As String = "", Count As Integer
        Try
            fDB.BeginTransaction()
            ' A new file already holds its default cabinet, so 49 more make 50. The transaction
            ' groups those inserts.
            For i As Integer = 2 To 50
                Assert.NotEqual(0, fDB.AddArticle(-1, "Cabinet " & i, 0, "", "", "", "", "", -1, Limit, ErrStr))
            Next
            fDB.EndTransaction()
            Assert.False(Limit)
            ' The 51st add returns 0 and sets Limit. The count comes back through the ByRef
            ' argument as 50.
            Assert.Equal(0, fDB.AddArticle(-1, "One too many", 0, "", "", "", "", "", -1, Limit, ErrStr))
            Assert.True(Limit)
            Assert.True(fDB.ArtcleLimitMetOrExceeded(Count))
            Assert.Equal(50, Count)
        Finally
            fDB.CloseDatabase()
        End Try
    End Sub

End Class
