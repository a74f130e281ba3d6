''' <summary>
''' The open filer file (.flr), an SQLite database: the articles (FilerData, cabinets have Parent 0),
''' the Undo table, the local templates and the report configuration. Global templates live in a
''' database of their own in the per-user data folder beside Preferences.ini, shared by every file.
''' Each change given an UndoID other than -1 is recorded in Undo, so Edit > Undo and Redo reverse
''' it. Errors come back in ErrStr.
''' </summary>
Public Class FilerDatabase

    Public Class FilerDocPathInfo
        Public Folder As String = ""
        Public BackupFolder As String = ""
        Public NameOnly As String = ""
        Public FullPath As String = ""
    End Class

    ''' <summary>
    ''' Raised before a shown article is deleted, to learn which article to select next and in which
    ''' list. IDAfterDelete stays -1 and Listbox Nothing when the article is not listed.
    ''' </summary>
    Public Event GetIDAfterDelete(ByVal CurrentID As Integer, ByRef IDAfterDelete As Integer, ByRef Listbox As FilerListBox)
    ''' <summary>
    ''' Raised before a shown article is deleted, for the list holding the children of ParentID,
    ''' from which the article is then removed.
    ''' </summary>
    Public Event ListboxGivenParentID(ByVal ParentID As Integer, ByRef List As System.Windows.Forms.ListBox)

    Public FileInfo As New FilerDocPathInfo
    Public DB As New SQLite
    Public Undo As New Undo

    Private mGlobalDB As New SQLite
    Private mTransactionLevel As Integer = 0

    ''' <summary>
    ''' Every table a file needs; each is made only when missing, so an older file gains what it lacks.
    ''' </summary>
    Private Const cSchema As String = _
        "CREATE TABLE IF NOT EXISTS FilerData (ID INTEGER PRIMARY KEY AUTOINCREMENT, Parent INTEGER NOT NULL DEFAULT 0, " & _
        "Title TEXT NOT NULL DEFAULT '', Contents TEXT NOT NULL DEFAULT '', Template TEXT NOT NULL DEFAULT '', " & _
        "TemplateForChildren TEXT NOT NULL DEFAULT '', Created TEXT NOT NULL DEFAULT '', Edited TEXT NOT NULL DEFAULT ''); " & _
        "CREATE INDEX IF NOT EXISTS FilerDataParent ON FilerData (Parent); " & _
        "CREATE TABLE IF NOT EXISTS Undo (RowID INTEGER PRIMARY KEY AUTOINCREMENT, UndoID INTEGER NOT NULL, " & _
        "UndoType INTEGER NOT NULL, Description TEXT NOT NULL DEFAULT '', UndoData TEXT NOT NULL DEFAULT '', IsRedo INTEGER NOT NULL DEFAULT 0); " & _
        "CREATE TABLE IF NOT EXISTS Configuration (Name TEXT PRIMARY KEY, Settings TEXT NOT NULL DEFAULT ''); " & _
        cTemplatesSchema
    Private Const cTemplatesSchema As String = "CREATE TABLE IF NOT EXISTS Templates (Name TEXT PRIMARY KEY, Template TEXT NOT NULL DEFAULT '')"

#Region " File "
    ''' <summary>
    ''' Opens FileName, or creates it with its tables when it is missing and Create is True. A file
    ''' without articles gets the default cabinet. In the Lite edition a file holding more than
    ''' gcLiteLimit articles is not opened, and ErrStr says so, naming the Lite edition.
    ''' </summary>
    Public Function OpenDatabase(ByVal FileName As String, ByVal Create As Boolean, ByRef ErrStr As String) As Boolean
        Dim Limit As Boolean = False

        ErrStr = ""
        FileName = System.IO.Path.GetFullPath(FileName.Replace("\"c, System.IO.Path.DirectorySeparatorChar))
        If Not Create AndAlso Not System.IO.File.Exists(FileName) Then
            ErrStr = "The file '" & FileName & "' does not exist."
            Return False
        End If
        If Not DB.Open(FileName, ErrStr) Then Return False
        DB.ExecuteNonQuery(cSchema, ErrStr)
        If ErrStr = "" AndAlso RecordCount = 0 Then
            AddArticle(-1, gDefaultCabinetText, 0, "", "", "", "", "", -1, Limit, ErrStr)
        End If
        If ErrStr = "" AndAlso gcProductEdition = ProductEditions.Lite AndAlso RecordCount > gcLiteLimit Then
            ErrStr = "This file holds " & RecordCount & " articles. The Lite edition of the program opens files of up to " & gcLiteLimit & " articles."
        End If
        If ErrStr <> "" Then
            DB.Close()
            Return False
        End If

        With FileInfo
            .FullPath = FileName
            .Folder = System.IO.Path.GetDirectoryName(FileName)
            .NameOnly = System.IO.Path.GetFileNameWithoutExtension(FileName)
            .BackupFolder = .Folder & "\Backups"
        End With
        mTransactionLevel = 0
        Return Undo.Initialize(Me, ErrStr)
    End Function

    ''' <summary>
    ''' Commits what is pending and closes the file (and the global templates). FileInfo keeps
    ''' naming the file just closed.
    ''' </summary>
    Public Sub CloseDatabase()
        Commit()
        DB.Close()
        mGlobalDB.Close()
    End Sub

    ''' <summary>
    ''' Commits what is pending, then rebuilds the file without its free space (VACUUM).
    ''' </summary>
    Public Function CompactDatabase(ByRef ErrStr As String) As Boolean
        Commit()
        DB.ExecuteNonQuery("VACUUM", ErrStr)
        Return ErrStr = ""
    End Function

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return DB.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' The number of articles in the file; 0 when none is open.
    ''' </summary>
    Public ReadOnly Property RecordCount() As Integer
        Get
            Dim DT As DataTable = DB.Execute("SELECT COUNT(*) FROM FilerData", "")
            If IsNothing(DT) Then Return 0
            Return CInt(DT.Rows(0)(0))
        End Get
    End Property

    Public ReadOnly Property TitleBarText() As String
        Get
            Return FileInfo.NameOnly & " - " & FileInfo.FullPath
        End Get
    End Property
#End Region

#Region " Transactions and SQL "
    ''' <summary>
    ''' Transactions nest: only the outermost BeginTransaction and EndTransaction pair begins and
    ''' commits.
    ''' </summary>
    Public Sub BeginTransaction()
        If mTransactionLevel = 0 Then DB.ExecuteNonQuery("BEGIN", "")
        mTransactionLevel += 1
    End Sub

    Public Sub EndTransaction()
        If mTransactionLevel > 0 Then
            mTransactionLevel -= 1
            If mTransactionLevel = 0 Then DB.ExecuteNonQuery("COMMIT", "")
        End If
    End Sub

    ''' <summary>
    ''' Commits any transaction still open, however deeply nested.
    ''' </summary>
    Public Sub Commit()
        If mTransactionLevel > 0 Then
            mTransactionLevel = 0
            DB.ExecuteNonQuery("COMMIT", "")
        End If
    End Sub

    Public Function ExecuteQuery(ByVal SQL As String, ByRef ErrStr As String) As DataTable
        Return DB.Execute(SQL, ErrStr)
    End Function

    Public Function ExecuteNonQuery(ByVal SQL As String, ByRef ErrStr As String) As Integer
        Return DB.ExecuteNonQuery(SQL, ErrStr)
    End Function
#End Region

#Region " Articles "
    ''' <summary>
    ''' Fields (a column list) of the articles whose parent is ParentID, OrderClause appended.
    ''' </summary>
    Public Function AllChildrenOfParent(ByVal ParentID As Integer, ByVal Fields As String, ByVal OrderClause As String, Optional ByRef ErrStr As String = "") As DataTable
        Return DB.Execute("SELECT " & Fields & " FROM FilerData WHERE Parent = ? " & OrderClause, ErrStr, ParentID)
    End Function

    ''' <summary>
    ''' Fields of the article ID and of every article below it, at any depth. Level is the depth the
    ''' caller starts at (0).
    ''' </summary>
    Public Function GetAllChildrenOfArticle(ByVal ID As Integer, ByVal Fields As String, ByVal Level As Integer, ByRef ErrStr As String) As DataTable
        Return DB.Execute("WITH RECURSIVE Tree(TreeID) AS (SELECT ? UNION ALL SELECT FilerData.ID FROM FilerData JOIN Tree ON FilerData.Parent = Tree.TreeID) " & _
                          "SELECT " & Fields & " FROM FilerData WHERE ID IN (SELECT TreeID FROM Tree)", ErrStr, ID)
    End Function

    ''' <summary>
    ''' Adds an article under ParentID and returns its ID, or 0 when it is not added. ID -1 gives a
    ''' new ID; another ID is kept (undo, restore). Empty dates become now. In the Lite edition an
    ''' article past gcLiteLimit is refused with LimitReached set.
    ''' </summary>
    Public Function AddArticle(ByVal ID As Integer, ByVal Label As String, ByVal ParentID As Integer, ByVal Contents As String, ByVal Template As String, ByVal TemplateForChildren As String, ByVal Created As String, ByVal Edited As String, ByVal UndoID As Integer, ByRef LimitReached As Boolean, ByRef ErrStr As String) As Integer
        Dim Count As Integer
        Dim NewID As Integer

        ErrStr = ""
        LimitReached = ArtcleLimitMetOrExceeded(Count)
        If LimitReached Then
            ErrStr = "The article could not be added: the Lite edition holds up to " & gcLiteLimit & " articles."
            Return 0
        End If
        If Created = "" Then Created = TimeStamp_Create()
        If Edited = "" Then Edited = TimeStamp_Create()
        DB.ExecuteNonQuery("INSERT INTO FilerData (ID, Parent, Title, Contents, Template, TemplateForChildren, Created, Edited) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", _
                           ErrStr, If(ID > 0, CObj(ID), DBNull.Value), ParentID, Label & "", Contents & "", Template & "", TemplateForChildren & "", Created, Edited)
        If ErrStr <> "" Then Return 0
        NewID = CInt(DB.Execute("SELECT last_insert_rowid()", ErrStr).Rows(0)(0))
        RecordUndo(UndoID, Undo.UndoRecordType.AddArticle, Undo.CreateAddObjectUndoData(NewID, ParentID, Label, Contents, Template, TemplateForChildren, Created, Edited, NewID), ErrStr)
        Return NewID
    End Function

    ''' <summary>
    ''' Count is the number of articles. True when the Lite edition's limit is met or exceeded.
    ''' </summary>
    Public Function ArtcleLimitMetOrExceeded(ByRef Count As Integer) As Boolean
        Count = RecordCount
        Return gcProductEdition = ProductEditions.Lite AndAlso Count >= gcLiteLimit
    End Function

    Public Function ArticleExists(ByVal ID As Integer) As Boolean
        Return Not IsNothing(FieldGivenID(ID, "ID"))
    End Function

    ''' <summary>
    ''' The number of levels below the article; FilerType is its own level's name (Cabinet...).
    ''' </summary>
    Public Function ChildLevels(ByVal ID As Integer, ByRef FilerType As String) As Integer
        Dim Count, Levels As Integer

        FilerType = Mid(CType(LevelOf(ID), FilerListBox.FilerListLevel).ToString(), 3)
        LevelsGivenArticleID(ID, Count, Levels)
        Return Levels
    End Function

    ''' <summary>
    ''' Deletes every article, each recorded for undo under UndoID.
    ''' </summary>
    Public Sub DeleteAll(ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim DT As DataTable = DB.Execute("SELECT ID FROM FilerData", ErrStr)

        If IsNothing(DT) Then Exit Sub
        BeginTransaction()
        For Each Row As DataRow In DT.Rows
            If ArticleExists(CInt(Row(0))) Then DeleteArticle(CInt(Row(0)), UndoID, False, ErrStr)
        Next
        EndTransaction()
    End Sub

    ''' <summary>
    ''' Deletes the article and all articles below it. Each is recorded for undo, the lowest first,
    ''' so that Undo puts the article back before its children. With Show, the article leaves its
    ''' list and the neighbour that GetIDAfterDelete names is selected, or else its parent.
    ''' </summary>
    Public Sub DeleteArticle(ByVal ID As Integer, ByVal UndoID As Integer, ByVal Show As Boolean, ByRef ErrStr As String)
        Dim IDAfterDelete As Integer = -1
        Dim FilerBox As FilerListBox = Nothing
        Dim List As System.Windows.Forms.ListBox = Nothing
        Dim ParentID As Integer = GetParent(ID)

        ErrStr = ""
        If Show Then
            RaiseEvent GetIDAfterDelete(ID, IDAfterDelete, FilerBox)
            ' Asked while the article is still there, so the lists still know their parents.
            If Not IsNothing(FilerBox) Then RaiseEvent ListboxGivenParentID(ParentID, List)
        End If
        BeginTransaction()
        DeleteTree(ID, ID, UndoID, ErrStr)
        EndTransaction()
        If Not IsNothing(FilerBox) Then
            If Not IsNothing(List) Then
                For Each Item As FilerListBox.FilerListItem In List.Items
                    If Item.ID = ID Then
                        List.Items.Remove(Item)
                        Exit For
                    End If
                Next
                FilerBox.UpdateArticleCount()
            End If
            If IDAfterDelete <> -1 Then
                FilerBox.SelectItem(IDAfterDelete)
            ElseIf ParentID > 0 Then
                frmMain.ShowItemGivenID(ParentID, True)
            End If
        End If
    End Sub

    Private Sub DeleteTree(ByVal ID As Integer, ByVal SelectedItem As Integer, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim DT As DataTable = AllChildrenOfParent(ID, "ID", "", ErrStr)

        If Not IsNothing(DT) Then
            For Each Row As DataRow In DT.Rows
                DeleteTree(CInt(Row(0)), SelectedItem, UndoID, ErrStr)
            Next
        End If
        DT = DB.Execute("SELECT Parent, Title, Contents, Template, TemplateForChildren, Created, Edited FROM FilerData WHERE ID = ?", ErrStr, ID)
        If IsNothing(DT) OrElse DT.Rows.Count = 0 Then Exit Sub
        DB.ExecuteNonQuery("DELETE FROM FilerData WHERE ID = ?", ErrStr, ID)
        With DT.Rows(0)
            RecordUndo(UndoID, Undo.UndoRecordType.DeleteArticle, Undo.CreateDeleteObjectUndoData(ID, .Item(0), .Item(1), .Item(2), .Item(3), .Item(4), .Item(5), .Item(6), SelectedItem), ErrStr)
        End With
    End Sub

    ''' <summary>
    ''' The article's parent: 0 for a cabinet, -1 when there is no such article.
    ''' </summary>
    Public Function GetParent(ByVal ID As Integer) As Integer
        Dim Value As Object = FieldGivenID(ID, "Parent")
        If IsNothing(Value) Then Return -1
        Return CInt(Value)
    End Function

    Public Function GetLabel(ByVal ID As Integer) As String
        Return FieldGivenID(ID, "Title") & ""
    End Function

    ''' <summary>
    ''' The article's contents; TemplateName gets the name of its attached template.
    ''' </summary>
    Public Function GetContents(ByVal ID As Integer, ByRef TemplateName As String) As String
        TemplateName = GetAttachedTemplate(ID)
        Return FieldGivenID(ID, "Contents") & ""
    End Function

    Public Function GetAttachedTemplate(ByVal ID As Integer) As String
        Return FieldGivenID(ID, "Template") & ""
    End Function

    Public Function GetTemplateForChildren(ByVal ID As Integer) As String
        Return FieldGivenID(ID, "TemplateForChildren") & ""
    End Function

    Public Function GetDateCreated(ByVal ID As Integer) As String
        Return FieldGivenID(ID, "Created") & ""
    End Function

    Public Function GetDateEdited(ByVal ID As Integer) As String
        Return FieldGivenID(ID, "Edited") & ""
    End Function

    ''' <summary>
    ''' The value of one column of the article, or Nothing when there is no such article.
    ''' </summary>
    Private Function FieldGivenID(ByVal ID As Integer, ByVal Field As String) As Object
        Dim DT As DataTable = DB.Execute("SELECT " & Field & " FROM FilerData WHERE ID = ?", "", ID)
        If IsNothing(DT) OrElse DT.Rows.Count = 0 Then Return Nothing
        Return DT.Rows(0)(0)
    End Function

    ''' <summary>
    ''' A date of "" becomes now.
    ''' </summary>
    Public Sub PutLabel(ByVal ID As Integer, ByVal Label As String, ByVal DateEdited As String, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim OldLabel As String = GetLabel(ID)
        Dim OldEdited As String = GetDateEdited(ID)

        If DateEdited = "" Then DateEdited = TimeStamp_Create()
        If PutFields(ID, "Title = ?, Edited = ?", ErrStr, Label & "", DateEdited) Then
            RecordUndo(UndoID, Undo.UndoRecordType.EditLabel, Undo.CreateChangeLabelUndoData(ID, Label, OldLabel, DateEdited, OldEdited), ErrStr)
        End If
    End Sub

    ''' <summary>
    ''' A date of "" becomes now.
    ''' </summary>
    Public Sub PutContents(ByVal ID As Integer, ByVal Contents As String, ByVal DateEdited As String, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim OldContents As String = GetContents(ID, "")
        Dim OldEdited As String = GetDateEdited(ID)

        If DateEdited = "" Then DateEdited = TimeStamp_Create()
        If PutFields(ID, "Contents = ?, Edited = ?", ErrStr, Contents & "", DateEdited) Then
            RecordUndo(UndoID, Undo.UndoRecordType.EditContents, Undo.CreateChangeContentsUndoData(ID, Contents, OldContents, DateEdited, OldEdited), ErrStr)
        End If
    End Sub

    Public Sub PutParentID(ByVal ID As Integer, ByVal ParentID As Integer, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim OldParentID As Integer = GetParent(ID)

        If PutFields(ID, "Parent = ?", ErrStr, ParentID) Then
            RecordUndo(UndoID, Undo.UndoRecordType.EditParentID, Undo.CreateChangeParentIDUndoData(ID, ParentID, OldParentID), ErrStr)
        End If
    End Sub

    ''' <summary>
    ''' Attaches the template of that name; "" detaches.
    ''' </summary>
    Public Sub PutAttachedTemplate(ByVal ID As Integer, ByVal TemplateName As String, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim OldName As String = GetAttachedTemplate(ID)

        If PutFields(ID, "Template = ?", ErrStr, TemplateName & "") Then
            RecordUndo(UndoID, Undo.UndoRecordType.EditAttachedTemplate, Undo.CreateChangeTemplateNameUndoData(ID, TemplateName, OldName), ErrStr)
        End If
    End Sub

    Public Sub PutTemplateForChildren(ByVal ID As Integer, ByVal TemplateName As String, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim OldName As String = GetTemplateForChildren(ID)

        If PutFields(ID, "TemplateForChildren = ?", ErrStr, TemplateName & "") Then
            RecordUndo(UndoID, Undo.UndoRecordType.EditTemplateForChildren, Undo.CreateChangeTemplateForChildrenUndoData(ID, TemplateName, OldName), ErrStr)
        End If
    End Sub

    ''' <summary>
    ''' Sets the columns of Assignments (with "?" for the Values) on the article. True when an
    ''' article was changed.
    ''' </summary>
    Private Function PutFields(ByVal ID As Integer, ByVal Assignments As String, ByRef ErrStr As String, ByVal ParamArray Values() As Object) As Boolean
        Dim AllValues As New List(Of Object)(Values)

        AllValues.Add(ID)
        Return DB.ExecuteNonQuery("UPDATE FilerData SET " & Assignments & " WHERE ID = ?", ErrStr, AllValues.ToArray()) > 0
    End Function

    ''' <summary>
    ''' Count is the number of articles from ID down (itself included); Levels is how many levels
    ''' lie below it (0 when it has no children).
    ''' </summary>
    Public Sub LevelsGivenArticleID(ByVal ID As Integer, ByRef Count As Integer, ByRef Levels As Integer)
        Dim DeepestID As Integer
        Count = 0
        Levels = 0
        If ArticleExists(ID) Then WalkTree(ID, 0, Count, Levels, DeepestID)
    End Sub

    ''' <summary>
    ''' The level (0 cabinet to 3 item) of the deepest article from ID down; s gets its ID.
    ''' </summary>
    Public Function LowestLevelGivenArticleID(ByVal ID As Integer, ByRef s As String) As Integer
        Dim Count As Integer = 0
        Dim Levels As Integer = 0
        Dim DeepestID As Integer = ID

        WalkTree(ID, 0, Count, Levels, DeepestID)
        s = CStr(DeepestID)
        Return LevelOf(ID) + Levels
    End Function

    Private Sub WalkTree(ByVal ID As Integer, ByVal Depth As Integer, ByRef Count As Integer, ByRef Levels As Integer, ByRef DeepestID As Integer)
        Count += 1
        If Depth > Levels Then
            Levels = Depth
            DeepestID = ID
        End If
        For Each Row As DataRow In AllChildrenOfParent(ID, "ID", "").Rows
            WalkTree(CInt(Row(0)), Depth + 1, Count, Levels, DeepestID)
        Next
    End Sub

    ''' <summary>
    ''' How many ancestors the article has: 0 for a cabinet.
    ''' </summary>
    Private Function LevelOf(ByVal ID As Integer) As Integer
        Dim Level As Integer = 0
        Do While GetParent(ID) > 0
            Level += 1
            ID = GetParent(ID)
        Loop
        Return Level
    End Function

    ''' <summary>
    ''' Adds an undo record to the group UndoID; -1 records nothing (undo and redo themselves).
    ''' </summary>
    Private Sub RecordUndo(ByVal UndoID As Integer, ByVal Type As Undo.UndoRecordType, ByVal Data As Undo.UndoData, ByRef ErrStr As String)
        If UndoID <> -1 AndAlso ErrStr = "" Then Undo.AddUndoRecord(UndoID, Type, Data, ErrStr)
    End Sub
#End Region

#Region " Report configuration "
    Public Function GetConfiguration() As String
        Dim DT As DataTable = DB.Execute("SELECT Settings FROM Configuration WHERE Name = 'Report'", "")
        If IsNothing(DT) OrElse DT.Rows.Count = 0 Then Return ""
        Return DT.Rows(0)(0)
    End Function

    ''' <summary>
    ''' Stores the report settings; OldSettings are what undo puts back.
    ''' </summary>
    Public Sub PutConfiguration(ByVal NewSettings As String, ByVal OldSettings As String, ByVal UndoID As Integer, ByRef ErrStr As String)
        DB.ExecuteNonQuery("INSERT OR REPLACE INTO Configuration (Name, Settings) VALUES ('Report', ?)", ErrStr, NewSettings & "")
        RecordUndo(UndoID, Undo.UndoRecordType.EditReportSettings, Undo.CreateChangeReportSettingsUndoData(NewSettings, OldSettings), ErrStr)
    End Sub
#End Region

#Region " Templates "
    ''' <summary>
    ''' The database holding templates of Location: this file for LocalDB, else the global one,
    ''' opened (and made) on first use.
    ''' </summary>
    Private Function TemplateDB(ByVal Location As Templates.TemplateLocations) As SQLite
        If Location <> Templates.TemplateLocations.GlobalDB Then Return DB
        If Not mGlobalDB.IsOpen Then
            Dim FileName As String = (GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsPath & "\GlobalTemplates.db").Replace("\"c, System.IO.Path.DirectorySeparatorChar)
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(FileName))
            If mGlobalDB.Open(FileName, "") Then
                mGlobalDB.ExecuteNonQuery(cTemplatesSchema, "")
            End If
        End If
        Return mGlobalDB
    End Function

    ''' <summary>
    ''' The stored text of a template, or Nothing when there is none of that name.
    ''' </summary>
    Private Function TemplateText(ByVal Name As String, ByVal Location As Templates.TemplateLocations, ByRef ErrStr As String) As String
        Dim DT As DataTable = TemplateDB(Location).Execute("SELECT Template FROM Templates WHERE Name = ?", ErrStr, Name & "")
        If IsNothing(DT) OrElse DT.Rows.Count = 0 Then Return Nothing
        Return DT.Rows(0)(0)
    End Function

    ''' <summary>
    ''' The template of that name, or Nothing. LocalOrGlobal looks in this file first.
    ''' </summary>
    Public Function GetTemplate(ByVal Name As String, ByVal Location As Templates.TemplateLocations, ByRef ErrStr As String) As Templates.Template
        If Location = Templates.TemplateLocations.LocalOrGlobal Then
            GetTemplate = GetTemplate(Name, Templates.TemplateLocations.LocalDB, ErrStr)
            If IsNothing(GetTemplate) Then GetTemplate = GetTemplate(Name, Templates.TemplateLocations.GlobalDB, ErrStr)
            Exit Function
        End If
        Dim Text As String = TemplateText(Name, Location, ErrStr)
        If IsNothing(Text) Then Return Nothing
        GetTemplate = New Templates.Template(Text)
        GetTemplate.Location = Location
    End Function

    ''' <summary>
    ''' Adds every template of Location to Target, by name.
    ''' </summary>
    Public Sub GetAllTemplates(ByVal Target As Templates, ByVal Location As Templates.TemplateLocations, ByRef ErrStr As String)
        Dim DT As DataTable = TemplateDB(Location).Execute("SELECT Template FROM Templates ORDER BY Name COLLATE NOCASE", ErrStr)
        If IsNothing(DT) Then Exit Sub
        For Each Row As DataRow In DT.Rows
            Dim T As New Templates.Template(CStr(Row(0)))
            T.Location = Location
            Target.Add(T, ErrStr)
        Next
    End Sub

    ''' <summary>
    ''' Stores T at Location; False with ErrStr set when a template of that name is there already.
    ''' </summary>
    Public Function AddTemplate(ByVal T As Templates.Template, ByVal Location As Templates.TemplateLocations, ByVal UndoID As Integer, ByRef ErrStr As String) As Boolean
        If Not IsNothing(TemplateText(T.TemplateName, Location, ErrStr)) Then
            ErrStr = "A template with the same name already exists."
            Return False
        End If
        T.Location = Location
        TemplateDB(Location).ExecuteNonQuery("INSERT INTO Templates (Name, Template) VALUES (?, ?)", ErrStr, T.TemplateName, T.ToString())
        RecordUndo(UndoID, Undo.UndoRecordType.AddTemplate, Undo.NewAddTemplateUndoData(T.TemplateName, T.ToString(), Location), ErrStr)
        Return ErrStr = ""
    End Function

    ''' <summary>
    ''' Replaces the template stored as Name (at T.Location) with T, whose name may differ.
    ''' </summary>
    Public Sub UpdateTemplate(ByVal Name As String, ByVal T As Templates.Template, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim OldText As String = TemplateText(Name, T.Location, ErrStr)

        If TemplateDB(T.Location).ExecuteNonQuery("UPDATE Templates SET Name = ?, Template = ? WHERE Name = ?", ErrStr, T.TemplateName, T.ToString(), Name & "") > 0 Then
            RecordUndo(UndoID, Undo.UndoRecordType.EditTemplate, Undo.NewUpdateTemplateUndoData(Name, OldText, T.TemplateName, T.ToString(), T.Location), ErrStr)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the template. Articles of this file attached to a local template lose it, keeping
    ''' their contents.
    ''' </summary>
    Public Sub DeleteTemplate(ByVal Name As String, ByVal Location As Templates.TemplateLocations, ByVal UndoID As Integer, ByRef ErrStr As String)
        Dim Text As String = TemplateText(Name, Location, ErrStr)

        If IsNothing(Text) Then Exit Sub
        If Location = Templates.TemplateLocations.LocalDB Then RenameInArticles(Name, "", UndoID, ErrStr)
        TemplateDB(Location).ExecuteNonQuery("DELETE FROM Templates WHERE Name = ?", ErrStr, Name)
        RecordUndo(UndoID, Undo.UndoRecordType.DeleteTemplate, Undo.NewDeleteTemplateUndoData(Name, Text, Location), ErrStr)
    End Sub

    ''' <summary>
    ''' Renames the template; for a local one the articles using it follow. False with ErrStr set
    ''' when it is missing or the new name is taken.
    ''' </summary>
    Public Function RenameTemplate(ByVal NewName As String, ByVal OldName As String, ByVal Location As Templates.TemplateLocations, ByVal UndoID As Integer, ByRef ErrStr As String) As Boolean
        Dim T As Templates.Template = GetTemplate(OldName, Location, ErrStr)

        If IsNothing(T) Then
            ErrStr = "The template '" & OldName & "' does not exist."
        ElseIf Not IsNothing(TemplateText(NewName, Location, ErrStr)) Then
            ErrStr = "A template with the same name already exists."
        Else
            T.TemplateName = NewName
            UpdateTemplate(OldName, T, UndoID, ErrStr)
            If Location = Templates.TemplateLocations.LocalDB Then RenameInArticles(OldName, NewName, UndoID, ErrStr)
        End If
        Return ErrStr = ""
    End Function

    ''' <summary>
    ''' Articles attached to OldName, or making children with it, get NewName instead.
    ''' </summary>
    Private Sub RenameInArticles(ByVal OldName As String, ByVal NewName As String, ByVal UndoID As Integer, ByRef ErrStr As String)
        For Each Row As DataRow In DB.Execute("SELECT ID FROM FilerData WHERE Template = ?", ErrStr, OldName).Rows
            PutAttachedTemplate(CInt(Row(0)), NewName, UndoID, ErrStr)
        Next
        For Each Row As DataRow In DB.Execute("SELECT ID FROM FilerData WHERE TemplateForChildren = ?", ErrStr, OldName).Rows
            PutTemplateForChildren(CInt(Row(0)), NewName, UndoID, ErrStr)
        Next
    End Sub

    ''' <summary>
    ''' Contents laid out in the fields of the named template. Fielded contents keep the text of
    ''' the fields whose names match; plain contents go to the template's default field. Contents
    ''' come back unchanged when there is no such template.
    ''' </summary>
    Public Function ConvertContentsToSpecifiedTemplate(ByVal Contents As String, ByVal TemplateName As String) As String
        Dim T As Templates.Template = GetTemplate(TemplateName, Templates.TemplateLocations.LocalOrGlobal, "")
        Dim Fields As FieldEncoderAndDecoder

        If IsNothing(T) Then Return Contents
        If InStr(Contents, "{\par\filerfield") = 0 Then
            Fields = New FieldEncoderAndDecoder(T, Contents)
        Else
            Dim OldFields As New FieldEncoderAndDecoder
            OldFields.SplitIntoFields(Contents)
            Fields = New FieldEncoderAndDecoder(T, "")
            For i As Integer = 0 To Fields.Count - 1
                Fields(i).RTF = OldFields.GetRTFGivenFieldName(Fields(i).FieldName)
            Next
        End If
        Return Fields.JoinFields()
    End Function
#End Region

End Class
