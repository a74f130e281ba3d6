' Runs an incremental find-and-replace over database records, searching each record's title
' (label) and contents in two RichTextBoxes the caller supplies. Find drives a small state machine
' over FindLocations, held in one shared FindData object. It queries the records to search, then
' for each record visits the label, then the contents (the whole text, or field by field for
' templated records), then loads the next record. It returns after every match so the caller can
' call Replace on the selected text. Replace only edits the boxes and flags them, and SaveChanges
' writes the changes back when the search leaves a location or record. Once a search completes,
' later Find calls return at once until Reset clears the state.
Option Explicit On

Public Class FindReplace
    Implements IDisposable


    Private mIDs() As DataTable
    Private mFData As New FindData
    Private mOptions As Options
    Private mSearchString As String = ""
    Private mScope As Scope
    ''' <summary>
    ''' Flags passed to every RichTextBox.Find call, rebuilt from the options at the start of each
    ''' Find.
    ''' </summary>
    Private mRTFOpts As RichTextBoxFinds = RichTextBoxFinds.None

    ''' <summary>
    ''' Counts Replace calls across the object's life; Reset does not clear it.
    ''' </summary>
    Public ReplaceCount As Integer = 0

    ''' <summary>
    ''' Clears the shared search state so the next Find starts from the first record again; the
    ''' options object is the caller's instance passed to Find, so resetting it changes the caller's
    ''' object too.
    ''' </summary>
    Public Sub Reset(ByVal ResetOptions As Boolean)
        mFData.Reset()
        If ResetOptions AndAlso Not IsNothing(mOptions) Then
            mOptions.Reset()
        End If
    End Sub

    ''' <summary>
    ''' Only sets the flag; Find clears it on entry, so this stops a search only while Find's loop
    ''' is running and yields through DoEvents.
    ''' </summary>
    Public Sub Cancel()
        mFData.Canceled = True
    End Sub

    ''' <summary>
    ''' Each call resumes from the state left in mFData and returns that same instance, with Found
    ''' telling whether the loop stopped on a match rather than on completion or cancel.
    ''' </summary>
    Public Function Find(ByVal SearchText As String, ByVal Options As Options, ByVal Scope As Scope, ByVal LabelRTB As RichTextBox, ByVal ContentsRTB As RichTextBox) As FindData
        Dim Found As Boolean

        mFData.Canceled = False
        mFData.LabelRTB = LabelRTB
        mFData.ContentsRTB = ContentsRTB

        mOptions = Options
        mScope = Scope
        mSearchString = SearchText

        ' Each flag is added at most once and the flags are distinct bits, so addition here gives
        ' the same result as Or.
        mRTFOpts = RichTextBoxFinds.None
        With mOptions
            If .MatchCase Then mRTFOpts = mRTFOpts + RichTextBoxFinds.MatchCase
            If .WholeWord Then mRTFOpts = mRTFOpts + RichTextBoxFinds.WholeWord
        End With

        ' Loops one step at a time; each step either finds a match in the current location or
        ' moves the state to the next location or record.
        Do While Not Found AndAlso Not mFData.SearchComplete AndAlso Not mFData.Canceled
            ' Lets pending UI messages run, so a Cancel call can set Canceled between steps.
            Application.DoEvents()
            If mFData.CurrentFindLocation = FindLocations.NotSearched Then
                ' A fresh search picks its first location, then loads the first record; if no
                ' record loads, there is nothing to search.
                ResetSearchLocation(mFData)
                If Not QueryRecordsToSearch(mFData) Then
                    mFData.SearchComplete = True
                End If
            End If

            If Not mFData.SearchComplete Then
                Select Case mFData.CurrentFindLocation
                    Case FindLocations.NextRecord
                        ' NextRecord's True means "another record loaded", not a match, so Found
                        ' is cleared to keep looping; False means the record set is exhausted.
                        Found = NextRecord(mFData)
                        If Found Then
                            Found = False
                        Else
                            mFData.SearchComplete = True
                        End If
                    Case FindLocations.Label
                        Found = FindInLabel(mFData)
                    Case FindLocations.Contents
                        Found = FindInContents(mFData)
                    Case Else
                        Throw New SystemException("Illegal 'Location' in Find()")
                End Select
            End If
        Loop
        ' Found is False here when the loop ended by completion or cancel.
        mFData.Found = Found
        Return mFData

    End Function

    ''' <summary>
    ''' Chooses the first location to search in a newly loaded record: the label when the scope
    ''' includes labels, otherwise the contents. Template scope always starts at contents. An
    ''' unknown scope only shows a message and leaves the location unchanged.
    ''' </summary>
    Private Sub ResetSearchLocation(ByVal fd As FindData)
        If Not IsNothing(mOptions) Then
            With mScope
                Select Case .Records
                    Case Scope.RecordScopes.All, Scope.RecordScopes.Current
                        If mScope.Labels Then
                            fd.CurrentFindLocation = FindLocations.Label
                        Else
                            fd.CurrentFindLocation = FindLocations.Contents
                        End If
                    Case Scope.RecordScopes.Selection
                        If mScope.Labels Then
                            fd.CurrentFindLocation = FindLocations.Label
                        Else
                            fd.CurrentFindLocation = FindLocations.Contents
                        End If
                    Case Scope.RecordScopes.Template
                        fd.CurrentFindLocation = FindLocations.Contents
                    Case Else
                        MsgBox("Illegal start location encountered currently configured SearchLocations in GetNextSearchLocation")
                End Select
            End With
        Else
            Throw New SystemException("Options are not defined in: ResetSearchLocation.")
        End If
    End Sub

        ''' <summary>
        ''' Advances the state after a location is exhausted. After a label, it moves to the
        ''' contents if the scope includes them, else to the next record. After contents, it always
        ''' moves to the next record. From NextRecord or NotSearched, it restarts at the record's
        ''' first location.
        ''' </summary>
        Private Sub GetNextSearchLocation(ByVal fd As FindData)
            If Not IsNothing(mOptions) Then
                With mOptions
                    Select Case fd.CurrentFindLocation
                        Case FindLocations.Label
                            Select Case mScope.Records
                                Case Scope.RecordScopes.All, Scope.RecordScopes.Current
                                    If mScope.Contents Then
                                        fd.CurrentFindLocation = FindLocations.Contents
                                    Else
                                        fd.CurrentFindLocation = FindLocations.NextRecord
                                    End If
                                Case Scope.RecordScopes.Selection
                                    If mScope.Contents Then
                                        fd.CurrentFindLocation = FindLocations.Contents
                                    Else
                                        fd.CurrentFindLocation = FindLocations.NextRecord
                                    End If
                                Case Scope.RecordScopes.Template
                                    ' Template scope never starts at the label (see
                                    ' ResetSearchLocation), so arriving here with it is treated as
                                    ' an error.
                                    Throw New SystemException("Illegal 'Location' in GetNextSearchLocation")
                                Case Else
                                    Throw New SystemException("Illegal 'Location' in GetNextSearchLocation")
                            End Select
                        Case FindLocations.Contents
                            Select Case mScope.Records
                                Case Scope.RecordScopes.All, Scope.RecordScopes.Current
                                    fd.CurrentFindLocation = FindLocations.NextRecord
                                Case Scope.RecordScopes.Selection
                                    fd.CurrentFindLocation = FindLocations.NextRecord
                                Case Scope.RecordScopes.Template
                                    fd.CurrentFindLocation = FindLocations.NextRecord
                                Case Else
                                    Throw New SystemException("Illegal 'Location' in GetNextSearchLocation")
                            End Select
                        Case FindLocations.NextRecord
                            ResetSearchLocation(fd)
                        Case FindLocations.NotSearched
                            ResetSearchLocation(fd)
                    End Select
                End With
            Else
                Throw New SystemException("Options are not defined in: GetNextSearchLocation.")
            End If
        End Sub

        ''' <summary>
        ''' Searches the label box just after the previous match. On a hit it records where and in
        ''' which record the match lies; on a miss it saves pending edits, clears the offset and
        ''' advances the location.
        ''' </summary>
        Private Function FindInLabel(ByVal fd As FindData) As Boolean
            fd.CurrentFindLocation = FindLocations.Label
            Dim Offset As Integer = -1
            'cannot do a RTB Find(...) with a start number equal or greater than the length of the text in the RTB
            'so add a check to insure we're not at the end of the 'label' and (essentially) setting the search string results in the IF test failing - so we call next record legitimately
            If fd.ReplaceData.StartOffset + 1 < fd.LabelRTB.TextLength Then
                Offset = fd.LabelRTB.Find(mSearchString, fd.ReplaceData.StartOffset + 1, mRTFOpts)
            End If
            If Offset <> -1 Then
                With fd.ReplaceData
                    fd.FindCount += 1
                    .LocationType = LocationTypes.Label
                    .StartOffset = Offset
                    .TextLength = mSearchString.Length
                    ' Column 0 of the record set is the ID, as selected by QueryRecordsToSearch.
                    .ArticleID = fd.RS.Rows(fd.CurRecNo).Item(0)
                End With
                Return True
            Else
                ' Edits made by Replace in this label are written before the offset and flags are
                ' reset.
                SaveChanges(fd)
                fd.ReplaceData.Reset()
                GetNextSearchLocation(fd)
                Return False
            End If
        End Function


        Private Function FindInContents(ByVal fd As FindData) As Boolean
            ' A record with a template name is searched field by field; in VB an unassigned
            ' (Nothing) name compares equal to "" and takes the plain path.
            If fd.TemplateName <> "" Then
                Return FindInTemplate(fd)
            Else
                Return FindInPlainContents(fd)
            End If
        End Function

        ''' <summary>
        ''' Searches the contents of a templated record one field at a time. StartOffset -1 marks a
        ''' fresh start, which loads the first field, or only the field named in the scope. After a
        ''' miss in one field it moves to the next, unless the scope names a field or no fields
        ''' remain.
        ''' </summary>
        Private Function FindInTemplate(ByVal fd As FindData) As Boolean
            Dim Found As Boolean = False
            With fd
                .CurrentFindLocation = FindLocations.Contents
                If .ReplaceData.StartOffset = -1 Then
                    If mScope.FieldName <> "" Then
                        .FieldIndex = .FED.FieldIndexGivenName(mScope.FieldName)
                        .FieldName = mScope.FieldName
                    Else
                        .FieldIndex = 0
                    End If
                    ' The field name is taken from the decoder, so it reflects the field actually
                    ' loaded.
                    .FieldName = .FED(.FieldIndex).FieldName
                    .ContentsRTB.Rtf = FixEnDashAndOther_RE_Problems(.FED(.FieldIndex).RTF)
                End If
            End With
            Dim Offset As Integer
            Do While Not Found
                Offset = -1
                'cannot do a RTB Find(...) with a start number equal or greater than the length of the text in the RTB
                'so add a check to insure we're not at the end of the 'label' and (essentially) setting the search string results in the IF test failing - so we call next record legitimately
                If fd.ReplaceData.StartOffset + 1 < fd.ContentsRTB.TextLength Then
                    Offset = fd.ContentsRTB.Find(mSearchString, fd.ReplaceData.StartOffset + 1, mRTFOpts)
                End If
                If Offset <> -1 Then
                    With fd.ReplaceData
                        fd.FindCount += 1
                        .LocationType = LocationTypes.Contents
                        .StartOffset = Offset
                        .TextLength = mSearchString.Length
                        .ArticleID = fd.RS.Rows(fd.CurRecNo).Item(0)
                    End With
                    Return True
                Else
                    ' Saving happens before FieldIndex moves on, because SaveChanges writes the
                    ' box's RTF into the field at the current index.
                    SaveChanges(fd)
                    If fd.FieldIndex < fd.FED.Count - 1 AndAlso mScope.FieldName = "" Then
                        fd.FieldIndex += 1
                        fd.FieldName = fd.FED(fd.FieldIndex).FieldName
                        fd.ContentsRTB.Clear()
                        fd.ContentsRTB.Rtf = FixEnDashAndOther_RE_Problems(fd.FED(fd.FieldIndex).RTF)
                        ' -1 makes the next pass search the newly loaded field from position 0.
                        fd.ReplaceData.StartOffset = -1
                    Else
                        fd.ReplaceData.Reset()
                        GetNextSearchLocation(fd)
                        Return False
                    End If
                End If
            Loop
            'given the form (loop), execution will never get here, but the compiler complains anyway
            Return False
        End Function

        ''' <summary>
        ''' Same as FindInLabel, but over the whole contents box of a record without a template.
        ''' </summary>
        Private Function FindInPlainContents(ByVal fd As FindData) As Boolean
            fd.CurrentFindLocation = FindLocations.Contents
            Dim Offset As Integer = -1
            'cannot do a RTB Find(...) with a start number equal or greater than the length of the text in the RTB
            'so add a check to insure we're not at the end of the 'label' and (essentially) setting the search string results in the IF test failing - so we call next record legitimately
            If fd.ReplaceData.StartOffset + 1 < fd.ContentsRTB.TextLength Then
                Offset = fd.ContentsRTB.Find(mSearchString, fd.ReplaceData.StartOffset + 1, mRTFOpts)
            End If
            If Offset <> -1 Then
                With fd.ReplaceData
                    fd.FindCount += 1
                    .LocationType = LocationTypes.Contents
                    .StartOffset = Offset
                    .TextLength = mSearchString.Length
                    .ArticleID = fd.RS.Rows(fd.CurRecNo).Item(0)
                End With
                Return True
            Else
                SaveChanges(fd)
                fd.ReplaceData.Reset()
                GetNextSearchLocation(fd)
                Return False
            End If
        End Function


        ''' <summary>
        ''' Replaces the record set with the IDs (column 0) and template names (column 1) chosen by
        ''' the record scope, then loads the first record. It returns False when nothing is returned
        ''' or no rows match.
        ''' </summary>
        Private Function QueryRecordsToSearch(ByVal fd As FindData) As Boolean
            Dim Err As String = ""
            With fd
                If Not IsNothing(.RS) Then
                    .RS.Dispose()
                End If
                Select Case mScope.Records
                    Case Scope.RecordScopes.All
                        .RS = frmMain.fDB.DB.Execute("SELECT ID, Template FROM FilerData", Err)
                    Case Scope.RecordScopes.Selection
                        .RS = frmMain.fDB.GetAllChildrenOfArticle(CurrentID(), "ID, Template", 0, "")
                    Case Scope.RecordScopes.Current
                        .RS = frmMain.fDB.DB.Execute("SELECT ID, Template FROM FilerData WHERE ID=" & CStr(CurrentID()), Err)
                    Case Scope.RecordScopes.Template
                        ' The template name is passed through the database's quoting helper rather
                        ' than being concatenated raw.
                        .RS = frmMain.fDB.DB.Execute("SELECT ID, Template FROM FilerData WHERE Template = " & frmMain.fDB.DB.EscapedQuotedString(mScope.TemplateName), Err)
                End Select
            End With
            If Not IsNothing(fd.RS) AndAlso fd.RS.Rows.Count > 0 Then
                Return LoadObject(0, fd)
            End If
            Return False
        End Function

        ''' <summary>
        ''' Loads the record at Index in the record set into both boxes, fetching its title and
        ''' contents by ID. CurRecNo and TemplateName change only when the row is found. An
        ''' out-of-range index returns False without touching the state, which is how NextRecord
        ''' detects the end.
        ''' </summary>
        Private Function LoadObject(ByVal Index As Integer, ByVal fd As FindData) As Boolean
            Dim Err As String = ""
            Dim Loaded As Boolean = False
            With fd
                If Index >= 0 AndAlso Index < .RS.Rows.Count Then
                    Dim RS2 As DataTable = frmMain.fDB.DB.Execute( _
                                                           "SELECT Title, Contents " & _
                                                           "FROM FilerData " & _
                                                           "WHERE ID = " & CInt(.RS.Rows(Index).Item(0)).ToString, Err)
                    If Not IsNothing(RS2) Then
                        If RS2.Rows.Count > 0 Then
                            .CurRecNo = Index
                            .TemplateName = .RS.Rows(Index).Item(1)
                            .LabelRTB.Clear()
                            ' The title is wrapped by SimpleRTF before being assigned as RTF to
                            ' the label box.
                            .LabelRTB.Rtf = FixEnDashAndOther_RE_Problems(SimpleRTF(RS2.Rows(0).Item(0)))
                            .ContentsRTB.Clear()
                            .ContentsRTB.Rtf = FixEnDashAndOther_RE_Problems(RS2.Rows(0).Item(1))
                            If .TemplateName <> "" Then
                                ' The raw contents are split into fields so FindInTemplate can
                                ' search them one by one and SaveChanges can rejoin them.
                                .FED.SplitIntoFields(RS2.Rows(0).Item(1))
                            End If
                            Loaded = True
                        End If
                        RS2.Dispose()
                        RS2 = Nothing
                    End If
                End If
            End With
            Return Loaded
        End Function

        ''' <summary>
        ''' Only acts when MaintainCase is set, and only changes a replacement that is entirely
        ''' lowercase. Example: found "Apple" with "pear" gives "Pear"; found "APPLE" gives "PEAR";
        ''' found "apple" gives "pear"; a replacement "Pear" is returned as is.
        ''' </summary>
        Private Function AdjustCase(ByVal ReplaceWithText As String, ByVal FoundText As String) As String
            'takes the text to replace with and the text being replaced and if MaintainCase is set
            'alters ReplaceWithText case to whatever case appears in FoundText...unless FoundText begins with a CAPITALIZED word
            Dim TreatLikeCapOnly As Boolean = False
            Dim CheckIfCapThenIfMoreThanOneChar As Boolean = False
            If FoundText.Length > 0 AndAlso mOptions.MaintainCase Then
                Dim s As String = FoundText.Substring(0, 1)
                ' True only when the first character has distinct upper and lower forms, i.e. is a
                ' cased letter; otherwise both flags stay False and the lowercase branch applies.
                If s.ToUpper <> s.ToLower Then
                    If Len(FoundText) > 1 Then
                        If Left(FoundText, 1).ToUpper = Left(FoundText, 1) Then
                            CheckIfCapThenIfMoreThanOneChar = True
                        End If
                        ' Two leading capitals such as "AP" count as all caps; a one-character
                        ' find such as "A" only capitalizes the first letter of the replacement.
                        If Left(FoundText, 2).ToUpper = Left(FoundText, 2) And CheckIfCapThenIfMoreThanOneChar Then
                            TreatLikeCapOnly = True
                        End If
                    Else
                        'only one char and it's capital
                        If Left(FoundText, 1).ToUpper = Left(FoundText, 1) Then
                            CheckIfCapThenIfMoreThanOneChar = True
                        End If
                    End If
                End If
                'finally if replaceWith string is lowercase, alter based on follows above rules
                If Len(ReplaceWithText) > 0 Then
                    If LCase(ReplaceWithText) = ReplaceWithText Then
                        If TreatLikeCapOnly Then
                            'Replace AllCaps
                            ReplaceWithText = UCase(ReplaceWithText)
                        ElseIf CheckIfCapThenIfMoreThanOneChar Then
                            'Replace Cap first letter only
                            Mid(ReplaceWithText, 1, 1) = UCase(Left(ReplaceWithText, 1))
                        Else
                            'Replace all lowercase first letter only
                            Mid(ReplaceWithText, 1, 1) = LCase(Left(ReplaceWithText, 1))
                        End If
                    End If
                End If
            End If
            Return ReplaceWithText
        End Function

        ''' <summary>
        ''' Saves pending edits for the current record before loading the one after it, so changes
        ''' are never lost when the boxes are overwritten.
        ''' </summary>
        Private Function NextRecord(ByVal fd As FindData) As Boolean
            SaveChanges(fd)
            'try setting fd.RS.Index to fd.CurRecNo + 1
            If LoadObject(fd.CurRecNo + 1, fd) Then
                'loading new object (adjacent to the previous) here
                'set initial search location & return
                ResetSearchLocation(fd)
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Writes back whatever Replace flagged. Each flag is cleared before its write, and a write
        ''' error shows a message and sets Canceled, which ends the Find loop. Templated contents
        ''' are stored by putting the box's RTF into the current field and joining all fields.
        ''' </summary>
        Public Sub SaveChanges(ByVal fd As FindData)
            Dim Err As String = ""
            With fd
                If .ReplaceData.LabelChanged Then
                    .ReplaceData.LabelChanged = False
                    ' Uses the undo ID stored by the last Replace call.
                    frmMain.fDB.PutLabel(.ReplaceData.ArticleID, .LabelRTB.Text, "", .UndoID, Err)
                    If Err <> "" Then
                        MsgBox(Err)
                        .Canceled = True
                    End If
                    'need to update the listbox item label too since no repaint has occurred
                    DirectCast(FilerListBoxGivenFilerListLevel(CurrentFilerListType).lstList.SelectedItem, FilerListBox.FilerListItem).Label = .LabelRTB.Text
                    FilerListBoxGivenFilerListLevel(CurrentFilerListType).Refresh()
                End If
                If .ReplaceData.ContentsChanged Then
                    .ReplaceData.ContentsChanged = False
                    If .TemplateName = "" Then
                        frmMain.fDB.PutContents(.ReplaceData.ArticleID, .ContentsRTB.Rtf, "", .UndoID, Err)
                        If Err <> "" Then
                            MsgBox(Err)
                            .Canceled = True
                        End If
                    Else
                        .FED(.FieldIndex).RTF = .ContentsRTB.Rtf
                        frmMain.fDB.PutContents(.ReplaceData.ArticleID, .FED.JoinFields, "", .UndoID, Err)
                        If Err <> "" Then
                            MsgBox(Err)
                            .Canceled = True
                        End If
                    End If
                End If
            End With
        End Sub

        ''' <summary>
        ''' Replaces the text selected by the last RichTextBox.Find with ReplaceText, adjusted for
        ''' case. It marks the box changed for SaveChanges, and moves the offset so the next Find
        ''' resumes after the inserted text.
        ''' </summary>
        Public Sub Replace(ByVal fd As FindData, ByVal ReplaceText As String, ByVal UndoID As Integer)
            Dim Err As String = ""
            fd.UndoID = UndoID
            ReplaceCount += 1
            With fd
                Select Case .CurrentFindLocation
                    Case FindLocations.Label
                        ' ReadOnly is lifted only around the assignment so the selected text can
                        ' be replaced, then restored.
                        .LabelRTB.ReadOnly = False
                        .LabelRTB.SelectedText = AdjustCase(ReplaceText, .LabelRTB.SelectedText)
                        .LabelRTB.ReadOnly = True
                        .ReplaceData.LabelChanged = True
                    Case FindLocations.Contents
                        .ContentsRTB.ReadOnly = False
                        .ContentsRTB.SelectedText = AdjustCase(ReplaceText, .ContentsRTB.SelectedText)
                        .ContentsRTB.ReadOnly = True
                        .ReplaceData.ContentsChanged = True
                End Select
                ' Example: a match at 10 replaced by 4 characters occupies 10–13. StartOffset
                ' becomes 13, and the next search starts at 14. AdjustCase changes case only, so
                ' the length is unchanged.
                .ReplaceData.StartOffset += (ReplaceText.Length - 1)
            End With
        End Sub

        ''' <summary>
        ''' States of Find's loop: NotSearched triggers the record query, Label and Contents are
        ''' searched, and NextRecord loads the following record.
        ''' </summary>
        Public Enum FindLocations
            NotSearched
            Label
            Contents
            NextRecord
        End Enum

        Public Enum LocationTypes
            Label
            Contents
            Template
        End Enum

        ''' <summary>
        ''' Position and record of the latest match, plus which boxes hold unsaved replacements.
        ''' StartOffset -1 means the next search starts at position 0.
        ''' </summary>
        Public Class ReplaceInfo
            Public StartOffset As Integer
            Public TextLength As Integer
            Public ArticleID As Integer
            Public LocationType As LocationTypes
            Public LabelChanged As Boolean
            Public ContentsChanged As Boolean
            Public Sub New()
                StartOffset = -1
                TextLength = -1
                ArticleID = -1
                LocationType = LocationTypes.Label
                LabelChanged = False
                ContentsChanged = False
            End Sub

            Public Sub Reset()
                StartOffset = -1
                TextLength = -1
                ArticleID = -1
                LocationType = LocationTypes.Label
                LabelChanged = False
                ContentsChanged = False
            End Sub
        End Class

        ''' <summary>
        ''' Search state carried between Find calls: the current location, the record set and index,
        ''' the boxes being searched, and the template field being visited.
        ''' </summary>
        Public Class FindData
            Implements IDisposable

            Public ReplaceData As New ReplaceInfo

            Public Found As Boolean = False
            Public CurrentFindLocation As FindLocations = FindLocations.NotSearched
            Public SearchComplete As Boolean = False
            Public FindCount As Integer = 0

            Public RS As DataTable = Nothing
            Public CurRecNo As Integer = 0
            ''' <summary>
            ''' Find overwrites this with the caller's label box on every call.
            ''' </summary>
            Public LabelRTB As New RichTextBox
            Public TemplateName As String
            Public FieldName As String = ""
            Public FieldCount As Integer = 0
            Public FieldIndex As Integer = 0
            Public ContentsRTB As RichTextBox

            Public Canceled As Boolean = False
            Public UndoID As Integer = -1

            ''' <summary>
            ''' Holds the fields of the current templated record between LoadObject, FindInTemplate
            ''' and SaveChanges.
            ''' </summary>
            Public FED As New FieldEncoderAndDecoder

            ''' <summary>
            ''' Returns to the NotSearched state and disposes the record set; the boxes are emptied
            ''' but kept.
            ''' </summary>
            Public Sub Reset()
                ReplaceData.Reset()

                Found = False
                CurrentFindLocation = FindLocations.NotSearched
                SearchComplete = False
                FindCount = 0

                If Not IsNothing(RS) Then
                    RS.Dispose()
                    RS = Nothing
                End If
                CurRecNo = 0

                If Not IsNothing(LabelRTB) Then
                    LabelRTB.Text = ""
                End If
                If Not IsNothing(ContentsRTB) Then
                    ContentsRTB.Text = ""
                End If
                TemplateName = ""
                FieldName = ""
                FieldCount = 0
                FieldIndex = 0
                FED.Clear()

                Canceled = False
                UndoID = -1
            End Sub

#Region " IDisposable Support "
            Private disposedValue As Boolean ' To detect redundant calls

            ' IDisposable
            Protected Overridable Sub Dispose(ByVal disposing As Boolean)
                If Not Me.disposedValue Then
                    If disposing Then
                        ' These are the boxes last assigned by Find, which belong to the caller.
                        LabelRTB.Dispose()
                        If Not IsNothing(ContentsRTB) Then ContentsRTB.Dispose()
                    End If
                End If
                Me.disposedValue = True
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
                Dispose(True)
                GC.SuppressFinalize(Me)
            End Sub
#End Region
        End Class

        ''' <summary>
        ''' Which records are queried (Records, with TemplateName for Template scope) and which
        ''' locations are visited: labels, contents, or only the named template field.
        ''' </summary>
        Public Class Scope
            Public Records As RecordScopes = RecordScopes.All       'all records in table, current article, all descendants of selected article
            Public TemplateName As String = ""
            Public FieldName As String = ""                         'specific field
            Public Labels As Boolean = True
            Public Contents As Boolean = True
            Public Enum RecordScopes
                All
                Selection
                Current
                Template
            End Enum
            Public Sub Reset()
                Records = RecordScopes.All
                TemplateName = ""
                FieldName = ""                         'specific field
                Labels = True
                Contents = True
            End Sub
        End Class

        ''' <summary>
        ''' MatchCase and WholeWord become RichTextBox find flags; MaintainCase is read by
        ''' AdjustCase.
        ''' </summary>
        Public Class Options
            Public WholeWord As Boolean = False
            Public MaintainCase As Boolean = True   'make found replaced with replace text take form of found text
            Public MatchCase As Boolean = False
            Public Sub Reset()
                WholeWord = False
                MatchCase = False
                MaintainCase = True
            End Sub
        End Class

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Disposing the shared state also disposes the boxes it holds.
                mFData.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
