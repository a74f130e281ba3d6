''' <summary>
''' Copies articles out of a FilerDatabase into a text record and inserts them back under another
''' parent. On copy, the database's templates are saved as text, and articles are appended one per
''' CRLF line, each tagged with its depth in a depth-first walk; the record also keeps the greatest
''' depth reached. On paste, the depth is checked against the target list, and only templates the
''' pasted articles need that the database lacks are added, renamed if the name is taken. The
''' article lines are then rewritten to use any new template names, replayed inside one transaction,
''' and each line's level change picks its parent from a stack of inserted IDs. Each article is
''' stored as tab-separated fields, with tabs and line breaks in Contents swapped for markers so the
''' line and field splitting stays intact.
''' </summary>
Module Clipboard_
#Region "Copy"
    Public Function CopyTree(fDB As FilerDatabase, ID As Integer, CopyChildren As Boolean) As ClipboardRecord
        Dim ClipRec As New ClipboardRecord

        ' Templates are kept as their text form; paste rebuilds them with New
        ' Templates(LocalTemplatesAsString) to compare and re-add them.
        ClipRec.LocalTemplatesAsString = GetLocalAndGlobalTemplates(fDB, False, True, True).ToString
        If CopyChildren Then
            CopyArticleAndChildren(fDB, ID, ClipRec, 0)
        Else
            CopyArticle(fDB, ID, ClipRec)
        End If

        Return ClipRec
    End Function

    ''' <summary>
    ''' Stores the single row at level 0, so Levels stays 0 and the paste depth check only counts
    ''' the target list; if no row has this ID the record is left unchanged.
    ''' </summary>
    Private Sub CopyArticle(fDB As FilerDatabase, ID As Integer, ClipRec As ClipboardRecord)
        Dim SimpleQuery As String = ""
        Dim Results As DataTable

        ' The column order must match the ArticleData constructor's arguments after Level: ID,
        ' Parent, Title (stored as Label), Contents, Template, TemplateForChildren, Created,
        ' Edited.
        Results = fDB.ExecuteQuery("SELECT ID, Parent, Title, Contents, Template, TemplateForChildren, Created, Edited FROM [FilerData] WHERE ID = " & ID, SimpleQuery)

        If Not IsNothing(Results) Then
            If Results.Rows.Count > 0 Then
                ClipRec.ArticleDataAsString = New ArticleData(0, Results.Rows(0)(0), Results.Rows(0)(1), Results.Rows(0)(2), Results.Rows(0)(3), Results.Rows(0)(4), Results.Rows(0)(5), Results.Rows(0)(6), Results.Rows(0)(7)).ToString
            End If
            Results.Dispose()
            Results = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Pre-order walk: each article is appended before its children, so a parent always comes
    ''' before its descendants and the Level column alone encodes the tree. For root A with children
    ''' B (which has child C) and D, the lines come out at levels 0, 1, 2, 1.
    ''' </summary>
    Private Sub CopyArticleAndChildren(fDB As FilerDatabase, ID As Integer, ClipRec As ClipboardRecord, ByRef Level As Integer)
        Dim SimpleQuery As String = ""
        Dim Results As DataTable
        Dim NewArticle As ArticleData
        Dim Row As Integer

        ' Levels holds the deepest level reached anywhere in the walk; PasteTree adds it to the
        ' target list level to refuse pastes that would go too deep.
        If Level > ClipRec.Levels Then ClipRec.Levels = Level

        Results = fDB.ExecuteQuery("SELECT ID, Parent, Title, Contents, Template, TemplateForChildren, Created, Edited FROM [FilerData] WHERE ID = " & ID, SimpleQuery)

        If Not IsNothing(Results) Then
            If Results.Rows.Count > 0 Then
                NewArticle = New ArticleData(Level, Results.Rows(0)(0), Results.Rows(0)(1), Results.Rows(0)(2), Results.Rows(0)(3), Results.Rows(0)(4), Results.Rows(0)(5), Results.Rows(0)(6), Results.Rows(0)(7))

                ' Lines are joined by CRLF with no trailing separator, which is exactly what
                ' Articles and PasteTree split on; that is why line breaks inside Contents must be
                ' encoded.
                If ClipRec.ArticleDataAsString = "" Then
                    ClipRec.ArticleDataAsString = NewArticle.ToString
                Else
                    ClipRec.ArticleDataAsString = ClipRec.ArticleDataAsString & vbCrLf & NewArticle.ToString
                End If

                ' Results is reused for the child list, which only needs the ID column; each child
                ' is copied one level deeper in the order the query returns them.
                Results = fDB.AllChildrenOfParent(ID, "ID", SimpleQuery)
                If Results.Rows.Count > 0 Then
                    For Row = 0 To Results.Rows.Count - 1
                        CopyArticleAndChildren(fDB, Results.Rows(Row)(0), ClipRec, Level + 1)
                    Next
                End If
            End If

            Results.Dispose()
            Results = Nothing
        End If
    End Sub
#End Region

#Region "Paste"
    ''' <summary>
    ''' Collects distinct, non-empty template names in order of first use across the clipboard's
    ''' articles. For templates "X", "", "X", "Y" it returns {"X", "Y"}; it returns Nothing when no
    ''' article names a template.
    ''' </summary>
    Private Function TemplatesUsedByArticlesOnClipboard(ClipRec As ClipboardRecord) As String()
        Dim ArticlesOnClipboard() As ArticleData
        Dim Templates() As String = Nothing
        Dim TemplateCount As Integer = 0
        Dim ArtNdx As Integer
        Dim TemplatesNdx As Integer
        Dim Match As Boolean
        Dim CurrentTemplateName As String

        ArticlesOnClipboard = ClipRec.Articles()
        For ArtNdx = 0 To ArticlesOnClipboard.GetUpperBound(0)
            CurrentTemplateName = ArticlesOnClipboard(ArtNdx).TemplateName
            Match = False
            ' While TemplateCount is 0 this loop does not run, so the still-Nothing Templates
            ' array is never indexed.
            For TemplatesNdx = 0 To TemplateCount - 1
                If Templates(TemplatesNdx) = CurrentTemplateName Then
                    Match = True
                    Exit For
                End If
            Next
            If Match = False And CurrentTemplateName <> "" Then
                ReDim Preserve Templates(TemplateCount)
                Templates(TemplateCount) = CurrentTemplateName
                TemplateCount = TemplateCount + 1
            End If
        Next

        Return Templates
    End Function

    ''' <summary>
    ''' True when every field name of A also appears in B, compared by name only; extra fields in B
    ''' are ignored, and an A with no fields gives True.
    ''' </summary>
    Private Function TemplateFieldsFromAExistInB(TemplateA As Templates.Template, TemplateB As Templates.Template) As Boolean
        Dim Match As Boolean
        Dim TAFieldNdx As Integer
        Dim TAFieldName As String
        Dim TBFieldNdx As Integer

        Match = False

        For TAFieldNdx = 0 To TemplateA.Fields.Count - 1
            TAFieldName = TemplateA.Fields.Item(TAFieldNdx).Name
            For TBFieldNdx = 0 To TemplateB.Fields.Count - 1
                If TemplateB.Fields.Item(TBFieldNdx).Name = TAFieldName Then
                    Match = True
                    Exit For
                End If
            Next
            ' Match is reset after each field of A; the first name missing from B ends the check
            ' with False.
            If Not Match Then Return False
            Match = False
        Next

        Return True
    End Function

    ' Check database global & local ---versus-- clipboard local for same template names with same fields
    ' If the template names are same AND all the fields in Clipboard's template exist in Database's template (with same name) then template identical
    Private Sub RemoveTemplatesThatExistInDatabaseWithSameFields(ByRef TemplateNames() As String, ClipRec As ClipboardRecord)
        Dim TemplateNdx As Integer
        Dim NewNames() As String
        Dim NewNamesNdx As Integer
        Dim ClipboardLocalTemplatesNdx As Integer
        Dim DatabaseTemplatesNdx As Integer
        Dim ClipboardTemplateIndex As Integer
        Dim DatabaseTemplateIndex As Integer
        Dim ClipboardTemplates As Templates
        Dim DatabaseTemplates As Templates

        ClipboardTemplateIndex = -1
        DatabaseTemplateIndex = -1
        ClipboardTemplates = New Templates(ClipRec.LocalTemplatesAsString)
        ' The clipboard template is compared against both local and global database templates, so
        ' a same-named template with a superset of fields in either one counts as already present.
        DatabaseTemplates = GetLocalAndGlobalTemplates(frmMain.fDB, False, True, True)

        ' Walking from the last name to the first lets an entry be removed without shifting the
        ' indexes still to visit. For {"X", "Y", "Z"} where Y matches, NewNames gets X, then Z.
        For TemplateNdx = TemplateNames.GetUpperBound(0) To 0 Step -1
            ClipboardTemplateIndex = -1
            DatabaseTemplateIndex = -1

            ' Get clipboard's Template for this template name (2012)
            With ClipboardTemplates
                For ClipboardLocalTemplatesNdx = 0 To .Count - 1
                    If .Item(ClipboardLocalTemplatesNdx).TemplateName = TemplateNames(TemplateNdx) Then
                        ClipboardTemplateIndex = ClipboardLocalTemplatesNdx
                        Exit For
                    End If
                Next
            End With

            ' Get database's Template for this template name (2012)
            If Not IsNothing(DatabaseTemplates) Then
                With DatabaseTemplates
                    For DatabaseTemplatesNdx = 0 To DatabaseTemplates.Count - 1
                        If .Item(DatabaseTemplatesNdx).TemplateName = TemplateNames(TemplateNdx) Then
                            DatabaseTemplateIndex = DatabaseTemplatesNdx
                            Exit For
                        End If
                    Next
                End With
            End If

            ' See if all fields in Clipboard's exist in Database's template with same name (there must be at exist at least one)
            If ClipboardTemplateIndex <> -1 And DatabaseTemplateIndex <> -1 Then
                If TemplateFieldsFromAExistInB(ClipboardTemplates.Item(ClipboardTemplateIndex), DatabaseTemplates.Item(DatabaseTemplateIndex)) Then
                    ' Removing the only remaining name sets the array to Nothing; PasteTree checks
                    ' for that before calling AddTemplates. The loop ends here because the index
                    ' is already 0.
                    If TemplateNames.GetUpperBound(0) > 0 Then
                        ReDim NewNames(TemplateNames.GetUpperBound(0) - 1)
                        For NewNamesNdx = 0 To TemplateNdx - 1
                            NewNames(NewNamesNdx) = TemplateNames(NewNamesNdx)
                        Next
                        For NewNamesNdx = TemplateNdx To NewNames.GetUpperBound(0)
                            NewNames(NewNamesNdx) = TemplateNames(NewNamesNdx + 1)
                        Next
                        TemplateNames = NewNames
                    Else
                        TemplateNames = Nothing
                    End If

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each name still needed, gets a name not yet used in the database, renames the
    ''' clipboard's Template object, and adds it as a local template under UndoID. If the name
    ''' changed, every clipboard article using the old name is pointed at the new one. ClipRec is
    ''' changed in place, so the paste that follows reads the rewritten article text.
    ''' </summary>
    Private Sub AddTemplates(TemplateNames() As String, ClipRec As ClipboardRecord, UndoID As Integer)
        Dim ClipboardTemplates As Templates
        Dim ClipboardTemplateNdx As Integer
        Dim NewTemplateName As String
        Dim tempNewName As String
        Dim Duplicate As Boolean
        Dim Articles() As ArticleData
        Dim ArtNdx As Integer

        ClipboardTemplates = New Templates(ClipRec.LocalTemplatesAsString)
        ClipboardTemplateNdx = 0
        NewTemplateName = ""

        If Not IsNothing(ClipboardTemplates) Then

            For TemplateNdx As Integer = 0 To TemplateNames.GetUpperBound(0)
                Duplicate = False
                ' If template name exists then return a new unique one
                tempNewName = TemplateSubs.CheckForDuplicateTemplateName(TemplateNames(TemplateNdx))
                ' Duplicate is set only when CheckForDuplicateTemplateName returned a name
                ' different from the one asked for.
                If tempNewName <> TemplateNames(TemplateNdx) Then Duplicate = True

                ' Make sure Template object has the new (unique) name (just in case it is actually duplicate)
                For ClipboardTemplateNdx = 0 To ClipboardTemplates.Count - 1
                    ' Only the first clipboard template with this name is added, because of the
                    ' Exit For.
                    If ClipboardTemplates.Item(ClipboardTemplateNdx).TemplateName = TemplateNames(TemplateNdx) Then
                        ClipboardTemplates.Item(ClipboardTemplateNdx).TemplateName = tempNewName
                        ' Add template to database
                        frmMain.fDB.AddTemplate(ClipboardTemplates.Item(ClipboardTemplateNdx), Templates.TemplateLocations.LocalDB, UndoID, NewTemplateName)

                        Exit For
                    End If
                Next

                ' Make sure Clipboard text has the new (unique) name (in case it's actually duplicate
                If Duplicate Then

                    ' Articles are parsed again from the current text for each renamed template,
                    ' so earlier renames are already in it and are kept when it is written back.
                    Articles = ClipRec.Articles()

                    For ArtNdx = 0 To Articles.GetUpperBound(0)
                        If Articles(ArtNdx).TemplateName = TemplateNames(TemplateNdx) Then
                            Articles(ArtNdx).TemplateName = tempNewName
                        End If
                    Next

                    ClipRec.SetArticleDataAsStringFromArticleArray(Articles)

                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the ID of the first article inserted, or -1 when nothing was inserted: empty
    ''' clipboard, too many levels, or over the article limit. ErrStr is set here only for the depth
    ''' failure; AddArticle may also set it.
    ''' </summary>
    Public Function PasteTree(fDB As FilerDatabase, ClipRec As ClipboardRecord, ParentID As Integer, UndoID As Integer, ByRef ErrStr As String, Optional TargetList As FilerListBox.FilerListLevel = FilerListBox.FilerListLevel.ltCabinet) As Integer

        Dim ClipboardArray() As String
        Dim NewArticle As Clipboard_.ArticleData
        Dim ClipboardLines As Integer
        Dim Ndx As Integer
        Dim IndentLevel As Integer
        Dim IDList(10) As Integer
        Dim PreviousLevel As Integer = -1
        Dim FirstID As Integer = -1
        Dim ExceedLiteLimit As Boolean = False

        Dim ArticleCountBefore As Integer = 0
        ' Called so that ArticleCountBefore holds the current article count used in the limit
        ' check below.
        fDB.ArtcleLimitMetOrExceeded(ArticleCountBefore)

        ' Main Code
        If Not ClipRec.ArticleDataAsString = "" Then
            ' The target list's numeric level plus the deepest copied level must not exceed 3. For
            ' example, a list level of 1 with Levels 2 gives 3 and is allowed, while Levels 3
            ' gives 4 and is refused.
            If CInt(TargetList) + ClipRec.Levels <= 3 Then
                Dim ClipTemplates() As String

                ' Templates are handled before the article text is split, so any template renamed
                ' by AddTemplates already appears in the lines inserted below.
                ClipTemplates = TemplatesUsedByArticlesOnClipboard(ClipRec)
                If Not IsNothing(ClipTemplates) Then
                    RemoveTemplatesThatExistInDatabaseWithSameFields(ClipTemplates, ClipRec)
                    If Not IsNothing(ClipTemplates) Then
                        AddTemplates(ClipTemplates, ClipRec, UndoID)
                    End If
                End If

                ClipboardArray = Split(ClipRec.ArticleDataAsString, vbCrLf)
                ClipboardLines = ClipboardArray.Length

                ' Each line is one article. Going over the limit sets ClipboardLines to 0, which
                ' skips the insert loop, so the function returns -1.
                If (ClipboardLines + ArticleCountBefore) > 50 Then
                    ClipboardLines = 0
                    frmLiteEditionLimit.SetMessage("The records could not be pasted because the result would have exceeded the NoteFiler Lite edition's article limit of " & 50 & " articles.")
                    frmLiteEditionLimit.ShowDialog(frmMain)
                    frmLiteEditionLimit.Close()
                End If

                If ClipboardLines > 0 Then
                    IndentLevel = 0
                    ' IDList works as a stack of parents by indent: entry 0 is the paste target,
                    ' and entry k+1 holds the article just inserted at indent k so that its
                    ' children can find it.
                    IDList(IndentLevel) = ParentID

                    ' All inserts for this paste run between BeginTransaction and EndTransaction.
                    fDB.BeginTransaction()

                    For Ndx = 0 To ClipboardLines - 1
                        NewArticle = New ArticleData(ClipboardArray(Ndx))
                        If Not IsNothing(NewArticle) Then
                            With NewArticle

                                ' First pass
                                If PreviousLevel = -1 Then PreviousLevel = .Level

                                ' Determine parent based on indentation level changes
                                IndentLevel = IndentLevel + (.Level - PreviousLevel)
                                ' Indent is measured from the first pasted line, so a lone article
                                ' and a subtree both start directly under ParentID. With levels 0,
                                ' 1, 2, 1 under P: A goes under P, B under A, C under B, and D
                                ' under IDList(1), which is A.
                                PreviousLevel = .Level

                                ' The new ID is stored one slot above the current indent, where
                                ' any following deeper line will look for its parent.
                                IDList(IndentLevel + 1) = fDB.AddArticle(-1, .Label, IDList(IndentLevel), .Contents, .TemplateName, .TemplateForChildren, .Created, .Edited, UndoID, ExceedLiteLimit, ErrStr)

                                ' Pasted at least one article so we need to return the ID of the first one, for listbox selection
                                If FirstID = -1 Then FirstID = IDList(IndentLevel + 1)

                            End With
                        End If
                    Next
                    fDB.EndTransaction()
                End If
            Else
                ErrStr = "Pasting the current clipboard contents would result in too many levels (more than Cabinet+Drawer+Folder+Item). You would not be able to access some of the items as a result. The Paste has been cancelled."
            End If
        End If

        Return FirstID
    End Function
#End Region

#Region "ClipboardRecord"
    ''' <summary>
    ''' Holds a whole clipboard payload: template text, CRLF-separated article lines, and the
    ''' maximum depth. ToString joins the three parts with Delimiter and FromString splits them
    ''' back.
    ''' </summary>
    Public Class ClipboardRecord
        Private Const Delimiter As String = "<:object:>"
        Public LocalTemplatesAsString As String
        Public ArticleDataAsString As String
        Public Levels As Integer

        Private Sub Clear()
            LocalTemplatesAsString = ""
            ArticleDataAsString = ""
            Levels = 0
        End Sub

        Public Sub New()
            LocalTemplatesAsString = ""
            ArticleDataAsString = ""
            Levels = 0
        End Sub

        Public Sub New(ClipRecAsString As String)
            LocalTemplatesAsString = ""
            ArticleDataAsString = ""
            Levels = 0

            FromString(ClipRecAsString)
        End Sub

        Public Sub FromString(Text As String)
            Dim SplitArray() As String

            Clear()

            If Text <> "" Then
                SplitArray = Split(Text, Delimiter)
                ' ReDim Preserve keeps indexes 0 to 2 valid when the text has fewer parts, and
                ' drops anything past the third part.
                ReDim Preserve SplitArray(2)
                LocalTemplatesAsString = SplitArray(0)
                ArticleDataAsString = SplitArray(1)
                ' Val reads the leading number and gives 0 when there is none.
                Levels = Val(SplitArray(2))
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return LocalTemplatesAsString & Delimiter & ArticleDataAsString & Delimiter & Levels
        End Function

        ''' <summary>
        ''' Parses one ArticleData per CRLF line and returns Nothing when there is no article text.
        ''' Changes to the returned objects affect the record only after
        ''' SetArticleDataAsStringFromArticleArray is called.
        ''' </summary>
        Public Function Articles() As ArticleData()
            Dim SplitArray() As String
            Dim ArticleArray() As ArticleData = Nothing
            Dim ArticleCount As Integer = 0
            Dim Ndx As Integer

            ' Make array of ArticleData objects from Text
            If ArticleDataAsString <> "" Then
                SplitArray = Split(ArticleDataAsString, vbCrLf)
                For Ndx = 0 To SplitArray.GetUpperBound(0)
                    ReDim Preserve ArticleArray(ArticleCount)
                    ArticleArray(ArticleCount) = New ArticleData(SplitArray(Ndx))
                    ArticleCount = ArticleCount + 1
                Next
            End If

            Return ArticleArray
        End Function

        ''' <summary>
        ''' The inverse of Articles: joins each article's ToString with CRLF and replaces
        ''' ArticleDataAsString.
        ''' </summary>
        Public Sub SetArticleDataAsStringFromArticleArray(Articles() As ArticleData)
            Dim Ndx As Integer
            Dim Text As String = ""

            For Ndx = 0 To Articles.GetUpperBound(0)
                If Ndx = 0 Then
                    Text = Articles(Ndx).ToString
                Else
                    Text = Text & vbCrLf & Articles(Ndx).ToString
                End If
            Next

            ArticleDataAsString = Text

        End Sub


    End Class

    ''' <summary>
    ''' One article as one clipboard line; the string constructor reverses ToString field for field.
    ''' </summary>
    Public Class ArticleData
        Public Level As Integer = 0
        Public ID As Integer = 0
        Public ParentID As Integer = 0
        Public Label As String = ""
        Public Contents As String = ""
        Public TemplateName As String = ""
        Public TemplateForChildren As String = ""
        Public Created As String = ""
        Public Edited As String = ""

        Public Overrides Function ToString() As String
            ' Str adds a leading space to non-negative numbers, for example " 2", which the string
            ' constructor converts back to Integer. Only Contents is encoded, so Label, template
            ' names and dates must contain no tabs or line breaks to survive a round trip.
            Return Str(Level) & vbTab & Str(ID) & vbTab & Str(ParentID) & vbTab & Label & vbTab & EncodeContents(Contents) & vbTab & TemplateName & vbTab & TemplateForChildren & vbTab & Created & vbTab & Edited
        End Function

        Public Sub New(Level As Integer, ID As Integer, ParentID As Integer, Label As String, Contents As String, TemplateName As String, TemplateForChildren As String, Created As String, Edited As String)
            Me.Level = Level
            Me.ID = ID
            Me.ParentID = ParentID
            Me.Label = Label
            Me.Contents = Contents
            Me.TemplateName = TemplateName
            Me.TemplateForChildren = TemplateForChildren
            Me.Created = Created
            Me.Edited = Edited
        End Sub

        Public Sub New(ArticleString As String)
            Dim SplitArray() As String

            ' The placeholder label is kept only when the input string is empty.
            Label = "<Decode_Error>"
            If ArticleString <> "" Then
                SplitArray = Split(ArticleString, vbTab)
                ' Pads or trims the fields to exactly nine so every assignment below has an index.
                ReDim Preserve SplitArray(8)
                Level = SplitArray(0)
                ID = SplitArray(1)
                ParentID = SplitArray(2)
                Label = SplitArray(3)
                Contents = UnencodeContents(SplitArray(4))
                TemplateName = SplitArray(5)
                TemplateForChildren = SplitArray(6)
                Created = SplitArray(7)
                Edited = SplitArray(8)
            End If
        End Sub

        ''' <summary>
        ''' Reverses EncodeContents. Because each marker contains no tab or line-break characters,
        ''' the order of these replacements does not change the result.
        ''' </summary>
        Private Function UnencodeContents(Text As String) As String
            If IsNothing(Text) Then Text = ""

            ' Replace all <:t:a:b:> with tabs
            If Text.IndexOf("<:t:a:b:>") <> -1 Then Text = Text.Replace("<:t:a:b:>", vbTab)
            ' Replace all <:c:r:l:f:> with CRLF
            If Text.IndexOf("<:c:r:l:f:>") <> -1 Then Text = Text.Replace("<:c:r:l:f:>", vbCrLf)
            ' Replace all <:c:r:> with CR
            If Text.IndexOf("<:c:r:>") <> -1 Then Text = Text.Replace("<:c:r:>", vbCr)
            ' Replace all <:l:f:> with LF
            If Text.IndexOf("<:l:f:>") <> -1 Then Text = Text.Replace("<:l:f:>", vbLf)

            Return Text

        End Function

        ''' <summary>
        ''' CRLF is replaced before lone CR and LF, so a pair becomes one marker instead of two. For
        ''' example, "a" CR LF "b" becomes "a&lt;:c:r:l:f:&gt;b". The result has no tabs or line
        ''' breaks, so it cannot break the field or line splitting.
        ''' </summary>
        Private Function EncodeContents(Text As String) As String
            If IsNothing(Text) Then Text = ""

            ' Find all tabs (not part of encoding) and replace with <:t:a:b:>
            If Text.IndexOf(vbTab) <> -1 Then Text = Text.Replace(vbTab, "<:t:a:b:>")
            ' Find all CRLF (not part of encoding) and replace with <:c:r:l:f:>
            If Text.IndexOf(vbCrLf) <> -1 Then Text = Text.Replace(vbCrLf, "<:c:r:l:f:>")
            ' Find all CR (not part of encoding) and replace with <:c:r:>
            If Text.IndexOf(vbCr) <> -1 Then Text = Text.Replace(vbCr, "<:c:r:>")
            ' Find all LF (not part of encoding) and replace with <:l:f:>
            If Text.IndexOf(vbLf) <> -1 Then Text = Text.Replace(vbLf, "<:l:f:>")

            Return Text

        End Function

    End Class
#End Region

End Module
