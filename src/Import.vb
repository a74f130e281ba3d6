Imports System.IO
Imports dao

Module Import

    ''' <summary>
    ''' One record parsed from an export line. Level picks the parent slot, and ID is the record's
    ''' identifier from the file, used only when IDs are restored or a merge list is filled.
    ''' </summary>
    Private Class ImportData
        Public Level As Integer = 0
        Public Label As String = ""
        Public Contents As String = ""
        Public Template As String = ""
        Public TemplateForChildren As String = ""
        Public DateCreated As String = ""
        Public DateEdited As String = ""
        Public ID As Integer = 0
    End Class
    ''' <summary>
    ''' Log of truncated labels for the import in progress; Import40Format opens it and closes it
    ''' again before returning True.
    ''' </summary>
    Private mImportErrLog As StreamWriter

    ''' <summary>
    ''' Writes the 2.1 database to v2_1Import.txt and reads that file back as a levelled 4.0 export.
    ''' Because the written file carries a template line and KeepTemplates is False, the local
    ''' templates are deleted first.
    ''' </summary>
    Public Function Import21Format(ByVal FileName As String, ByVal fDB As FilerDatabase, ByVal UndoID As Integer) As Boolean

        ExportFiler21File(FileName)
        '
        ' Import from created file
        '
        Import21Format = Import40Format("v2_1Import.txt", fDB, UndoID, False, False, "Importing...", "Import Complete.", Nothing, False)
    End Function

    ''' <summary>
    ''' Escapes tabs and line breaks so the contents fit on one tab-separated line. CRLF is replaced
    ''' before lone CR and LF, or each pair would become two markers. Appending an empty string
    ''' turns Nothing into an empty string.
    ''' </summary>
    Private Function EncodeContents(ByVal Text As String) As String
        '-- used for non-Note + version exports
        Text = Text & ""
        If InStr(Text, vbTab) Then Text = Replace(Text, vbTab, "<:t:a:b:>")
        If InStr(Text, vbCrLf) <> -1 Then Text = Replace(Text, vbCrLf, "<:c:r:l:f:>")
        If InStr(Text, vbCr) <> -1 Then Text = Replace(Text, vbCr, "<:c:r:>")
        If InStr(Text, vbLf) <> -1 Then Text = Replace(Text, vbLf, "<:l:f:>")
        EncodeContents = Text
    End Function
    Private Sub WriteRecord(ByVal File As StreamWriter, ByVal Level As Integer, ByVal Label As String, ByVal Contents As String, ByVal Template As String, _
            ByVal TemplateForChildren As String, ByVal DateCreated As String, ByVal DateEdited As String)

        Dim Text As String

        ' The two-digit level is glued to the label, then come tab-separated encoded contents,
        ' template, template for children, and created and edited dates; level 1 with label Plans
        ' starts 01Plans. Extract40ImportData reads the fields back by the same positions.
        Text = Format(Level, "00") & Label & vbTab & _
                EncodeContents(Contents) & vbTab & Template & vbTab & TemplateForChildren & _
                vbTab & DateCreated & vbTab & DateEdited
        File.WriteLine(Text)
    End Sub
    Private Function AllChildren(ByVal DB As Database) As Recordset

        ' Ordering by drawer, folder and item keeps each drawer's and folder's rows together,
        ' which the level-based parent tracking of the 4.0 reader relies on to attach records to
        ' the ones read just before them.
        AllChildren = DB.OpenRecordset("SELECT * FROM [SKY Filer] WHERE Drawer <> '' ORDER BY Drawer, Folder, Item", RecordsetTypeEnum.dbOpenDynaset)
    End Function
    ''' <summary>
    ''' Reads every SKY Filer row with a non-empty drawer and writes it as a 4.0 export to
    ''' v2_1Import.txt in the current directory, the same relative name Import21Format reads back.
    ''' </summary>
    Public Sub ExportFiler21File(ByVal Filename As String)
        Dim aLabel As String
        Dim aContents As String
        Dim alevel As Integer
        Dim DB As Database
        Dim Children As Recordset
        Dim mFile As StreamWriter

        Dim drawer As String
        Dim folder As String
        Dim item As String


        Dim Engine As DBEngine

        Engine = New DBEngine
        If IsNothing(Engine) Then
            Exit Sub
        End If
        DB = Engine.OpenDatabase(Filename)
        If IsNothing(DB) Then Exit Sub
        Children = AllChildren(DB)
        If Children Is Nothing Then Exit Sub
        mFile = New StreamWriter("v2_1Import.txt")
        If IsNothing(mFile) Then
            Exit Sub
        End If
        ' The header and the empty template line match what Import40Format skips and parses ahead
        ' of the records.
        mFile.WriteLine("NoteFiler 4.0 Export")
        mFile.WriteLine("<templates></templates>")
        If Children IsNot Nothing Then
            If Not Children.EOF Then Children.MoveFirst()
            Do While Not Children.EOF
                drawer = CStr(Children.Fields("Drawer").Value) & ""
                folder = CStr(Children.Fields("Folder").Value) & ""
                item = CStr(Children.Fields("Item").Value) & ""
                If IsDBNull(Children.Fields("Contents").Value) Then
                    aContents = ""
                Else
                    aContents = CStr(Children.Fields("Contents").Value) & ""
                End If
                ' A row's level is its deepest part that is not the placeholder " -": Drawer Work,
                ' Folder Plans, Item " -" gives level 1 labelled Plans. Templates and dates are
                ' written empty.
                If item <> " -" Then
                    alevel = 2
                    aLabel = item
                ElseIf folder <> " -" Then
                    alevel = 1
                    aLabel = folder
                Else
                    alevel = 0
                    aLabel = drawer
                End If
                WriteRecord(mFile, alevel, aLabel, aContents, "", "", "", "")
                ' Lets the UI process messages during a long export.
                Application.DoEvents()
                Children.MoveNext()
            Loop
            ' Closing flushes the file before Import21Format opens it by name.
            mFile.Close()
            mFile = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Splits a 3.0 line at the &lt;Contents&gt;: marker, whose 11 characters are skipped. The part
    ''' before stays in Text as the label, and the rest is turned into RTF. For
    ''' Task&lt;Contents&gt;:a~B~b~b~, Text becomes Task and the contents a\b1 b\b0 before
    ''' SimpleRTF. Without the marker the contents start empty and Text is unchanged.
    ''' </summary>
    Private Function Extract30Contents(ByRef Text As String) As String
        Dim pos As Integer
        Dim retval As String

        retval = ""
        pos = InStr(Text, "<Contents>:")
        If pos > 0 Then
            retval = Mid(Text, pos + 11)
            Text = Left(Text, pos - 1)
        End If
        '
        ' Convert RTF encoding back
        '
        retval = Replace(retval, "\", "\\")
        ' Backslashes were doubled first, so the braces escaped here and the control words
        ' inserted below are not doubled again.
        retval = Replace(retval, "{", "\{")
        retval = Replace(retval, "}", "\}")
        retval = Replace(retval, "~RET~", "\par ")
        retval = Replace(retval, "~CRLF~", "\par ")
        ' A CRLF pair yields one \par from its LF, and the CR is then dropped.
        retval = Replace(retval, vbLf, "\par ")
        retval = Replace(retval, vbCr, "")
        retval = Replace(retval, "~B~", "\b1 ")
        retval = Replace(retval, "~b~", "\b0 ")
        retval = Replace(retval, "~I~", "\i1 ")
        retval = Replace(retval, "~i~", "\i0 ")
        retval = Replace(retval, "~U~", "\ul1 ")
        retval = Replace(retval, "~u~", "\ul0 ")
        ' Replace gives Nothing for empty text, so a line without contents comes here as Nothing.
        retval = SimpleRTF(retval & "")
        '
        ' Convert the RTF fragment to an acceptable RTF control.
        '
        Extract30Contents = retval
    End Function
    ''' <summary>
    ''' Reads a 3.0 export. A line like " [[Name]]" is a level-0 drawer, a line with no leading tab
    ''' is level 1, one tab is level 2, and two tabs is level 3. Each article's parent is the ID
    ''' stored for its level; ParentID(0) is never set, so drawers get parent 0.
    ''' </summary>
    Private Function Import30Format(ByVal FileName As String, ByVal fDB As FilerDatabase, ByVal UndoID As Integer) As Boolean
        Dim Contents As String
        Dim level As Integer
        Dim Line As String
        Dim ParentID() As Integer
        Dim mFile As StreamReader
        Dim aLabel As String
        Dim MaxReached As Boolean = False
        ReDim ParentID(3)
        level = 0
        Dim ErrInfo As String
        Dim UndoTitle As String = "Import"
        ErrInfo = ""
        Dim RetVal As Boolean = False
        mFile = New StreamReader(FileName)
        ' Starts True and is cleared on the first warning, so the limit message is shown once.
        Dim SingleMaxWarningDisplayed As Boolean = True
        If Not IsNothing(mFile) Then
            ' The first line is the format header, not an article.
            mFile.ReadLine()
            ' One transaction wraps every addition and ends after the last line.
            fDB.BeginTransaction()
            While Not mFile.EndOfStream
                Line = mFile.ReadLine()
                If Not IsEmpty(Line) Then
                    ' " [[Work]]" yields Work: Mid from 4 drops the prefix and Left drops the
                    ' closing brackets. These lines carry no contents.
                    If Left(Line, 3) = " [[" Then
                        level = 0
                        Contents = ""
                        aLabel = Mid(Line, 4)
                        aLabel = Left(aLabel, Len(aLabel) - 2)
                        If Trim(aLabel) <> "" Then
                            ParentID(level + 1) = fDB.AddArticle(-1, aLabel, ParentID(level), Contents, "", "", "", "", UndoID, MaxReached, ErrInfo)
                        End If
                    ElseIf Left(Line, 2) = vbTab & vbTab Then
                        ' This is tested before the single-tab case because a two-tab line also
                        ' starts with a tab. ParentID has slots 0 to 3, so the ID of a level-3
                        ' article is not kept.
                        level = 3
                        Contents = Extract30Contents(Line)
                        aLabel = CType(Line, String)
                        aLabel = Mid(aLabel, 3)
                        If Trim(aLabel) <> "" Then fDB.AddArticle(-1, aLabel, ParentID(level), Contents, "", "", "", "", UndoID, MaxReached, ErrInfo)
                    ElseIf Left(Line, 1) = vbTab Then
                        level = 2
                        Contents = Extract30Contents(Line)
                        aLabel = CType(Line, String)
                        aLabel = Mid(aLabel, 2)
                        If Trim(aLabel) <> "" Then
                            ParentID(level + 1) = fDB.AddArticle(-1, aLabel, ParentID(level), Contents, "", "", "", "", UndoID, MaxReached, ErrInfo)
                        End If
                    Else
                        'root level
                        level = 1
                        Contents = Extract30Contents(Line)
                        aLabel = Line
                        If Trim(aLabel) <> "" Then
                            ParentID(level + 1) = fDB.AddArticle(-1, aLabel, ParentID(level), Contents, "", "", "", "", UndoID, MaxReached, ErrInfo)
                        End If
                    End If
                    If MaxReached And SingleMaxWarningDisplayed Then
                        SingleMaxWarningDisplayed = False
                        MsgBox("NoteFiler could not import all of the records because it would have exceeded the article limit of the Lite Edition of the program." & vbNewLine & vbNewLine & _
                               "Importing stopped after the " & 50 & " article limit was reached.")
                    End If
                End If
            End While
            fDB.EndTransaction()
            MsgBox("Import Complete.")

            RetVal = True
            mFile.Close()
            mFile = Nothing
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' Turns one text line into an ImportData; with IgnoreLevel the line is a plain tab-separated
    ''' row rather than a 4.0 record.
    ''' </summary>
    Private Function Extract40ImportData(ByVal ImportLine As String, Optional ByVal IgnoreLevel As Boolean = False) As ImportData
        Dim RetVal As New ImportData
        Dim arText As String()
        Dim Record As String
        Dim i As Integer

        If IsNothing(RetVal) Then Return RetVal
        If ImportLine = "" Then Return RetVal
        arText = Split(ImportLine, vbTab)
        ' Pads or cuts the fields to seven (0 to 6), so fields past the seventh are dropped and
        ' missing ones are Nothing.
        ReDim Preserve arText(6)
        Record = arText(0)
        If IgnoreLevel Then
            RetVal.Level = 0
            ' In plain rows the first field is the level-0 label, and every later slot is joined
            ' with line breaks into the contents, which are made RTF with breaks turned to \par.
            ' For Apple<tab>red the label is Apple and the contents begin with red.
            RetVal.Label = arText(0).TrimStart
            For i = 1 To arText.GetUpperBound(0)
                If i = arText.GetUpperBound(0) Then
                    RetVal.Contents += arText(i)
                Else
                    RetVal.Contents += arText(i) + vbNewLine
                End If
            Next
            RetVal.Contents = MakeRTF(RetVal.Contents)
            RetVal.Contents = RetVal.Contents.Replace(vbNewLine, "\par ")
        Else
            ' 01Plans gives level 1, from the two-character string converted to Integer, and label
            ' Plans. The contents pass through UnencodeContents before MakeRTF.
            RetVal.Level = Left(Record, 2)
            RetVal.Label = Mid(Record, 3)
            RetVal.Contents = MakeRTF(UnencodeContents(arText(1)))
            RetVal.Template = arText(2)
            RetVal.TemplateForChildren = arText(3)
            RetVal.DateCreated = arText(4)
            RetVal.DateEdited = arText(5)
            ' ID is the seventh field; CInt throws if it is present but not numeric.
            RetVal.ID = CInt(arText(6))
        End If
        Extract40ImportData = RetVal
    End Function

    ''' <summary>
    ''' True for Nothing, an empty string, or only spaces. Tabs count as content, so a line of tabs
    ''' is not empty. Mid past the end returns an empty string, which stops the scan, and a
    ''' non-space character leaves the default False.
    ''' </summary>
    Private Function IsEmpty(ByVal Label As String) As Boolean
        Dim i As Integer

        i = 1
        If IsNothing(Label) Then Return True
        If Label = "" Then Return True
        Do While Mid(Label, i, 1) = " "
            i += 1
        Loop
        If i > Len(Label) Then IsEmpty = True
    End Function

    ''' <summary>
    ''' Consumes the next line whatever it holds. Only a line that starts with &lt;templates&gt; and
    ''' ends with &lt;/templates&gt; is parsed, with the 11- and 12-character tags cut off, so
    ''' &lt;templates&gt;&lt;/templates&gt; passes an empty string to FromString. Otherwise Nothing
    ''' is returned.
    ''' </summary>
    Private Function ExtractTemplatesFromTextFile(ByVal File As StreamReader) As Templates
        Dim Line As String
        Dim RetVal As Templates = Nothing

        Line = File.ReadLine()
        If Right(Line, 12) = "</templates>" And Left(Line, 11) = "<templates>" Then
            RetVal = New Templates()
            Line = Mid(Line, 12)
            Line = Left(Line, Len(Line) - 12)
            RetVal.FromString(Line)
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Reads a 4.0 export, or with IgnoreLevel a plain tab-separated file with no header or
    ''' template line. Each record's new ID goes in ParentID(Level + 1), and its parent is
    ''' ParentID(Level). Slots 0 to 4 fit levels 0 to 3, and ParentID(0) stays 0, so 00Work then
    ''' 01Plans puts Plans under Work.
    ''' </summary>
    Private Function Import40Format(ByVal FileName As String, ByVal fDB As FilerDatabase, ByVal UndoID As Integer, Optional ByVal IgnoreLevel As Boolean = False, _
                        Optional ByVal KeepTemplates As Boolean = False, Optional ByVal ProgressCaption As String = "Importing...", Optional ByVal ProgressEndCaption As String = "Import Complete.", _
                        Optional ByVal MergeList As DataTable = Nothing, Optional ByVal RestoreIDs As Boolean = False) As Boolean
        Dim ErrInfo As String
        Dim m30ImportData As ImportData
        Dim TextLine As String
        Dim mFile As StreamReader
        Dim ParentID(4) As Integer
        Dim RetVal As Boolean
        Dim MaxReached As Boolean
        Dim MaxWarningDisplayed As Boolean = True
        Dim ErrInfoFile As System.IO.FileInfo

        ErrInfo = ""
        mFile = New System.IO.StreamReader(FileName)
        RetVal = False
        MaxReached = False
        ' Each run starts a fresh Import Error Log.txt beside the database; if the old log cannot
        ' be deleted, the import returns False before any article is added.
        ErrInfoFile = New FileInfo(fDB.FileInfo.Folder + "\Import Error Log.txt")
        If ErrInfoFile.Exists Then
            Try
                Kill(fDB.FileInfo.Folder + "\Import Error Log.txt")
            Catch ex As Exception
                MsgBox("Could not delete existing error log 'Import Error Log.txt': " & ex.Message)
                Return False
            End Try
        End If
        mImportErrLog = New System.IO.StreamWriter(fDB.FileInfo.Folder + "\Import Error Log.txt")
        If Not IsNothing(mFile) Then
            ' An export's first line is its format header and is discarded; a plain file has none.
            If Not IgnoreLevel Then TextLine = mFile.ReadLine()
            frmMain.Cursor = Cursors.WaitCursor
            fDB.BeginTransaction()
            '
            ' Import templates, if any exist
            '
            Dim Templates As Templates
            ' A plain tab-separated file has no template line.
            If Not IgnoreLevel Then Templates = ExtractTemplatesFromTextFile(mFile)
            If Not IsNothing(Templates) Then
                ' Unless KeepTemplates is set, the file's templates replace all local templates
                ' instead of adding to them.
                If Not KeepTemplates Then
                    Dim OldTemplates As New Templates()
                    fDB.GetAllTemplates(OldTemplates, Templates.TemplateLocations.LocalDB, ErrInfo)
                    For i As Integer = 0 To OldTemplates.Count - 1
                        fDB.DeleteTemplate(OldTemplates(i).TemplateName, Templates.TemplateLocations.LocalDB, UndoID, ErrInfo)
                    Next
                End If
                For i As Integer = 0 To Templates.Count - 1
                    fDB.AddTemplate(Templates(i), Templates.TemplateLocations.LocalDB, UndoID, ErrInfo)
                Next
            End If
            ' The progress range grows in steps of 1000: when Position reaches 1000 the bar
            ' restarts with maximum 2000. Position counts every line read, empty ones included.
            Dim Value As Integer = 1000
            Dim Position As Integer = 0
            GlobalVars.StartProgress(ProgressCaption, Value)
            While Not mFile.EndOfStream
                If Position = Value Then
                    Value += 1000
                    GlobalVars.StartProgress(ProgressCaption, Value)
                End If
                GlobalVars.UpdateProgress(Position)
                Position += 1


                TextLine = mFile.ReadLine()
                If Not IsEmpty(TextLine) Then
                    m30ImportData = Extract40ImportData(TextLine, IgnoreLevel)
                    With m30ImportData
                        If .Label.Length > 99 Then
                            mImportErrLog.WriteLine("Truncate Label (label exceeds 99 characters): " + .Label)
                            .Label = .Label.Substring(0, 99)
                        End If
                        ' With RestoreIDs, the ID from the file is handed to AddArticle in place
                        ' of -1.
                        If RestoreIDs Then
                            If m30ImportData.Label <> "" Then
                                ParentID(.Level + 1) = fDB.AddArticle(.ID, .Label, ParentID(.Level), .Contents, .Template, .TemplateForChildren, .DateCreated, .DateEdited, UndoID, MaxReached, ErrInfo)
                            End If
                        Else
                            If m30ImportData.Label <> "" Then
                                ParentID(.Level + 1) = fDB.AddArticle(-1, .Label, ParentID(.Level), .Contents, .Template, .TemplateForChildren, .DateCreated, .DateEdited, UndoID, MaxReached, ErrInfo)
                            End If
                        End If
                        ' Adds one row per non-empty line: the ID from the file and the value now
                        ' held in ParentID(Level + 1).
                        If Not IsNothing(MergeList) Then
                            Dim values(1) As Object
                            values(0) = m30ImportData.ID
                            values(1) = ParentID(.Level + 1)
                            MergeList.Rows.Add(values)
                        End If
                        If MaxReached And MaxWarningDisplayed = True Then
                            MaxWarningDisplayed = False
                            MsgBox("NoteFiler could not import all of the records because it would have exceeded the article limit of the Lite Edition of the program." & vbNewLine & vbNewLine & _
                                   "Importing stopped after the " & 50 & " article limit was reached.")
                        End If
                    End With
                    m30ImportData = Nothing
                End If
            End While
            GlobalVars.EndProgress()
        End If
        ' Commits, resets status and cursor, and returns True; only the error-log deletion failure
        ' returns False.
        fDB.EndTransaction()
        frmMain.SetStatusText(ProgressEndCaption)
        frmMain.Cursor = Cursors.Default
        mFile.Close()
        mFile = Nothing
        RetVal = True

        If Not IsNothing(mImportErrLog) Then
            mImportErrLog.Close()
            mImportErrLog = Nothing
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Chooses the reader. An .mdb file, with the extension checked case-insensitively, must
    ''' contain a SKY Filer table or it is refused. A text file is routed by its first line, and any
    ''' unrecognised first line means a plain tab-separated file.
    ''' </summary>
    Public Function ImportFile(ByVal FileName As String, ByVal fDB As FilerDatabase, ByVal UndoID As Integer, ByVal DeleteAll As Boolean, _
                               Optional ByVal RestoreIDs As Boolean = False, Optional ByVal KeepTemplates As Boolean = False, _
                               Optional ByVal ProgressCaption As String = "Importing...", Optional ByVal ProgressEndCaption As String = "Import Complete.", _
                               Optional ByVal MergeList As DataTable = Nothing) As Boolean
        Dim i As Integer
        Dim ParentID(3) As Integer
        Dim FirstLine As String = ""
        Dim mFile As StreamReader
        Dim BDBCheck As FileInfo
        Dim IsFiler21DB As Boolean = False
        Dim ErrInfo As String = ""

        BDBCheck = New FileInfo(FileName)
        If BDBCheck.Extension.ToLower() = ".mdb" Then
            'Check to see if this is a Filer 2.1 database-
            '   If it is we will import it directly through DAO and save database opening time
            Dim DBEngine As New DBEngine
            Dim Database As Database
            If Not IsNothing(DBEngine) Then
                Database = DBEngine.OpenDatabase(FileName)
                If Not IsNothing(Database) Then
                    For i = 0 To Database.TableDefs.Count - 1
                        If Database.TableDefs.Item(i).Name = "SKY Filer" Then
                            IsFiler21DB = True
                            Exit For
                        End If
                    Next
                    Database.Close()
                    Database = Nothing
                Else
                    MsgBox("NoteFiler was unable to open the Filer 2.1 database because of the following the DAO database engine could be created.")
                    Return False
                End If
                DBEngine = Nothing
                If Not IsFiler21DB Then
                    MsgBox("ERROR: The selected file is not recognizable as a Filer 2.1 database. The file cannot be imported.")
                    Return False
                End If
            End If
        End If

        For i = 0 To 3
            ParentID(i) = 0
        Next

        ' DeleteAll runs only after the .mdb checks, so a rejected database leaves the current
        ' articles untouched; it applies to every format.
        If DeleteAll Then
            fDB.DeleteAll(UndoID, ErrInfo)
        End If
        ' Only this path returns its reader's result; the text paths return True whatever the
        ' reader returns.
        If IsFiler21DB Then
            If Import21Format(FileName, fDB, UndoID) Then
                Return True
            Else
                Return False
            End If
        End If

        ' Only the first line is read here; each reader reopens the file itself.
        mFile = IO.File.OpenText(FileName)
        If Not IsNothing(mFile) Then
            FirstLine = mFile.ReadLine()
            mFile.Close()
            mFile = Nothing
        End If

        If FirstLine = "NoteFiler 3.0 Export" Then
            Import30Format(FileName, fDB, UndoID)
        ElseIf FirstLine = "NoteFiler 4.0 Export" Then
            Import40Format(FileName, fDB, UndoID, False, KeepTemplates, ProgressCaption, ProgressEndCaption, MergeList, RestoreIDs)
        Else
            ' RestoreIDs, KeepTemplates, MergeList and the captions reach the reader only for 4.0
            ' exports; 3.0 and plain files get defaults.
            Import40Format(FileName, fDB, UndoID, True)
        End If
        ImportFile = True
    End Function

End Module
