''' <summary>
''' Keeps a persistent undo/redo history in the Undo table of the SQLite database behind a
''' FilerDatabase, and replays it against that FilerDatabase. Callers get a group ID from GetUndoID,
''' build an UndoData with one of the New or Create factory methods, and store it with
''' AddUndoRecord; rows that share an UndoID form one user action. Undo takes the highest group not
''' yet undone, reverts its rows newest-first inside one transaction using the Old values, and flags
''' the group IsRedo = 1. Redo takes the lowest flagged group, reapplies its rows oldest-first with
''' the new values, and clears the flag again. Initialize must run first, because every query goes
''' through mDB, and it starts the history empty.
''' </summary>
Public Class Undo
    ''' <summary>
    ''' The values are stored as integers in the UndoType column and inside the serialized UndoData
    ''' text. Reordering or inserting members would change how rows already in the table are
    ''' dispatched.
    ''' </summary>
    Public Enum UndoRecordType
        AddArticle = 0
        DeleteArticle
        EditLabel
        EditContents
        EditParentID
        EditAttachedTemplate
        EditTemplateForChildren
        EditReportSettings
        AddTemplate
        DeleteTemplate
        EditTemplate
    End Enum

    ''' <summary>
    ''' One recorded change. Fields without the Old prefix hold the state after the change, which
    ''' Redo reapplies; the Old fields hold the state before it, which Undo restores. Each factory
    ''' fills only the fields its kind of change needs, and the rest keep the defaults of -1 or an
    ''' empty string.
    ''' </summary>
    Public Class UndoData
        Public UndoType As UndoRecordType
        Public ArticleID As Integer = -1
        Public ParentID As Integer = -1
        Public Label As String = ""
        Public Contents As String = ""
        Public TemplateName As String = ""
        Public TemplateForChildren As String = ""
        Public ReportSettings As String = ""
        ''' <summary>
        ''' Item ID that the article-delete undo handler and both template-delete handlers pass to
        ''' frmMain.ShowItemGivenID when they run for the last row of a group.
        ''' </summary>
        Public SelectedItem As Integer = -1
        Public DateCreated As String = ""
        Public DateEdited As String = ""
        Public TemplateAsString As String = ""
        Public TemplateLocation As Templates.TemplateLocations = Templates.TemplateLocations.LocalDB
        ' "old" data applies to undo/redo
        Public OldArticleID As Integer = -1
        Public OldLabel As String = ""
        Public OldContents As String = ""
        Public OldTemplateName As String = ""
        Public OldTemplateForChildren As String = ""
        Public OldParentID As Integer = -1
        Public OldReportSettings As String = ""
        Public OldDateCreated As String = ""
        Public OldDateEdited As String = ""
        Public OldTemplateAsString As String = ""

        ''' <summary>
        ''' Writes one "[Name]=value" line per field, each ending in vbCrLf, in the format
        ''' FromString parses. Contents, ReportSettings and their Old counterparts go through
        ''' ConvertCRLFs so their own line breaks can't be taken for field separators. Enum fields
        ''' are written as their integer values, and ArticleID is written under the name [ObjectID].
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Buffer As String = ""

            Buffer &= "[UndoType]=" & UndoType & vbCrLf
            Buffer &= "[ObjectID]=" & ArticleID & vbCrLf
            Buffer &= "[ParentID]=" & ParentID & vbCrLf
            Buffer &= "[Label]=" & Label & vbCrLf
            ' Appending an empty string turns a Nothing value into an empty string before it
            ' reaches ConvertCRLFs.
            Buffer &= "[Contents]=" & ConvertCRLFs(Contents & "") & vbCrLf
            Buffer &= "[TemplateName]=" & TemplateName & vbCrLf
            Buffer &= "[TemplateForChildren]=" & TemplateForChildren & vbCrLf
            Buffer &= "[ReportSettings]=" & ConvertCRLFs(ReportSettings) & vbCrLf
            Buffer &= "[SelectedItem]=" & SelectedItem & vbCrLf
            Buffer &= "[DateCreated]=" & DateCreated & vbCrLf
            Buffer &= "[DateEdited]=" & DateEdited & vbCrLf
            Buffer &= "[TemplateAsString]=" & TemplateAsString & vbCrLf
            Buffer &= "[TemplateLocation]=" & TemplateLocation & vbCrLf
            Buffer &= "[OldLabel]=" & OldLabel & vbCrLf
            Buffer &= "[OldContents]=" & ConvertCRLFs(OldContents) & vbCrLf
            Buffer &= "[OldTemplateName]=" & OldTemplateName & vbCrLf
            Buffer &= "[OldTemplateForChildren]=" & OldTemplateForChildren & vbCrLf
            Buffer &= "[OldParentID]=" & OldParentID & vbCrLf
            Buffer &= "[OldReportSettings]=" & ConvertCRLFs(OldReportSettings) & vbCrLf
            Buffer &= "[OldDateCreated]=" & OldDateCreated & vbCrLf
            Buffer &= "[OldDateEdited]=" & OldDateEdited & vbCrLf
            Buffer &= "[OldTemplateAsString]=" & OldTemplateAsString & vbCrLf

            Return Buffer
        End Function

        ''' <summary>
        ''' Parses text produced by ToString and assigns each recognised field. Unknown names are
        ''' ignored, and fields absent from the text keep their current values, so the callers
        ''' always use a freshly created UndoData.
        ''' </summary>
        Public Sub FromString(ByVal UndoDataString As String)
            Dim Temp() As String = Split(UndoDataString, vbCrLf)
            Dim AttributeName As String
            Dim AttributeValue As String
            Dim SepPosn As Integer

            For I As Integer = 0 To Temp.GetUpperBound(0)
                ' The split happens at the first "=", so a value may itself contain "=" while a
                ' name may not.
                SepPosn = Temp(I).IndexOf("=")
                ' SepPosn must be at least 1. Blank lines, including the empty element left by the
                ' trailing vbCrLf, and lines starting with "=" get an empty name that matches no
                ' case below.
                If SepPosn > 0 Then
                    AttributeName = Temp(I).Substring(0, SepPosn)
                    AttributeValue = Temp(I).Substring(SepPosn + 1)
                Else
                    AttributeName = ""
                    AttributeValue = ""
                End If
                Select Case AttributeName
                    Case "[UndoType]"
                        ' CInt throws on a non-numeric value, which ends parsing at this line so
                        ' that later fields keep their defaults.
                        UndoType = CInt(AttributeValue)
                    Case "[ObjectID]"
                        ArticleID = CInt(AttributeValue)
                    Case "[ParentID]"
                        ParentID = CInt(AttributeValue)
                    Case "[Label]"
                        Label = AttributeValue
                    Case "[Contents]"
                        ' RestoreCRLFs undoes the ConvertCRLFs applied by ToString, giving back
                        ' the original multi-line text.
                        Contents = RestoreCRLFs(AttributeValue)
                    Case "[TemplateName]"
                        TemplateName = AttributeValue
                    Case "[TemplateForChildren]"
                        TemplateForChildren = AttributeValue
                    Case "[ReportSettings]"
                        ReportSettings = RestoreCRLFs(AttributeValue)
                    Case "[SelectedItem]"
                        SelectedItem = CInt(AttributeValue)
                    Case "[DateCreated]"
                        DateCreated = AttributeValue
                    Case "[DateEdited]"
                        DateEdited = AttributeValue
                    Case "[TemplateAsString]"
                        TemplateAsString = AttributeValue
                    Case "[TemplateLocation]"
                        TemplateLocation = CInt(AttributeValue)
                    Case "[OldParentID]"
                        OldParentID = CInt(AttributeValue)
                    Case "[OldLabel]"
                        OldLabel = AttributeValue
                    Case "[OldContents]"
                        OldContents = RestoreCRLFs(AttributeValue)
                    Case "[OldTemplateName]"
                        OldTemplateName = AttributeValue
                    Case "[OldTemplateForChildren]"
                        OldTemplateForChildren = AttributeValue
                    Case "[OldReportSettings]"
                        OldReportSettings = RestoreCRLFs(AttributeValue)
                    Case "[OldDateCreated]"
                        OldDateCreated = AttributeValue
                    Case "[OldDateEdited]"
                        OldDateEdited = AttributeValue
                    Case "[OldTemplateAsString]"
                        OldTemplateAsString = AttributeValue
                End Select
            Next I
        End Sub
    End Class

    ''' <summary>
    ''' Connection taken from the FilerDatabase in Initialize; it stays Nothing until then.
    ''' </summary>
    Private mDB As SQLite = Nothing
    ''' <summary>
    ''' Receives every article, template and configuration change during replay, and provides the
    ''' transaction wrapped around Undo and Redo.
    ''' </summary>
    Private mFilerDB As FilerDatabase
    ''' <summary>
    ''' True while Undo or Redo is running; Undoing() exposes it.
    ''' </summary>
    Private mUndoing As Boolean = False
    ''' <summary>
    ''' Set only while Redo loops over its rows, so that AddUndoRecord keeps the redo history during
    ''' that time.
    ''' </summary>
    Private mRedoing As Boolean = False
    ''' <summary>
    ''' Description copied into every row that AddUndoRecord inserts; GetUndoID sets it.
    ''' </summary>
    Private mUndoDescription As String = ""

    Private Function UndoRecordsExist() As Boolean
        Dim ErrStr As String = ""
        Dim UndoRS As System.Data.DataTable
        Dim bUndoRecordsExist As Boolean = False

        ' Checks for at least one row not yet flagged for redo.
        UndoRS = mDB.Execute("SELECT RowID FROM Undo WHERE (RowID >= 0) AND (IsRedo = 0)", ErrStr)
        If Not IsNothing(UndoRS) Then
            If UndoRS.Rows.Count > 0 Then bUndoRecordsExist = True
            With UndoRS
                .Dispose()
            End With
            UndoRS = Nothing
        End If

        Return bUndoRecordsExist
    End Function

    Private Function RedoRecordsExist() As Boolean
        Dim ErrStr As String = ""
        Dim RedoRS As System.Data.DataTable
        Dim bRedoRecordsExist As Boolean = False

        ' LIMIT 1 is enough because only the existence of a flagged row matters.
        RedoRS = mDB.Execute("SELECT RowID FROM Undo WHERE IsRedo = 1 LIMIT 1", ErrStr)
        If Not IsNothing(RedoRS) Then
            If RedoRS.Rows.Count > 0 Then bRedoRecordsExist = True
            With RedoRS
                .Dispose()
            End With
            RedoRS = Nothing
        End If

        Return bRedoRecordsExist
    End Function

    ''' <summary>
    ''' Flags or unflags every row of group UndoID at once, which moves the whole group between the
    ''' undo side and the redo side. Success is judged only by ErrStr staying empty, so a group with
    ''' no rows still returns True.
    ''' </summary>
    Private Function UpdateRedoFlag(ByVal UndoID As Integer, ByVal IsRedo As Boolean) As Boolean
        Dim ErrStr As String = ""

        If IsRedo Then
            mDB.ExecuteNonQuery("UPDATE Undo SET IsRedo = 1 WHERE UndoID=" & UndoID, ErrStr)
        Else
            mDB.ExecuteNonQuery("UPDATE Undo SET IsRedo = 0 WHERE UndoID=" & UndoID, ErrStr)
        End If
        If ErrStr = "" Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Removes every row of the group, not a single row.
    ''' </summary>
    Private Function DeleteUndoRecord(ByVal UndoID As Integer) As Boolean
        Dim ErrStr As String = ""

        mDB.ExecuteNonQuery("DELETE FROM Undo WHERE UndoID=" & UndoID, ErrStr)
        If ErrStr = "" Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Remembers the description for the AddUndoRecord calls that follow and returns one more than
    ''' the highest UndoID on the undo side. Example: groups 3 and 4 exist and 4 has been undone, so
    ''' NextUndoID gives 3 and the new ID is 4; AddUndoRecord then deletes the redo rows, removing
    ''' the old group 4 before the new rows are inserted. With no undo rows or no database,
    ''' NextUndoID gives -1 and the ID is 0.
    ''' </summary>
    Public Function GetUndoID(ByVal UndoDescription As String) As Integer
        Dim Temp As Integer

        mUndoDescription = UndoDescription
        Temp = NextUndoID()
        Return Temp + 1
    End Function

    ''' <summary>
    ''' Returns the highest UndoID among rows not flagged for redo, which is the most recent action
    ''' that can still be undone. Negative IDs are excluded. Returns -1 when there is no such row,
    ''' when mDB isn't set, or when the query throws.
    ''' </summary>
    Private Function NextUndoID() As Integer
        Dim ErrStr As String = ""
        Dim NextID As Integer = -1
        Dim UndoRS As System.Data.DataTable

        Try
            If Not mDB Is Nothing Then
                UndoRS = mDB.Execute("SELECT UndoID FROM [Undo] WHERE (UndoID >= 0) AND (IsRedo = 0) ORDER BY UndoID DESC LIMIT 1", ErrStr)
                If Not IsNothing(UndoRS) Then
                    If UndoRS.Rows.Count > 0 Then NextID = UndoRS.Rows(0).Item(0)
                    With UndoRS
                        .Dispose()
                    End With
                    UndoRS = Nothing
                End If
            End If
        Catch ex As Exception
            Return -1
        End Try

        Return NextID
    End Function

    ''' <summary>
    ''' Returns the lowest UndoID flagged for redo. Undo always takes the highest unflagged group,
    ''' so flagged groups accumulate from the top down, and the lowest of them is the one undone
    ''' most recently. Example: undoing groups 5 and then 4 leaves both flagged, and this returns 4.
    ''' Returns -1 when nothing is flagged or the query throws.
    ''' </summary>
    Private Function NextRedoID() As Integer
        Dim ErrStr As String = ""
        Dim NextID As Integer = -1
        Dim UndoRS As System.Data.DataTable

        Try
            UndoRS = mDB.Execute("SELECT UndoID FROM [Undo] WHERE (UndoID >= 0) AND (IsRedo = 1) ORDER BY UndoID ASC LIMIT 1", ErrStr)
            If Not IsNothing(UndoRS) Then
                If UndoRS.Rows.Count > 0 Then NextID = UndoRS.Rows(0).Item(0)
                With UndoRS
                    .Dispose()
                End With
                UndoRS = Nothing
            End If
        Catch ex As Exception
        End Try

        Return NextID
    End Function

    ''' <summary>
    ''' Empties both histories and disables the undo/redo menu items and toolbar buttons directly,
    ''' instead of recomputing their state through the menu update routines.
    ''' </summary>
    Public Sub Clear()
        Dim ErrStr As String = ""

        ClearRedo(ErrStr)
        ClearUndo(ErrStr)
        With frmMain
            .miUndo.Text = "Can't Undo"
            .miUndo.Enabled = False
            .miRedo.Text = "Can't Redo"
            .miRedo.Enabled = False
            .tbUndo.Enabled = False
            .tbRedo.Enabled = False
        End With
    End Sub

    ''' <summary>
    ''' Deletes every row, undo and redo alike. Returns False when mDB isn't set or the delete
    ''' reports an error. ErrStr is passed by value, so the error text stays local and only the
    ''' Boolean reaches the caller.
    ''' </summary>
    Private Function ClearUndo(ByVal ErrStr As String) As Boolean
        ErrStr = ""
        If Not mDB Is Nothing Then
            mDB.Execute("DELETE FROM Undo", ErrStr)
            If ErrStr = "" Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Deletes only the groups flagged for redo. AddUndoRecord calls it so that a new action
    ''' discards history that could otherwise be redone. It returns False when mDB isn't set or the
    ''' delete reports an error.
    ''' </summary>
    Private Function ClearRedo(ByVal ErrStr As String) As Boolean
        ErrStr = ""
        If Not mDB Is Nothing Then
            mDB.ExecuteNonQuery("DELETE FROM Undo WHERE IsRedo=1", ErrStr)
            If ErrStr = "" Then
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Captures the name, full serialized text and storage location of a template that was added.
    ''' ArticleID and the other article fields keep their defaults.
    ''' </summary>
    Public Function NewAddTemplateUndoData(ByVal TemplateName As String, _
                    ByVal TemplateAsString As String, _
                    ByVal TemplateLocation As Templates.TemplateLocations) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.AddArticle
                .TemplateName = TemplateName
                .TemplateAsString = TemplateAsString
                .TemplateLocation = TemplateLocation
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Same fields as NewAddTemplateUndoData, for a template that was deleted. TemplateAsString
    ''' holds everything needed to rebuild the template with Templates.Template.
    ''' </summary>
    Public Function NewDeleteTemplateUndoData(ByVal TemplateName As String, _
                    ByVal TemplateAsString As String, _
                    ByVal TemplateLocation As Templates.TemplateLocations) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.DeleteArticle
                .TemplateName = TemplateName
                .TemplateAsString = TemplateAsString
                .TemplateLocation = TemplateLocation
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Records both versions of an edited template. The template-edit undo handler rebuilds from
    ''' OldTemplateAsString and the redo handler from TemplateAsString, and both write to the
    ''' template named TemplateName, which here is the name after the edit.
    ''' </summary>
    Public Function NewUpdateTemplateUndoData(ByVal OldTemplateName As String, _
            ByVal OldTemplateAsString As String, _
            ByVal NewTemplateName As String, _
            ByVal NewTemplateAsString As String, _
            ByVal TemplateLocation As Templates.TemplateLocations) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditLabel
                .TemplateName = NewTemplateName
                .TemplateAsString = NewTemplateAsString
                .TemplateLocation = TemplateLocation
                .OldTemplateName = OldTemplateName
                .OldTemplateAsString = OldTemplateAsString
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Full snapshot of a newly added article. After an undo has deleted the article, the redo
    ''' handler passes these values back to AddArticle with the same ArticleID. SelectedItem is
    ''' stored too, though only the delete handlers read it.
    ''' </summary>
    Public Function CreateAddObjectUndoData(ByVal ArticleID As Integer, _
            ByVal ParentID As Integer, _
            ByVal Label As String, _
            ByVal Contents As String, _
            ByVal TemplateName As String, _
            ByVal TemplateForChildren As String, _
            ByVal DateCreated As String, _
            ByVal DateEdited As String, _
            ByVal SelectedItem As Integer) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.AddArticle
                .ArticleID = ArticleID
                .ParentID = ParentID
                .Label = Label
                .Contents = Contents
                .TemplateName = TemplateName
                .TemplateForChildren = TemplateForChildren
                .DateCreated = DateCreated
                .DateEdited = DateEdited
                .SelectedItem = SelectedItem
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Full snapshot of an article taken before its deletion. The undo handler passes these values
    ''' back to AddArticle, and on the last row of the group it shows SelectedItem.
    ''' </summary>
    Public Function CreateDeleteObjectUndoData(ByVal ArticleID As Integer, _
            ByVal ParentID As Integer, _
            ByVal Label As String, _
            ByVal Contents As String, _
            ByVal TemplateName As String, _
            ByVal TemplateForChildren As String, _
            ByVal DateCreated As String, _
            ByVal DateEdited As String, _
            ByVal SelectedItem As Integer) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.DeleteArticle
                .ArticleID = ArticleID
                .ParentID = ParentID
                .Label = Label
                .Contents = Contents
                .TemplateName = TemplateName
                .TemplateForChildren = TemplateForChildren
                .DateCreated = DateCreated
                .DateEdited = DateEdited
                .SelectedItem = SelectedItem
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Keeps the label and the edit date from both before and after the change, so undo restores
    ''' the old edit date together with the old label, and redo restores the new date with the new
    ''' label.
    ''' </summary>
    Public Function CreateChangeLabelUndoData(ByVal ArticleID As Integer, _
            ByVal NewLabel As String, _
            ByVal OldLabel As String, _
            ByVal DateEdited As String, _
            ByVal OldDateEdited As String) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditLabel
                .ArticleID = ArticleID
                .Label = NewLabel
                .OldLabel = OldLabel
                .DateEdited = DateEdited
                .OldDateEdited = OldDateEdited
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Keeps contents and edit dates from both before and after the change. Contents can span
    ''' several lines; ToString escapes them so that the record still parses.
    ''' </summary>
    Public Function CreateChangeContentsUndoData(ByVal ArticleID As Integer, _
                ByVal NewContents As String, _
                ByVal OldContents As String, _
                ByVal DateEdited As String, _
                ByVal OldDateEdited As String) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditContents
                .ArticleID = ArticleID
                .Contents = NewContents
                .OldContents = OldContents
                .DateEdited = DateEdited
                .OldDateEdited = OldDateEdited
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Keeps both parent IDs, so undo moves the article back under OldParentID and redo moves it
    ''' under ParentID again.
    ''' </summary>
    Public Function CreateChangeParentIDUndoData(ByVal ArticleID As Integer, _
                ByVal ParentID As Integer, _
                ByVal OldParentID As Integer) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditParentID
                .ArticleID = ArticleID
                .ParentID = ParentID
                .OldParentID = OldParentID
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Keeps the article's attached template name from before and after the change.
    ''' </summary>
    Public Function CreateChangeTemplateNameUndoData(ByVal ArticleID As Integer, _
                ByVal TemplateName As String, _
                ByVal OldTemplateName As String) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditAttachedTemplate
                .ArticleID = ArticleID
                .TemplateName = TemplateName
                .OldTemplateName = OldTemplateName
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Keeps the article's template-for-children value from before and after the change.
    ''' </summary>
    Public Function CreateChangeTemplateForChildrenUndoData(ByVal ArticleID As Integer, _
                    ByVal TemplateForChildren As String, _
                    ByVal OldTemplateForChildren As String) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditTemplateForChildren
                .ArticleID = ArticleID
                .TemplateForChildren = TemplateForChildren
                .OldTemplateForChildren = OldTemplateForChildren
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Report settings aren't tied to an article, so ArticleID stays -1. Both values are complete
    ''' settings strings, which the handlers write to the configuration and load into goReportOpts.
    ''' </summary>
    Public Function CreateChangeReportSettingsUndoData(ByVal NewReportSettings As String, _
                    ByVal OldReportSettings As String) As UndoData
        Dim oUndoData As New UndoData

        If Not IsNothing(oUndoData) Then
            With oUndoData
                .UndoType = UndoRecordType.EditReportSettings
                .ReportSettings = NewReportSettings
                .OldReportSettings = OldReportSettings
            End With
        End If

        Return oUndoData
    End Function

    ''' <summary>
    ''' Reverts the most recent undoable group. Its rows are read newest RowID first, so changes
    ''' recorded together are reversed in the opposite order of recording: for an article added and
    ''' then relabelled, the label is restored first and the article deleted last. Only the last row
    ''' passes Show = True, so the view is refreshed once, after the final change. The group is then
    ''' flagged for redo and the menu texts are recomputed.
    ''' </summary>
    Public Sub Undo()
        Dim rc As Integer
        Dim ErrStr As String = ""
        Dim UndoData As UndoData
        Dim UndoType As UndoRecordType
        Dim UndoRS As System.Data.DataTable
        Dim UndoDataStr As String = ""
        Dim bLastRowForUndoID As Boolean = False

        ' Any runtime error, including one raised inside a handler, continues at the next
        ' statement. A failing row therefore doesn't stop the loop, and EndTransaction is still
        ' reached.
        On Error Resume Next
        ' Undoing() reports True from here until the end of the routine, while the handlers change
        ' the database and the view.
        mUndoing = True
        If UndoRecordsExist() Then
            ' All the changes replayed for this group share one FilerDatabase transaction.
            mFilerDB.BeginTransaction()
            frmMain.SetStatusText("Undoing...")
            Dim CurrentUndo As Integer = NextUndoID()
            UndoRS = mDB.Execute("SELECT RowID, UndoID, UndoType, Description, UndoData " & _
                                "FROM Undo " & _
                                "WHERE UndoID = " & CurrentUndo & " ORDER BY RowID DESC", ErrStr)
            If Not IsNothing(UndoRS) Then
                If ErrStr = "" Then
                    If UndoRS.Rows.Count > 0 Then
                        rc = UndoRS.Rows.Count
                        If rc > 0 Then
                            For TempRowCount As Integer = 0 To rc - 1
                                ' rc counts only the rows of this group. The flag turns on for the
                                ' final row and stays on.
                                If TempRowCount = rc - 1 Then bLastRowForUndoID = True
                                With UndoRS.Rows(TempRowCount)
                                    ' The row's own UndoType column chooses the handler; the
                                    ' serialized text also contains [UndoType], but that value
                                    ' isn't used for dispatch.
                                    UndoType = CType(.Item(2), UndoRecordType)
                                    UndoDataStr = .Item(4)
                                End With
                                UndoData = New UndoData
                                UndoData.FromString(UndoDataStr)
                                Select Case UndoType
                                    Case UndoRecordType.AddArticle
                                        UndoAddNewArticle(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.DeleteArticle
                                        UndoDeleteArticle(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditLabel
                                        UndoEditLabel(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditContents
                                        UndoEditContents(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditParentID
                                        UndoEditParentID(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditAttachedTemplate
                                        UndoEditTemplateName(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditTemplateForChildren
                                        UndoEditTemplateForChildren(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditReportSettings
                                        UndoEditReportSettings(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.AddTemplate
                                        UndoNewTemplate(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.DeleteTemplate
                                        UndoDeleteTemplate(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditTemplate
                                        UndoEditTemplate(UndoData, bLastRowForUndoID)
                                End Select
                                UndoData = Nothing
                            Next
                            ' Flags the whole group, so NextUndoID now skips it and NextRedoID can
                            ' find it. Because of On Error Resume Next, this runs even when some
                            ' rows failed.
                            UpdateRedoFlag(CurrentUndo, True)
                        End If
                    End If
                End If
                With UndoRS
                    .Dispose()
                End With
                UndoRS = Nothing
            End If
            mFilerDB.EndTransaction()
            frmMain.SetStatusText("Undo complete.")
        Else
            MsgBox("There is nothing left to undo.", vbInformation, "Undo")
        End If
        ' Menu texts depend on which groups are now flagged, so they are rebuilt after the flag
        ' has changed.
        UpdateUndoMenuItem(Me)
        UpdateRedoMenuItem(Me)
        mUndoing = False
    End Sub

    ''' <summary>
    ''' Reverses an add by deleting the article. Show is passed to DeleteArticle itself instead of
    ''' being used for a ShowItemGivenID call here.
    ''' </summary>
    Private Sub UndoAddNewArticle(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""

        With UndoData
            mFilerDB.DeleteArticle(UndoData.ArticleID, -1, Show, ErrStr)
        End With
    End Sub

    ''' <summary>
    ''' Reverses a delete by adding the article back with its saved ID, label, parent, contents,
    ''' templates and dates. On the last row it then shows SelectedItem.
    ''' </summary>
    Private Sub UndoDeleteArticle(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""
        Dim Duplicate As Boolean = False

        With UndoData
            mFilerDB.AddArticle(CInt(.ArticleID), CStr(.Label), CInt(.ParentID), CStr(.Contents), _
                                CStr(.TemplateName), CStr(.TemplateForChildren), CStr(.DateCreated), CStr(.DateEdited), _
                                -1, Duplicate, ErrStr)
            If Show Then frmMain.ShowItemGivenID(.SelectedItem, False)
        End With
    End Sub

    ''' <summary>
    ''' Puts back the old label together with the old edit date.
    ''' </summary>
    Private Sub UndoEditLabel(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutLabel(UndoData.ArticleID, UndoData.OldLabel, UndoData.OldDateEdited, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Puts back the old contents and edit date. Unlike the other handlers, it passes True as the
    ''' second argument of ShowItemGivenID.
    ''' </summary>
    Private Sub UndoEditContents(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutContents(UndoData.ArticleID, UndoData.OldContents, UndoData.OldDateEdited, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, True)
        End With
    End Sub

    ''' <summary>
    ''' Moves the article back under its previous parent.
    ''' </summary>
    Private Sub UndoEditParentID(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutParentID(UndoData.ArticleID, UndoData.OldParentID, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Restores the previous attached template name.
    ''' </summary>
    Private Sub UndoEditTemplateName(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutAttachedTemplate(UndoData.ArticleID, UndoData.OldTemplateName, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Restores the previous template-for-children value.
    ''' </summary>
    Private Sub UndoEditTemplateForChildren(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutTemplateForChildren(UndoData.ArticleID, UndoData.OldTemplateForChildren, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Writes the old settings back to the configuration, then reloads them into goReportOpts so
    ''' the in-memory options match the database. Show isn't used.
    ''' </summary>
    Private Sub UndoEditReportSettings(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutConfiguration(UndoData.OldReportSettings, "", -1, ErrStr)
            goReportOpts.ReadFromString(.OldReportSettings)
        End With
    End Sub

    ''' <summary>
    ''' Reverses a template add by deleting the template by name and storage location.
    ''' </summary>
    Private Sub UndoNewTemplate(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""

        With UndoData
            mFilerDB.DeleteTemplate(.TemplateName, .TemplateLocation, -1, ErrStr)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the deleted template from its serialized text and adds it back at its recorded
    ''' location.
    ''' </summary>
    Private Sub UndoDeleteTemplate(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""
        Dim oTemplate As Templates.Template

        With UndoData
            oTemplate = New Templates.Template
            If Not IsNothing(oTemplate) Then
                oTemplate.FromString(.TemplateAsString, False)
                mFilerDB.AddTemplate(oTemplate, .TemplateLocation, -1, ErrStr)
                If Show Then frmMain.ShowItemGivenID(.SelectedItem, False)
            Else
                Throw New System.SystemException("Could not Undo DeleteTemplate: Attempt to create template object failed.")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the template from OldTemplateAsString and writes it over the template named
    ''' TemplateName.
    ''' </summary>
    Private Sub UndoEditTemplate(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""
        Dim oTemplate As Templates.Template

        With UndoData
            ErrStr = ""
            oTemplate = New Templates.Template(UndoData.OldTemplateAsString)
            If Not IsNothing(oTemplate) Then
                mFilerDB.UpdateTemplate(UndoData.TemplateName, oTemplate, -1, ErrStr)
                If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
            Else
                Throw New System.SystemException("Could not Undo in UndoUpdateTemplate: Attempt to create template object failed.")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reapplies the group that was undone most recently. Rows are read oldest RowID first, the
    ''' order they were recorded in, and each handler applies the values without the Old prefix.
    ''' mRedoing stays True during the loop, so undo records written in the meantime don't delete
    ''' the remaining redo history. The group is then unflagged, which returns it to the undo side.
    ''' </summary>
    Public Sub Redo()
        Dim ErrStr As String = ""
        Dim RowCount As Integer = 0
        Dim UndoData As UndoData
        Dim UndoType As UndoRecordType
        Dim UndoRS As System.Data.DataTable
        Dim Description As String
        Dim bLastRowForUndoID As Boolean = False

        On Error Resume Next
        ' Undoing() also reports True while a redo is running.
        mUndoing = True
        If RedoRecordsExist() Then
            mFilerDB.BeginTransaction()
            frmMain.SetStatusText("Redoing...")
            Dim CurrentUndo As Integer = NextRedoID()
            UndoRS = mDB.Execute("SELECT RowID, UndoID, UndoType, Description, UndoData " & _
                                "FROM Undo WHERE UndoID = " & CurrentUndo & " ORDER BY RowID ASC", ErrStr)
            If Not IsNothing(UndoRS) Then
                If ErrStr = "" Then
                    If UndoRS.Rows.Count > 0 Then
                        RowCount = UndoRS.Rows.Count
                        If RowCount > 0 Then
                            ' Set only after rows were found, so an empty group never changes how
                            ' AddUndoRecord behaves.
                            mRedoing = True
                            For TempRowCount As Integer = 0 To RowCount - 1
                                If TempRowCount = RowCount - 1 Then bLastRowForUndoID = True
                                UndoData = New UndoData
                                UndoData.FromString(UndoRS.Rows(TempRowCount).Item(4))
                                Description = UndoRS.Rows(TempRowCount).Item(3)
                                UndoType = UndoRS.Rows(TempRowCount).Item(2)
                                Select Case UndoType
                                    Case UndoRecordType.AddArticle
                                        RedoAddNewArticle(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.DeleteArticle
                                        RedoDeleteArticle(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditLabel
                                        RedoEditLabel(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditContents
                                        RedoEditContents(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditParentID
                                        RedoEditParentID(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditAttachedTemplate
                                        RedoEditTemplateName(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditTemplateForChildren
                                        RedoEditTemplateForChildren(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditReportSettings
                                        RedoEditReportSettings(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.AddTemplate
                                        RedoNewTemplate(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.DeleteTemplate
                                        RedoDeleteTemplate(UndoData, bLastRowForUndoID)
                                    Case UndoRecordType.EditTemplate
                                        RedoEditTemplate(UndoData, bLastRowForUndoID)
                                End Select
                                UndoData = Nothing
                            Next
                            ' Clearing the flag makes this group the highest undoable one again,
                            ' because every group above it is still flagged; the next Undo
                            ' therefore reverses it.
                            UpdateRedoFlag(CurrentUndo, False)
                            mRedoing = False
                        End If
                    End If
                End If
                With UndoRS
                    .Dispose()
                End With
                UndoRS = Nothing
            End If
            mFilerDB.EndTransaction()
            frmMain.SetStatusText("Redo complete.")
            CurrentUndo = NextRedoID()
        Else
            MsgBox("There is nothing left to redo.", MsgBoxStyle.Information, "Redo")
        End If
        mUndoing = False
        UpdateUndoMenuItem(Me)
        UpdateRedoMenuItem(Me)
    End Sub

    ''' <summary>
    ''' Recreates the article from its snapshot, passing the recorded ArticleID, and shows that ID
    ''' on the last row.
    ''' </summary>
    Private Sub RedoAddNewArticle(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""
        Dim Duplicate As Boolean = False
        Dim NewID As Integer

        With UndoData
            NewID = mFilerDB.AddArticle(CInt(.ArticleID), CStr(.Label), CInt(.ParentID), CStr(.Contents), _
                        CStr(.TemplateName), CStr(.TemplateForChildren), CStr(.DateCreated), CStr(.DateEdited), _
                        -1, Duplicate, ErrStr)
            If Show Then frmMain.ShowItemGivenID(.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Deletes the article again; Show goes to DeleteArticle.
    ''' </summary>
    Private Sub RedoDeleteArticle(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""

        With UndoData
            mFilerDB.DeleteArticle(.ArticleID, -1, Show, ErrStr)
        End With
    End Sub

    ''' <summary>
    ''' Applies the new label with the new edit date.
    ''' </summary>
    Private Sub RedoEditLabel(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutLabel(UndoData.ArticleID, UndoData.Label, UndoData.DateEdited, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Applies the new contents with the new edit date, passing True to ShowItemGivenID as the undo
    ''' counterpart does.
    ''' </summary>
    Private Sub RedoEditContents(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutContents(UndoData.ArticleID, UndoData.Contents, UndoData.DateEdited, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, True)
        End With
    End Sub

    ''' <summary>
    ''' Moves the article under its new parent again.
    ''' </summary>
    Private Sub RedoEditParentID(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutParentID(UndoData.ArticleID, UndoData.ParentID, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Reapplies the new attached template name.
    ''' </summary>
    Private Sub RedoEditTemplateName(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutAttachedTemplate(UndoData.ArticleID, UndoData.TemplateName, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Reapplies the new template-for-children value.
    ''' </summary>
    Private Sub RedoEditTemplateForChildren(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutTemplateForChildren(UndoData.ArticleID, UndoData.TemplateForChildren, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
        End With
    End Sub

    ''' <summary>
    ''' Writes the new settings to the configuration and reloads them into goReportOpts. Show isn't
    ''' used.
    ''' </summary>
    Private Sub RedoEditReportSettings(ByVal UndoData As UndoData, ByVal Show As Boolean)
        With UndoData
            Dim ErrStr As String = ""

            mFilerDB.PutConfiguration(UndoData.ReportSettings, "", -1, ErrStr)
            goReportOpts.ReadFromString(.ReportSettings)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the template from TemplateAsString, adds it at the recorded location, then clears
    ''' the local Template object. Show isn't used, so no item is shown afterwards.
    ''' </summary>
    Private Sub RedoNewTemplate(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""
        Dim oTemplate As Templates.Template

        With UndoData
            oTemplate = New Templates.Template(UndoData.TemplateAsString)
            mFilerDB.AddTemplate(oTemplate, UndoData.TemplateLocation, -1, ErrStr)
            oTemplate.Clear()
            oTemplate = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Deletes the template again and, on the last row, shows SelectedItem.
    ''' </summary>
    Private Sub RedoDeleteTemplate(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""

        With UndoData
            mFilerDB.DeleteTemplate(.TemplateName, .TemplateLocation, -1, ErrStr)
            If Show Then frmMain.ShowItemGivenID(.SelectedItem, False)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the template from TemplateAsString, the edited version, and writes it over the
    ''' template named TemplateName.
    ''' </summary>
    Private Sub RedoEditTemplate(ByVal UndoData As UndoData, ByVal Show As Boolean)
        Dim ErrStr As String = ""
        Dim oTemplate As Templates.Template

        With UndoData
            ErrStr = ""
            oTemplate = New Templates.Template(UndoData.TemplateAsString)
            If Not IsNothing(oTemplate) Then
                mFilerDB.UpdateTemplate(UndoData.TemplateName, oTemplate, -1, ErrStr)
                If Show Then frmMain.ShowItemGivenID(UndoData.ArticleID, False)
            Else
                Throw New System.SystemException("Could not Redo in RedoUpdateTemplate: Attempt to create template object failed.")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Must be called before any other member. It binds the FilerDatabase and its connection, then
    ''' deletes every existing row, so each session starts with an empty history. Returns False when
    ''' that delete fails. ErrStr is reset here, but ClearUndo receives only a copy of it, so it
    ''' comes back empty either way.
    ''' </summary>
    Public Function Initialize(ByVal fDB As FilerDatabase, ByRef ErrStr As String) As Boolean
        ErrStr = ""
        mFilerDB = fDB
        mDB = mFilerDB.DB
        If ClearUndo(ErrStr) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' True while Undo or Redo is replaying; the flag is reset at the end of either routine.
    ''' </summary>
    Public Function Undoing() As Boolean
        Return mUndoing
    End Function

    ''' <summary>
    ''' Inserts one row for group UndoID, with IsRedo = 0, the description from the latest GetUndoID
    ''' call, and the UndoData text produced by ToString. To make one action undoable as a unit,
    ''' call it once per change with the same UndoID. Outside a redo, the redo history is deleted
    ''' first. Returns True only when the insert reports no error; an UndoData of Nothing sets
    ''' ErrStr and returns False.
    ''' </summary>
    Public Function AddUndoRecord(ByVal UndoID As Integer, _
        ByVal Type As UndoRecordType, _
        ByVal UndoData As UndoData, _
        ByRef ErrStr As String) As Boolean
        Dim RecordString As String = ""
        Dim AddRecordOK As Boolean = False

        If Not IsNothing(UndoData) Then
            ErrStr = ""
            If Not mRedoing Then ClearRedo(ErrStr)
            If ErrStr = "" Then
                Try
                    ' The description and the serialized data go through EscapedQuotedString.
                    ' UndoID and Type are numbers and are concatenated as they are.
                    RecordString = UndoID & "," & _
                                Type & "," & _
                                mDB.EscapedQuotedString(mUndoDescription) & "," & _
                                mDB.EscapedQuotedString(UndoData.ToString) & _
                                ",0"
                    mDB.ExecuteNonQuery("INSERT INTO [Undo] (UndoID, UndoType, Description, UndoData, IsRedo) " & _
                            "VALUES (" & RecordString & ")", ErrStr)

                    If ErrStr = "" Then
                        ' Menus are refreshed after each successful insert, so their text names
                        ' the latest action.
                        UpdateUndoMenuItem(Me)
                        UpdateRedoMenuItem(Me)
                        AddRecordOK = True
                    End If
                Catch ex As Exception
                    MsgBox("An unexpected error occured: " & ex.Message & vbCrLf & vbCrLf & _
                            "The Undo record could not be added")
                End Try
            End If
        Else
            ErrStr = "Cannot add undo record because UndoData was null."
        End If

        Return AddRecordOK
    End Function

    ''' <summary>
    ''' Builds the Redo menu text. When the contents text box has focus and can redo by itself, its
    ''' own edit takes precedence. Otherwise the description of the first row of the next redo group
    ''' is used. Example: a group recorded as "Delete" gives "Redo Delete", and no flagged group
    ''' gives "Can't Redo".
    ''' </summary>
    Public Function NextRedoActionDescription() As String
        Dim UndoRS As System.Data.DataTable
        Dim RedoID As Integer = NextRedoID()
        Dim ErrStr As String = ""
        Dim RedoDescr As String = "Can't Redo"

        If gFocusItem = GlobalVars.FocusItem.Contents _
            AndAlso frmMain.txtContents.CanRedo Then
            RedoDescr = "Redo edit text"
        ElseIf Not RedoID = -1 Then
            UndoRS = mDB.Execute("SELECT Description FROM Undo WHERE UndoID = " _
                    & RedoID & _
                    " ORDER BY RowID ASC LIMIT 1", ErrStr)
            If Not IsNothing(UndoRS) Then
                If ErrStr = "" AndAlso UndoRS.Rows.Count > 0 Then
                    RedoDescr = "Redo " & UndoRS.Rows(0).Item(0)
                End If
                With UndoRS
                    .Dispose()
                End With
                UndoRS = Nothing
            End If
        End If

        Return RedoDescr
    End Function

    ''' <summary>
    ''' Builds the Undo menu text in the same way, from the last row, the highest RowID, of the
    ''' highest undoable group. Example: a group recorded as "Edit label" gives "Undo Edit label";
    ''' when the contents text box has focus and can undo, the result is "Undo edit text".
    ''' </summary>
    Public Function NextUndoActionDescription() As String
        Dim UndoRS As System.Data.DataTable
        Dim UndoID As Integer = NextUndoID()
        Dim ErrStr As String = ""
        Dim UndoDescr As String = "Can't Undo"

        If gFocusItem = GlobalVars.FocusItem.Contents _
            AndAlso frmMain.txtContents.CanUndo Then
            UndoDescr = "Undo edit text"
        ElseIf Not UndoID = -1 Then
            UndoRS = mDB.Execute("SELECT Description FROM Undo WHERE UndoID = " _
                    & UndoID & _
                    " ORDER BY RowID DESC LIMIT 1", ErrStr)
            If Not IsNothing(UndoRS) Then
                If ErrStr = "" AndAlso UndoRS.Rows.Count > 0 Then
                    UndoDescr = "Undo " & UndoRS.Rows(0).Item(0)
                End If
                With UndoRS
                    .Dispose()
                End With
                UndoRS = Nothing
            End If
        End If

        Return UndoDescr
    End Function

End Class
