''' <summary>
''' Two template helpers. The first picks a template name that does not clash with the local and
''' global templates by adding a copy suffix. The second rewrites the stored contents of every
''' templated record so that fields whose template field disallows styled text use the report's
''' default contents font. Those writes share one undo ID, and the record open in the editor is
''' reloaded and saved afterwards.
''' </summary>
Module TemplateSubs
  Public Function CheckForDuplicateTemplateName(ByVal TemplateName As String) As String
    Dim TName As String = GlobalVars.RemoveCopyFromLabel(TemplateName)
    Dim MaxCopyNumber% = 0
    Dim Duplicate As Boolean = False
    Dim t As Templates = GlobalVars.GetLocalAndGlobalTemplates(frmMain.fDB, False, True, False)
    If Not IsNothing(t) Then
      For i% = 0 To t.Count - 1
        Dim template As Templates.Template = t(i)
        ' Both sides go through RemoveCopyFromLabel, so names that differ only in what it strips
        ' count as duplicates of the same base name, and each match's copy number is tracked.
        If GlobalVars.RemoveCopyFromLabel(template.TemplateName) = TName Then
          Duplicate = True
          Dim n% = GlobalVars.NextCopyNumber(template.TemplateName)
          If n > MaxCopyNumber Then MaxCopyNumber = n
        End If
        template = Nothing
      Next
    End If
    If Duplicate Then
      ' With no nonzero copy numbers the result is TName_Copy. Otherwise the highest wins: if
      ' matches give 2 and 3, the result is TName_Copy(3). A name with no match is returned
      ' exactly as passed, not stripped.
      If MaxCopyNumber = 0 Then Return TName & "_Copy"
      Return TName & "_Copy(" & MaxCopyNumber & ")"
    Else
      Return TemplateName
    End If
  End Function

  Public Sub ChangeFontForPlainTextTemplateFields(db As FilerDatabase, Optional ByVal UndoID As Integer = -1)
    Dim msg$ = ""
    Dim f As Font = _
      New Font(GlobalVars.goReportOpts.ContentsOptions.FontName, GlobalVars.goReportOpts.ContentsOptions.FontSize)
    ' All record writes below share one undo ID so they can be undone together; a caller can pass
    ' its own ID to fold this into a larger operation.
    If UndoID = -1 Then _
      UndoID = db.Undo.GetUndoID("Change Font For Plain Text Template Fields")
    If Not IsNothing(f) Then
      Dim dt As DataTable = _
        db.ExecuteQuery("SELECT ID, Edited FROM [FilerData] WHERE Template <> ''", msg)
      If Not IsNothing(dt) Then
        If dt.Rows.Count > 0 Then
          For i% = 0 To dt.Rows.Count - 1
            Dim ChangesWereMade As Boolean = False
            Dim id% = dt.Rows(i)(0)
            Dim Edited$ = dt.Rows(i)(1)
            Dim wName$ = ""
            Dim c$ = db.GetContents(id, wName)
            Dim t As Templates.Template = db.GetTemplate(wName, Templates.TemplateLocations.LocalDB, msg)
            Dim enc As New FieldEncoderAndDecoder
            enc.SplitIntoFields(c)
            For j% = 0 To enc.Count - 1
              Dim fd As FieldEncoderAndDecoder.FieldData = enc(j)
              ' Content fields are paired with template fields by position. A field that the
              ' template does not hold, or a template that is gone, is left as it is.
              If Not IsNothing(t) AndAlso Not IsNothing(t(j)) AndAlso Not t(j).AllowStyledText Then
                fd.RTF = RTF_Subs.MakeDefaultValueRTF(fd.RTF, f, False)
                ChangesWereMade = True
              End If
              fd = Nothing
            Next
            ' A record is written back only if at least one field was reformatted, and it keeps
            ' its original Edited value.
            If ChangesWereMade Then db.PutContents(id, enc.JoinFields, Edited, UndoID, msg)
            ' The record open in the editor is reloaded from frmMain.fDB and saved whether or not
            ' it changed, so the editor does not keep showing the old formatting.
            If ListboxSubs.CurrentID = id Then
              frmMain.txtContents.SetContents(frmMain.fDB.GetContents(ListboxSubs.CurrentID, wName), ListboxSubs.CurrentID, wName)
              frmMain.mContentsChanged = True
              frmMain.SaveContents()
            End If
          Next
        End If
        dt.Dispose()
        dt = Nothing
      End If
    End If
  End Sub

End Module
