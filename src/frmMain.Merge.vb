Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Merge Function and its helper Functions"

    ''' <summary>
    ''' Copies every descendant of ParentID, depth first, into the Merge table, tagging each row
    ''' with the database it came from.
    ''' </summary>
    Private Sub CopyToMergeTable(ByVal SourceDB As FilerDatabase, _
                                 ByVal DestDB As FilerDatabase, _
                                 ByVal ParentID As Integer, _
                                 ByRef Level As Integer, _
                                 ByVal IsImportDB As Boolean, _
                                 ByRef RowCount As Integer)

        'Recursive Function 
        'Every row in the table is sent to the temporary merge table.

        'Determine if this is the destination or import database. Naturally, we'll
        'put all the descendants of the destination database notes in the temporary
        'merge table first. Then, after the additions from the destination database,
        'we'll add the notes from the import database.

        Const fxn As String = "CopyToMergeTable"
        Dim ErrNum As String = ""
        Dim rows As DataTable = SourceDB.ExecuteQuery("SELECT ID, Title, Contents, Template, TemplateForChildren, Created, Edited" & _
                                                      " FROM [FilerData]" & _
                                                      " WHERE Parent = " & ParentID, _
                                                      ErrNum)
        Dim r As Integer
        If Not IsNothing(rows) Then
            If ErrNum = "" Then
                If rows.Rows.Count > 0 Then

                    'Remember this row count, we'll add to it when we get the items
                    'from the Destination database.

                    If RowCount = 0 Then
                        RowCount = rows.Rows.Count
                        If IsImportDB Then
                            StartProgress("Copying articles from destination...", rows.Rows.Count)
                        Else
                            StartProgress("Copying articles from source...", rows.Rows.Count)
                        End If
                    Else
                        RowCount += rows.Rows.Count
                        Progress.Maximum = RowCount
                    End If
                    For r = 0 To rows.Rows.Count - 1

                        UpdateProgress(r)

                        Dim row As DataRow = rows.Rows.Item(r)
                        ' mTitles holds the title at each level of the note being copied.
                        ' CookieCrum(Level) is built from these.
                        mTitles(Level) = row(1)
                        Dim c As Integer 'clear the titles of all lower levels
                        ' Deeper titles are cleared so a note's path does not carry the titles
                        ' under a previous sibling. Levels run from 0 to 3.
                        For c = Level + 1 To 3
                            mTitles(c) = ""
                        Next

                        AddRecordToMergeTable(DestDB, _
                                              IsImportDB, _
                                              CInt(row(0)), _
                                              CookieCrum(Level), _
                                              row(2), _
                                              row(3), _
                                              row(4), _
                                              CStr(row(5)), _
                                              CStr(row(6)))
                        ' Level + 1 is an expression, so this call's ByRef Level is never changed
                        ' by the recursion. RowCount is passed by reference, so every level's row
                        ' count adds to one total that sets Progress.Maximum.
                        CopyToMergeTable(SourceDB, DestDB, CInt(row(0)), Level + 1, IsImportDB, RowCount)
                        row = Nothing
                        Application.DoEvents()
                    Next
                    EndProgress("Press F1 for help.")
                End If
            End If
            rows.Dispose()
            rows = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Removes identical notes from the Merge table and records in MergeList the links that must be
    ''' redirected to the copy that is kept.
    ''' </summary>
    Private Sub DeleteDuplicatesInMergeTable(ByVal MergeList As DataTable, ByVal Links As DataTable)

        Const fxn As String = "DeleteDuplicatesInMergeTable"
        Dim ErrInfo As String = ""
        Dim MergTable As DataTable = fDB.ExecuteQuery("SELECT CookieCrum, Contents, Template, TemplateForChildren, RowID, ID, IsImportDB" & _
                                                      " FROM Merge" & _
                                                      " ORDER BY CookieCrum", _
                                                      ErrInfo)
        If Not IsNothing(MergTable) Then
            If Not IsNothing(MergeList) Then
                If Not IsNothing(Links) Then


                    'The table is sorted by cookie crumb, so duplicates are next to each other.

                    'Note that, unfortunately, the merge table is assumed to have no duplicated. Only
                    'one duplicated per title is guaranteed moved from the source to the destination database.
                    'If other duplicated titles still exist in the source database,
                    'then we'll have problems when importing. The problem arises when a title moved
                    'by the Duplicate Junior routine is a parent of the other source database titles.
                    'When the import routine attemps to import the new child article (the one that has the same
                    'title as an article in the destination database), the new SELECT ID FROM [FilerData] WHERE CookieCrum = [title in question]
                    'statement will return two answers. This is not tested for, either.
                    'But, the Import routine should deal with the problem by erasing ALL
                    'duplicated titles from the merge table, before exporting to the import table, and expecting that the
                    'Import routine will deal with it

                    If ErrInfo = "" Then
                        If MergTable.Rows.Count > 0 Then
                            Dim rows As DataTable = MergTable
                            fDB.BeginTransaction()
                            StartProgress("Deleting Duplicates...", MergTable.Rows.Count)
                            Dim r As Integer
                            ' Each step compares row r with row r + 1, so the loop starts at the
                            ' second-last row and a table with one row does no comparisons.
                            ' Because it runs backwards, the progress value is Count - r, which
                            ' rises: with 100 rows it goes from 2 up to 100.
                            For r = rows.Rows.Count - 2 To 0 Step -1
                                UpdateProgress(MergTable.Rows.Count - r)

                                ' Bracket the duplicates...
                                Dim CookieCrum(1) As String
                                Dim Contents(1) As String
                                Dim Template(1) As String
                                Dim TemplateForChildren(1) As String
                                Dim RowID(1) As Integer
                                Dim ID(1) As Integer
                                Dim IsImportDB(1) As Boolean

                                CookieCrum(0) = rows.Rows(r)(0).ToString
                                CookieCrum(1) = rows.Rows(r + 1)(0).ToString

                                Contents(0) = rows.Rows(r)(1).ToString
                                Contents(1) = rows.Rows(r + 1)(1).ToString

                                Template(0) = rows.Rows(r)(2).ToString
                                Template(1) = rows.Rows(r + 1)(2).ToString

                                TemplateForChildren(0) = rows.Rows(r)(3).ToString
                                TemplateForChildren(1) = rows.Rows(r + 1)(3).ToString

                                RowID(0) = CInt(rows.Rows(r)(4))
                                RowID(1) = CInt(rows.Rows(r + 1)(4))

                                ID(0) = CInt(rows.Rows(r)(5))
                                ID(1) = CInt(rows.Rows(r + 1)(5))

                                IsImportDB(0) = CBool(rows.Rows(r)(6))
                                IsImportDB(1) = CBool(rows.Rows(r + 1)(6))

                                ' ORDER BY CookieCrum uses SQLite's default binary collation and
                                ' this test is an exact string match, so titles that differ only
                                ' in case are not treated as duplicates here.
                                ' RenameRemainingItemsWithIdenticalTitles, which sorts and
                                ' compares without regard to case, renames them instead.
                                If CookieCrum(0) = CookieCrum(1) Then

                                    ' This item is a duplicate, and it is not the last item in the table
                                    If Contents(0) = Contents(1) Then
                                        If Template(0) = Template(1) Then
                                            ' A pair counts as a duplicate only when path,
                                            ' contents, template and children's template all
                                            ' match. Created and Edited are not compared, so the
                                            ' copy that is kept may carry either pair of dates.
                                            If TemplateForChildren(0) = TemplateForChildren(1) Then

                                                Dim i As Integer = 0
                                                ' Row r is deleted when it came from the import
                                                ' database. Otherwise row r + 1 is deleted,
                                                ' whichever database it came from.
                                                If IsImportDB(0) Then
                                                    'The first record comes from the import database; delete it
                                                    i = 0
                                                Else
                                                    'Otherwise delete the second record
                                                    i = 1
                                                End If


                                                Dim l As Integer
                                                For l = 0 To Links.Rows.Count - 1
                                                    ' Column 0 of Links is the ID a link points to. A
                                                    ' MergeList entry is added only when the deleted
                                                    ' note is the target of at least one link. The entry
                                                    ' holds the deleted note's ID first and the
                                                    ' surviving note's ID second.
                                                    If CInt(Links.Rows(l)(0)) = ID(i) Then
                                                        Dim row(1) As Object
                                                        If IsImportDB(0) Then
                                                            row(0) = ID(0)
                                                            row(1) = ID(1)
                                                        Else
                                                            row(0) = ID(1)
                                                            row(1) = ID(0)
                                                        End If
                                                        MergeList.Rows.Add(row)
                                                        Exit For
                                                        ' Note: ID(i) is the ID that is used to link notes to each other
                                                    End If
                                                    Application.DoEvents()
                                                Next
                                                ' The row is removed from the Merge table by RowID
                                                ' only. The in-memory copy keeps it, so later
                                                ' comparisons in this loop still read it.
                                                fDB.ExecuteNonQuery("DELETE FROM Merge" & _
                                                                    " WHERE RowID = " & RowID(i), _
                                                                    ErrInfo)
                                            End If
                                        End If
                                    End If
                                End If
                                Application.DoEvents()
                            Next
                            EndProgress("Press F1 for help.")
                            SetStatusText("Finished deleting duplicates. Please wait...")
                            fDB.EndTransaction()
                            rows = Nothing
                        End If
                    End If
                    MergTable.Dispose()
                    MergTable = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the second of each pair of case-insensitively equal paths a "_1" suffix. Note IDs are
    ''' left unchanged.
    ''' </summary>
    Private Sub RenameRemainingItemsWithIdenticalTitles()
        ' If there are identical titles in the merge table, (items were added to the destination database with a matching title
        ' to an item from the import database) then the title is changed. Scan the table, find the titles, and rename them.
        ' The titles are renamed appropriately when placed in the new database.

        ' We're careful to not change the IDs.
        Dim MergTable As DataTable = Nothing
        Const fxn As String = "RenameRemainingItemsWithIdenticalTitles"
        Dim ErrInfo As String = ""
        ' Sorting by IsImportDB DESC after the case-insensitive title fixes which note of an equal
        ' pair comes second, and the second one is the one renamed.
        MergTable = fDB.ExecuteQuery("SELECT CookieCrum, RowID" & _
                                     " FROM Merge" & _
                                     " ORDER BY CookieCrum COLLATE NOCASE ASC, IsImportDB DESC", _
                                     ErrInfo)

        If Not IsNothing(MergTable) Then
            If ErrInfo = "" Then
                If MergTable.Rows.Count > 0 Then
                    fDB.BeginTransaction()
                    StartProgress("Renaming records with identical titles, but different contents...", MergTable.Rows.Count)
                    Dim strTitle1 As String
                    Dim strTitle2 As String
                    Dim r As Integer
                    For r = 0 To MergTable.Rows.Count - 2
                        UpdateProgress(r)
                        strTitle1 = MergTable.Rows(r)(0)
                        strTitle2 = MergTable.Rows(r + 1)(0)
                        If StrComp(strTitle1, strTitle2, CompareMethod.Text) = 0 Then
                            ' The suffix goes on the end of the whole tab-delimited crumb, so only
                            ' the deepest title changes. For example, "Work" + Tab + "Meetings"
                            ' becomes "Work" + Tab + "Meetings_1". The suffix is always "_1".
                            fDB.ExecuteNonQuery("UPDATE Merge" & _
                                                " SET CookieCrum = " & fDB.DB.EscapedQuotedString(strTitle1 & "_1") & _
                                                "WHERE RowID = " & MergTable.Rows(r + 1)(1), _
                                                ErrInfo)
                            ' The renamed row is skipped so it is not compared again. Together
                            ' with the For step, the next comparison starts at r + 2.
                            r += 1
                        End If
                        Application.DoEvents()
                    Next
                    EndProgress("Press F1 for help.")
                    SetStatusText("Finished renaming. Please wait...")
                    fDB.EndTransaction()
                End If
            End If
            MergTable.Dispose()
            MergTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' All four outputs are reset, so an empty crumb yields four empty titles.
    ''' </summary>
    Private Sub ExtractTitlesFromCookieCrum(ByVal CookieCrum As String, _
                                            ByRef Cabinet As String, _
                                            ByRef Drawer As String, _
                                            ByRef Folder As String, _
                                            ByRef Item As String)

        Const fxn As String = "ExtractTitlesFromCookieCrum"
        'Assume a vbTab-delimited cookie crumb is passed in
        Cabinet = ""
        Drawer = ""
        Folder = ""
        Item = ""
        If CookieCrum <> "" Then
            Dim temp() As String = Split(CookieCrum, vbTab)
            ' ReDim Preserve forces exactly four elements. Extra segments are dropped, and missing
            ' levels become Nothing, which VB's = and <> treat the same as "".
            ReDim Preserve temp(3)
            Cabinet = temp(0)
            Drawer = temp(1)
            Folder = temp(2)
            Item = temp(3)
        End If
    End Sub

    Private Sub WriteMergeRecord(ByVal File As System.IO.StreamWriter, _
                                 ByVal Level As Integer, _
                                 ByVal Label As String, _
                                 ByVal Contents As String, _
                                 ByVal Template As String, _
                                 ByVal TemplateForChildren As String)
        'The record is written as one line:
        'Level (2 digits) and title, then the encoded contents, the template
        'and the template to apply to children of this item, separated by tabs

        Const fxn As String = "WriteMergeRecord"
        ' Level is padded to two digits with no separator before the label. For example, level 2
        ' and "Notes" give "02Notes", followed by the tab-separated fields.
        Dim Line As String = Format(Level, "00") & _
                                  Label & vbTab & _
                                  EncodeContents(Contents) & vbTab & _
                                  Template & vbTab & _
                                  TemplateForChildren
        File.WriteLine(Line)
    End Sub

    ''' <summary>
    ''' Writes the Merge table to TempFile in the export format. An empty Merge table writes no
    ''' file.
    ''' </summary>
    Private Sub ExportMergeTable(ByVal FromDBTemlates As Templates, ByVal TempFile As String)

        Const fxn As String = "ExportMergeTable"
        Dim ErrInfo As String = ""
        Dim Cabinet As String = ""
        Dim Drawer As String = ""
        Dim Folder As String = ""
        Dim Item As String = ""
        Dim Contents As String = ""
        Dim Created As String = ""
        Dim Edited As String = ""
        Dim RowID As Integer = 0
        Dim Level As Integer = 0
        Dim Title As String = ""
        Dim Template As String = ""
        Dim TemplateForChildren As String = ""
        Dim MergeTable As DataTable = Nothing
        ' A case-insensitive ascending sort puts each note straight after its parent. Tab sorts
        ' below every printable character, so a note's descendants come before any sibling whose
        ' title only extends it. For example, "Work", then "Work" + Tab + "Meetings", then "Work
        ' notes".
        MergeTable = fDB.ExecuteQuery("SELECT CookieCrum, Contents, Template, TemplateForChildren, Created, Edited, ID" & _
                                      " FROM Merge" & _
                                      " ORDER BY CookieCrum COLLATE NOCASE ASC", _
                                      ErrInfo)
        If Not IsNothing(MergeTable) Then
            If ErrInfo = "" Then
                If MergeTable.Rows.Count > 0 Then
                    Dim f As New System.IO.StreamWriter(TempFile)
                    Try
                    If Not IsNothing(f) Then

                        'Write the Flr_Export preamble. Include the currently set default templates.

                        f.WriteLine("NoteFiler 4.0 Export") ' Flr Export preamble
                        ' The templates block must stay on one line, so CrLf pairs are stripped
                        ' from it.
                        f.Write("<templates>")
                        f.Write(FromDBTemlates.ToString.Replace(vbCrLf, ""))
                        f.WriteLine("</templates>") ' end the templates list

                        StartProgress("Accumulating articles to merge...", MergeTable.Rows.Count - 1)
                        Dim r As Integer
                        For r = 0 To MergeTable.Rows.Count - 1
                            UpdateProgress(r)


                            ExtractTitlesFromCookieCrum(MergeTable.Rows(r)(0), Cabinet, Drawer, Folder, Item)
                            Contents = MergeTable.Rows(r)(1)
                            Template = MergeTable.Rows(r)(2)
                            TemplateForChildren = MergeTable.Rows(r)(3)
                            Created = MergeTable.Rows(r)(4)
                            Edited = MergeTable.Rows(r)(5)
                            ' A missing ID is written as 0.
                            If MergeTable.Rows(r)(6).ToString <> "" Then
                                RowID = CInt(MergeTable.Rows(r)(6))
                            Else
                                RowID = 0
                            End If

                            ' The level is taken from the deepest non-empty segment. For example,
                            ' "A" + Tab + "B" gives Level 1 with the title "B".
                            If Item <> "" Then
                                Level = 3
                                Title = Item
                            Else
                                If Folder <> "" Then
                                    Level = 2
                                    Title = Folder
                                Else
                                    If Drawer <> "" Then
                                        Level = 1
                                        Title = Drawer
                                    Else
                                        Level = 0
                                        Title = Cabinet
                                    End If
                                End If

                            End If
                            Filer_2012.Export.WriteRecord(f, Level, Title, Contents, Template, TemplateForChildren, Created, Edited, RowID)
                            Application.DoEvents()
                        Next
                        EndProgress("Press F1 for help.")
                        SetStatusText("Finished accumulating. Please wait...")
                        f.Close()
                        f = Nothing
                    End If
                    Finally
                        If f IsNot Nothing Then f.Close()
                    End Try
                End If
            End If
            MergeTable.Dispose()
            MergeTable = Nothing
        End If


    End Sub

    Private Function GetLinkIDs(ByVal Contents As String) As String()

        ' This function will find all FilerLinks in a particular text
        Const fxn As String = "GetLinkIDs"
        Const LinkLen As Integer = 14
        Const IDLen As Integer = 10

        Dim i As Integer
        i = InStr(1, Contents, "www.filerlink.")
        Dim IDsFound() As String = Nothing
        Dim NumIDs As Integer = 0
        Do While i > 0
            Dim TheText As String = Mid(Contents, i + LinkLen, IDLen)

            'Substring after the link to see if it is a number 10 digits long
            Dim IDString As String = ""
            Dim c As Integer = 1
            Dim d As String = Mid(TheText, c, 1)
            ' At most 10 digits are taken. Scanning stops at the first non-digit, or once c
            ' reaches 11.
            Do While InStr("0123456789", d) > 0
                IDString &= d
                c += 1
                If c = 11 Then Exit Do
                d = Mid(TheText, c, 1)
            Loop
            ' Each entry is "digits,offset". An entry is added even when no digits follow the
            ' prefix, and then it starts with the comma.
            ReDim Preserve IDsFound(NumIDs)

            'The delimiter of the two values below MUST separate the ID from the Offset in the string.
            IDsFound(NumIDs) = IDString & "," & (i + LinkLen)
            NumIDs += 1
            i = InStr(i + 1, Contents, "www.filerlink.")
        Loop

        ' Returns Nothing when the text has no link.
        GetLinkIDs = IDsFound
    End Function

    ''' <summary>
    ''' Returns one row per link found in FromDB. The table is empty, but never Nothing, when there
    ''' are no links.
    ''' </summary>
    Private Function CreateLinksTable(ByVal FromDB As FilerDatabase) As DataTable

        'Start with a blank table and add to it all links contained within the database,
        'The offset from the beginning of the line is also stored; it's important when the links are being updated in the final database.

        Const fxn As String = "CreateLinksTable"
        CreateLinksTable = New DataTable
        Dim ErrInfo As String = ""
        If Not IsNothing(FromDB) AndAlso Not IsNothing(CreateLinksTable) Then

            ' No column type is given, so all three columns hold strings. UpdateLinks converts
            ' them back to Integer.
            CreateLinksTable.Columns.Add("LinkID")
            CreateLinksTable.Columns.Add("ArticleID")
            CreateLinksTable.Columns.Add("Offset")

            ' The LIKE filter only narrows the rows scanned. GetLinkIDs still decides where each
            ' link is.
            Dim Links As DataTable = FromDB.ExecuteQuery("SELECT ID, Contents" & _
                                                         " FROM [FilerData] " & _
                                                         "WHERE Contents LIKE '%www.filerlink%' ", _
                                                         ErrInfo)
            If Not IsNothing(Links) Then
                If Links.Rows.Count > 0 Then
                    StartProgress("Determining linked articles...", Links.Rows.Count)
                    Dim r As Integer
                    For r = 0 To Links.Rows.Count - 1
                        UpdateProgress(r)

                        'Scan the record contents for links
                        Dim foundText() As String = GetLinkIDs(Links.Rows(r)(1).ToString)


                        If Not IsNothing(foundText) Then
                            Dim c As Integer
                            ' Links are added last-first within an article. UpdateLinks walks this
                            ' table in order, so later offsets are rewritten before earlier ones,
                            ' and a replacement of a different length only moves text after it.
                            For c = UBound(foundText) To 0 Step -1
                                Dim row(2) As Object
                                Dim temp() As String = Split(foundText(c), ",")
                                row(0) = temp(0)
                                row(1) = Links.Rows(r)(0).ToString
                                row(2) = temp(1)
                                CreateLinksTable.Rows.Add(row)
                            Next
                        End If
                    Next
                    EndProgress("Press F1 for help.")
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Rewrites link IDs in imported notes whose target was replaced during the merge.
    ''' </summary>
    Private Sub UpdateLinks(ByVal fDB As FilerDatabase, _
                            ByVal Links As DataTable, _
                            ByVal MergeList As DataTable, _
                            ByVal UndoID As Integer)

        Const fxn As String = "UpdateLinks"
        Dim ErrInfo As String = ""
        ' Nothing is done unless both tables exist.
        If Not (IsNothing(Links) Or IsNothing(MergeList)) Then

            Dim a As Integer
            For a = 0 To Links.Rows.Count - 1
                Dim LinkNum As Integer
                Dim ArticleID As Integer
                Dim Offset As Integer

                LinkNum = Links.Rows(a)(0)
                ArticleID = Links.Rows(a)(1)
                Offset = Links.Rows(a)(2)

                Dim m As Integer
                For m = 0 To MergeList.Rows.Count - 1
                    Dim OldID As Integer = MergeList.Rows(m)(0)
                    Dim NewID As Integer = MergeList.Rows(m)(1)
                    ' Only articles that appear as an old ID in MergeList are rewritten, and their
                    ' contents are read from and written to the new ID.
                    If OldID = ArticleID Then
                        Dim c As String = ""
                        Dim Contents As String = fDB.GetContents(NewID, c)

                        Dim i As Integer
                        For i = 0 To MergeList.Rows.Count - 1
                            Dim OldLinkID As Integer = MergeList.Rows(i)(0)
                            Dim NewLinkID As Integer = MergeList.Rows(i)(1)
                            ' Each matching link target is replaced at the stored offset and saved
                            ' at once under the merge's UndoID.
                            If OldLinkID = LinkNum Then
                                Contents = Stuff(Contents, Offset, LinkNum.ToString.Length, NewLinkID.ToString)
                                fDB.PutContents(NewID, Contents, "", UndoID, ErrInfo)
                            End If
                        Next
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the backup export fails. A failed open of FileName is reported in a
    ''' message box.
    ''' </summary>
    Private Function MergeFile(ByVal FileName As String, ByRef ErrStr As String) As Boolean

        'Import all the articles and shortcuts from this file to the Merge temp table in the current file.
        'Look for duplicate items using the Merge Temp table. If duplicates exist, delete the ones in
        'the merge temp table. From the table, build a unique merged database.

        Const fxn As String = "MergeFile"
        Dim SourceDB As New FilerDatabase
        Dim DestDB As FilerDatabase = fDB
        MergeFile = False
        ' One undo ID is taken for the whole merge, and both the import and the link rewrites are
        ' recorded under it.
        Dim UndoID As Integer = fDB.Undo.GetUndoID("Merge")
        Dim TempFile As String
        'No constants for temporary file names in this routine!
        TempFile = fDB.FileInfo.Folder & "\" & "merge.tmp"

        ' Any merge.tmp left in the database folder is removed first, because ExportMergeTable
        ' writes a new one there.
        Dim TempFileInfo As System.IO.FileInfo = New System.IO.FileInfo(TempFile)
        If TempFileInfo IsNot Nothing Then
            If TempFileInfo.Exists Then
                Try
                    Kill(TempFile)
                Catch UnExp As Exception
                    MsgBox("Could not delete temporary file '" & TempFile & "'. Cannot continue with merge: " & UnExp.Message)
                    Exit Function
                End Try
            End If
            TempFileInfo = Nothing
        End If

        ErrStr = ""

        SetStatusText("Merging up...")
        If Not IsNothing(SourceDB) Then
            'Do an Export in the current DB from all if it, so that we can get an 
            'untouched backup of the current DB
            'If Errors, we won't continue.
            If Filer_2012.Export.ExportFile(fDB, _
                                 fDB.FileInfo.Folder & "\" & fDB.FileInfo.NameOnly & "_merge_backup", _
                                 ".flr_export", _
                                 True, _
                                 "Preparing to merge...", _
                                 "", _
                                 False, _
                                 ErrStr) Then

                ' Reached only when the backup export succeeded. If it fails, nothing else in the
                ' merge runs and MergeFile returns False.
                If SourceDB.OpenDatabase(FileName, True, ErrStr) Then

                    ' Start the merge at the top level of the merge database.
                    Dim rows As DataTable
                    rows = SourceDB.AllChildrenOfParent(0, _
                                                        "Title, Contents, Parent, Template, TemplateForChildren, Created, Edited", _
                                                        "ORDER BY [Title] COLLATE NOCASE", _
                                                        ErrStr)

                    If Not IsNothing(rows) Then

                        'Build a temporary destination table to contain the results of the merge.
                        SetStatusText("Creating Temporary Merge Table...")
                        If CreateTemporaryMergeTable() Then

                            ' This holds a list of articles with links that we want to change or keep.
                            Dim Links As DataTable = CreateLinksTable(SourceDB)

                            Dim MergeList As New DataTable
                            If Not IsNothing(MergeList) Then
                                'Add columns to the merge list of articles in the destination table
                                'that were changed, but whose links we need to remember.
                                MergeList.Columns.Add("Article ID")
                                MergeList.Columns.Add("New Article ID")
                            End If

                            ' This transaction covers the copy, duplicate removal, renaming,
                            ' export, import, link updates and dropping the Merge table.
                            fDB.BeginTransaction()

                            'From both databases, copy the contents to the temporary merge table

                            Dim RowCount As Integer = 0
                            ' The import database is copied into the Merge table first, and then
                            ' the open database. Both copies are written through DestDB.
                            CopyToMergeTable(SourceDB, _
                                             DestDB, _
                                             0, _
                                             0, _
                                             True, _
                                             RowCount)
                            ' Resetting the count makes the second pass start its own progress run
                            ' instead of extending the first.
                            RowCount = 0 '(To reset it to zero)
                            CopyToMergeTable(DestDB, _
                                             DestDB, _
                                             0, _
                                             0, _
                                             False, _
                                             RowCount)


                            'Remove ALL of the duplicated items from the merge table, and change the title of the moved
                            '(previously) duplicated item in the table with an algorithm. (We deleted it first, because we 
                            'didn't want a title with a duplicated item's title + an algorithm to getreassigned to the duplicate.)
                            SetStatusText("Deleting dupicates...")
                            ' This must run before the import because it fills MergeList, which
                            ' ImportFile receives. Deleting before renaming keeps a removed
                            ' duplicate from making its twin look like a clash.
                            DeleteDuplicatesInMergeTable(MergeList, Links)


                            SetStatusText("Renaming identical articles...")
                            RenameRemainingItemsWithIdenticalTitles()

                            'Export the merged material to a Filer_Export_Format formatted file w/ the merge table's internal structure

                            ExportMergeTable(GetLocalAndGlobalTemplates(SourceDB, False, True, True), TempFile)

                            'Import that file to the destination table, leaving the 
                            'Hierarchical Structure intact when importing

                            If Filer_2012.Import.ImportFile(TempFile, _
                                                 fDB, _
                                                 UndoID, _
                                                 True, _
                                                 False, _
                                                 True, _
                                                 "Completing Merge...", _
                                                 "Merge Complete.", MergeList) Then

                                ' Since the records were imported, we can update all links.
                                If Not IsNothing(Links) Then
                                    ' Runs only after a successful import, on the contents as
                                    ' imported.
                                    UpdateLinks(fDB, Links, MergeList, UndoID)
                                End If

                                ' refresh the listbox
                                Populate(lstCabinet, 0)
                                With ListboxSubs.ListBoxGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet)
                                    If .Items.Count > 0 Then
                                        ShowItemGivenID(CType(.Items(0), FilerListBox.FilerListItem).ID, False)
                                    End If
                                End With
                                MergeFile = True

                            End If

                            If Not IsNothing(MergeList) Then
                                MergeList.Clear()
                                MergeList.Dispose()
                                MergeList = Nothing
                            End If

                            If Not IsNothing(Links) Then
                                Links.Clear()
                                Links.Dispose()
                                Links = Nothing
                            End If

                            'Delete the temporary table in the current database...would prefer it not exist after closing macro
                            fDB.ExecuteNonQuery("DROP TABLE IF EXISTS [Merge]", ErrStr)

                            'Delete the temporary file, too.
                            Try
                                ' The temporary file is removed after the Merge table has been
                                ' dropped and before the transaction ends.
                                Kill(TempFile)
                            Catch UnExp As Exception
                                MsgBox("Could not delete temporary file '" & TempFile & "': " & UnExp.Message)
                            End Try

                            fDB.EndTransaction()
                        End If

                        rows.Dispose()
                        rows = Nothing
                    End If
                Else
                    MsgBox(ErrStr)
                End If
            End If
        End If
    End Function

    Private Sub Merge()

        SaveContents()
        mHelpContext = HelpContexts.Merge

        ' Pending edits are saved and committed before the file is chosen, so they are in place
        ' before MergeFile takes its backup export.
        fDB.Commit()
        'Select a file to Merge...

        With dlgOpen
            .Title = "Choose a NoteFiler database to merge with the current database..."
            .InitialDirectory = FolderExists(Preferences.iLastVisitedOpenFolder)
            .DefaultExt = ".flr"
            .Filter = "NoteFiler (*.flr)|*.flr"
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Preferences.iLastVisitedOpenFolder = GlobalVars.FolderGivenFullPath(.FileName)
                Dim ErrStr As String = ""
                If MergeFile(.FileName, ErrStr) Then
                    MsgBox("Merge Complete.")
                End If
            End If
        End With
    End Sub

    'Starting over: Create a new file and open it...

    Private Function NewFile(Optional ByVal DialogTitle As String = "Specify a name for your NoteFiler database...", _
                             Optional ByVal CloseBeforeOpeningNew As Boolean = False) As Boolean

        'If CloseBeforeOpeningNew is encoded as True, then the current file will be closed before opening the new one.
        Const fxn As String = "NewFile"
        With dlgSave
            .Title = DialogTitle
            .InitialDirectory = FolderExists(Preferences.iLastVisitedSaveFolder)
            .DefaultExt = ".flr"
            .Filter = "NoteFiler (*.flr)|*.flr"
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Preferences.iLastVisitedSaveFolder = GlobalVars.FolderGivenFullPath(.FileName)
                If CloseBeforeOpeningNew Then CloseFile()

                'Check for replacement of currently open file
                If .FileName.ToLower = CStr(fDB.FileInfo.FullPath & "").ToLower Then
                    ' Answering No returns False before anything is closed or deleted.
                    If MsgBox("The file name that you specified is the same as the file that is currently open. Are you CERTAIN that you want to erase the contents of the currently open file?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Return False
                    End If
                End If

                ' Delete an existing file...
                Dim fi As System.IO.FileInfo
                fi = My.Computer.FileSystem.GetFileInfo(.FileName)

                If fi.Exists Then
                    Try
                        ' The open database is closed first when it is the file being deleted.
                        If .FileName.ToLower = CStr(fDB.FileInfo.FullPath & "").ToLower Then
                            CloseFile()
                        End If
                        Kill(.FileName)
                        OpenFile(.FileName)
                    Catch UnExp As Exception
                        MsgBox("Could not delete existing file '" & .FileName & "': " & UnExp.Message)
                        Return False
                    End Try
                Else
                    ' Create a new one
                    OpenFile(.FileName)
                End If
            Else
                Return False

            End If
        End With
        ' Returns True once a name was chosen and any existing file was removed. OpenFile's
        ' outcome does not change it.
        Return True
    End Function

    '+ Methods for opening the file Treeview, including File-opening

    Private Sub SelectFileToOpen()

        Const fxn As String = "SelectFileToOpen"

        ' Get the name of a file to open.
        With dlgOpen
            .Title = "Choose a NoteFiler database to open..."
            .InitialDirectory = FolderExists(Preferences.iLastVisitedOpenFolder)
            ' Clearing the name stops the dialog from offering the last file picked, for example
            ' the one chosen for a merge.
            .FileName = "" 'torch the default file name
            .DefaultExt = ".flr"
            .Filter = "NoteFiler (*.flr)|*.flr"
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Preferences.iLastVisitedOpenFolder = GlobalVars.FolderGivenFullPath(.FileName)
                OpenFile(.FileName)
            End If
        End With

    End Sub

    ''' <summary>
    ''' The notice panel is shown exactly when the lists are hidden. ShowListboxes reverses this.
    ''' </summary>
    Public Sub HideListboxes()
        SplitPane.Visible = False
        lstCabinet.Visible = False
        lstDrawer.Visible = False
        lstFolder.Visible = False
        lstItem.Visible = False
        txtContents.Visible = False
        pnlOpenFileNotice.Visible = True
    End Sub

    Public Sub ShowListboxes()
        SplitPane.Visible = True
        lstCabinet.Visible = True
        lstDrawer.Visible = True
        lstFolder.Visible = True
        lstItem.Visible = True
        txtContents.Visible = True
        pnlOpenFileNotice.Visible = False
    End Sub

#End Region

End Class
