''' <summary>
''' Shows the templates of a local and a global database as a list of buttons, marking global ones
''' with " (G)", and lets the user create, duplicate, rename, delete and edit them, or, in choose
''' mode, just pick one. LoadTemplates must run before the form is shown: it sets the mode, loads
''' mTemplates through GlobalVars.GetLocalAndGlobalTemplates and takes the text snapshot that
''' Changed compares against. Each handler maps the selected button text back to an entry of
''' mTemplates by removing or adding " (G)", writes through frmMain.fDB under an undo ID, and then
''' updates mTemplates and the list. In choose mode, OK, Enter or a double click records the pick in
''' ChoosenTemplate and ChoosenTemplateLocation and hides the form, so the caller reads them
''' afterwards.
''' </summary>
Public Class frmTemplateManager
    ''' <summary>
    ''' Loaded templates; after FillTemplatesListbox their order matches the button order, so a
    ''' button index is also used as an index into this collection.
    ''' </summary>
    Private mTemplates As Templates = Nothing
    ''' <summary>
    ''' -1 while the list is empty, 0 after a refill that added buttons, and the double-clicked
    ''' index after a double click.
    ''' </summary>
    Private mCurIndex As Integer = -1
    ''' <summary>
    ''' Serialized text of mTemplates taken at the last list fill; Changed compares against it.
    ''' </summary>
    Private mTemplatesAsString As String = ""
    ''' <summary>
    ''' True when the form is used only to pick a template; hides the editing buttons and makes OK,
    ''' Enter and double click record a choice.
    ''' </summary>
    Private mChooseMode As Boolean = False
    ''' <summary>
    ''' Result of choose mode, reset to empty and LocalDB each time LoadTemplates starts in choose
    ''' mode, so a cancelled pick leaves it empty.
    ''' </summary>
    Private mChoosenTemplate As String = ""
    Private mChoosenTemplateLocation As Templates.TemplateLocations = Templates.TemplateLocations.LocalDB
    ''' <summary>
    ''' A fresh editor is created for each edit and released when it ends.
    ''' </summary>
    Private WithEvents mTemplateEditor As frmTemplateEditor

    ''' <summary>
    ''' Compares the current serialized templates with the snapshot. Because FillTemplatesListbox
    ''' retakes the snapshot, changes followed by a refill (a duplicate or a global update) no
    ''' longer count.
    ''' </summary>
    Public Function Changed() As Boolean
        Changed = (mTemplates.ToString <> mTemplatesAsString)
    End Function

    Public Function GetTemplates() As Templates
        GetTemplates = mTemplates
    End Function
    
    ''' <summary>
    ''' Sets up the form for managing or choosing, loads the templates from fDB with the given
    ''' include and hide options, fills the list and returns the new snapshot text, which is empty
    ''' if nothing was loaded.
    ''' </summary>
    Public Function LoadTemplates(ByVal fDB As Filer_2012.FilerDatabase, ByVal IncludeGlobal As Boolean, ByVal IncludeLocal As Boolean, ByVal HideDuplicateGlobal As Boolean, Optional ByVal ChooseMode As Boolean = False) As String
        Dim strErr As String = ""
        Dim GlobalTemplates, LocalTemplates As New Templates
        mTemplatesAsString = ""

        mChooseMode = ChooseMode
        ' Choose mode hides every editing button but leaves btnDuplicate as it is, shows OK and
        ' turns Close into Cancel.
        If mChooseMode Then
            btnDelete.Visible = False
            btnNew.Visible = False
            btnRename.Visible = False
            btnEdit.Visible = False
            btnUpdateGlobal.Visible = False
            btnOK.Visible = True
            btnClose.Text = "Cancel"
            mChoosenTemplate = ""
            mChoosenTemplateLocation = Templates.TemplateLocations.LocalDB
            Me.Text = "Choose Template"
        Else
            btnDelete.Visible = True
            btnNew.Visible = True
            btnRename.Visible = True
            btnEdit.Visible = True
            btnUpdateGlobal.Visible = True
            btnOK.Visible = False
            btnClose.Text = "Close"
        End If

        ' The second selected face color is the theme color with saturation lowered by 12 and
        ' luminance by 32, so HSL 200/60/70 becomes 200/48/38.
        With GlobalVars.gThemeColors.FaceNormal
            lstTemplates.ButtonSelectedFaceColor = .Color
            lstTemplates.ButtonSelectedFaceColor2 = ColorConversion.HSLToColor(.Hue, .Sat - 12, .Lum - 32)
        End With

        mTemplates = GlobalVars.GetLocalAndGlobalTemplates(fDB, IncludeGlobal, IncludeLocal, HideDuplicateGlobal)
        FillTemplatesListbox()

        ' Focuses the first button so keyboard input goes to the list.
        If lstTemplates.Count > 0 Then
            lstTemplates.Item(0).Focus()
        End If
        LoadTemplates = mTemplatesAsString
    End Function

    ''' <summary>
    ''' Does the same loading as LoadTemplates without touching the mode, the button visibility or
    ''' the chosen values; btnDuplicate uses it to show a newly stored copy.
    ''' </summary>
    Public Function ReloadTemplates(ByVal fDB As Filer_2012.FilerDatabase, ByVal IncludeGlobal As Boolean, ByVal IncludeLocal As Boolean, ByVal HideDuplicateGlobal As Boolean) As String
        Dim strErr As String = ""
        Dim GlobalTemplates, LocalTemplates As New Templates
        mTemplatesAsString = ""

        With GlobalVars.gThemeColors.FaceNormal
            lstTemplates.ButtonSelectedFaceColor = .Color
            lstTemplates.ButtonSelectedFaceColor2 = ColorConversion.HSLToColor(.Hue, .Sat - 12, .Lum - 32)
        End With

        mTemplates = GlobalVars.GetLocalAndGlobalTemplates(fDB, IncludeGlobal, IncludeLocal, HideDuplicateGlobal)

        FillTemplatesListbox()

        If lstTemplates.Count > 0 Then
            lstTemplates.Item(0).Focus()
        End If

        ReloadTemplates = mTemplatesAsString
    End Function

    ''' <summary>
    ''' Rebuilds every button from mTemplates and retakes the snapshot. If mTemplates is Nothing,
    ''' the list is left as it is and the snapshot stays as the caller cleared it.
    ''' </summary>
    Private Sub FillTemplatesListbox()
        If Not IsNothing(mTemplates) Then
            mTemplatesAsString = mTemplates.ToString
            With lstTemplates
                Dim i As Integer
                Dim NewButton As TemplateButton

                .Clear()
                ' The list stays hidden while the buttons are added and is shown once all of them
                ' are in.
                .Visible = False
                mCurIndex = -1

                ' Buttons are added in collection order, which keeps button index i paired with
                ' mTemplates.Item(i).
                For i = 0 To mTemplates.Count - 1
                    ' Global templates get the " (G)" suffix; every handler strips or appends
                    ' exactly these four characters to get from a button to a template name.
                    If mTemplates.Item(i).Location = Templates.TemplateLocations.GlobalDB Then
                        NewButton = .Add(mTemplates.Item(i).TemplateName & " (G)", mTemplates.Item(i).Location)
                    Else
                        NewButton = .Add(mTemplates.Item(i).TemplateName, mTemplates.Item(i).Location)
                    End If
                Next
                .Visible = True

            End With

            ' Selects the first button, so handlers that read SelectedIndex have a valid index
            ' whenever the list is not empty.
            If lstTemplates.Count > 0 Then
                lstTemplates.SelectedIndex = 0
                mCurIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows "Update global" only when the clicked text equals a local template's name and the form
    ''' is not in choose mode. Global buttons end in " (G)", so they hide it.
    ''' </summary>
    Private Sub lstTemplates_ButtonClicked(ByVal sender As Object, ByVal e As Filer_2012.TextButtonList.TextButtonListEventArgs) Handles lstTemplates.ButtonClicked
        Dim Name As String = lstTemplates(e.SelectedIndex).Text
        Dim Found As Boolean = False
        Dim i As Integer

        For i = 0 To mTemplates.Count - 1
            With mTemplates.Item(i)
                If .Location = Templates.TemplateLocations.LocalDB And .TemplateName = Name Then
                    Found = True
                    Exit For
                End If
            End With
        Next

        If Found And Not mChooseMode Then
            btnUpdateGlobal.Visible = True
        Else
            btnUpdateGlobal.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A double click edits when managing and confirms the pick when choosing.
    ''' </summary>
    Private Sub lstTemplates_ButtonDblClicked(ByVal sender As Object, ByVal e As Filer_2012.TextButtonList.TextButtonListEventArgs) Handles lstTemplates.ButtonDblClicked
        mCurIndex = e.SelectedIndex
        If Not mChooseMode Then
            btnEdit_Click(Me, New System.EventArgs)
        Else
            btnOK_Click(Me, New System.EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Enter confirms only while OK is visible, which happens only in choose mode.
    ''' </summary>
    Private Sub frmTemplateManager_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If btnOK.Visible Then
            If e.KeyChar = Chr(13) Then
                btnOK_Click(sender, New System.EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list takes the width left after the close button and three 12-pixel margins (left,
    ''' between, right). With a client width of 500 and a 75-wide button the list is 500 - (75 + 36)
    ''' = 389 wide, and it runs down to 12 pixels above the bottom.
    ''' </summary>
    Private Sub Editor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim ButtonsWidth As Integer
        ButtonsWidth = (Me.ClientSize.Width - (btnClose.Width + (12 * 3)))
        With lstTemplates
            .Left = 12
            .Width = ButtonsWidth
            .Height = Me.ClientSize.Height - (.Top + 12)
            lblTemplates.Left = .Left
        End With

        ' Close sits 12 pixels in from the bottom-right corner and OK sits 6 pixels above it.
        With btnClose
            .Left = Me.ClientSize.Width - (.Width + 12)
            .Top = Me.ClientSize.Height - (.Height + 12)
        End With
        With btnOK
            .Top = btnClose.Top - (.Height + 6)
            .Left = btnClose.Left
        End With

        ' The remaining buttons only share Close's left edge; their vertical positions are kept.
        btnNew.Left = btnClose.Left
        btnDelete.Left = btnClose.Left
        btnRename.Left = btnClose.Left
        btnEdit.Left = btnClose.Left
        btnDuplicate.Left = btnClose.Left
        btnUpdateGlobal.Left = btnClose.Left

    End Sub

    ''' <summary>
    ''' An empty name from frmNewTemplate means the dialog was cancelled, and nothing is created.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim NewTemplateName As String = ""
        
        frmNewTemplate.ShowDialog(Me)

        NewTemplateName = frmNewTemplate.TemplateName
        frmNewTemplate.Close()

        If NewTemplateName <> "" Then
            Dim ErrStr As String = ""
            Dim NewTemplate As Templates.Template
            ' The undo ID is taken before the template exists so the database add is recorded
            ' under "Create New Template".
            Dim UndoID As Integer = frmMain.fDB.Undo.GetUndoID("Create New Template")
            NewTemplate = New Templates.Template
            If Not IsNothing(NewTemplate) Then
                With NewTemplate
                    .TemplateName = NewTemplateName
                    ' New templates always go to the global database, with one placeholder field
                    ' "<Edit Me>" for the user to replace.
                    .Location = Templates.TemplateLocations.GlobalDB
                    .Fields.Add("<Edit Me>")

                    ' mTemplates and the list change only after the database add succeeds, and a
                    ' button is added only if mTemplates.Add returns an entry.
                    If frmMain.fDB.AddTemplate(NewTemplate, Templates.TemplateLocations.GlobalDB, UndoID, ErrStr) Then
                        Dim AddedTemplate As Templates.Template = mTemplates.Add(NewTemplate, ErrStr)
                        If Not IsNothing(AddedTemplate) Then
                            Dim NewButton As New TextButton
                            If AddedTemplate.Location = Templates.TemplateLocations.GlobalDB Then
                                ' The location was set to GlobalDB above, so the new button always
                                ' gets the " (G)" suffix.
                                NewButton = lstTemplates.Add(.TemplateName & " (G)", .Location)
                            Else
                                NewButton = lstTemplates.Add(.TemplateName, .Location)
                            End If
                            If Not IsNothing(NewButton) Then
                                lstTemplates.SelectedIndex = NewButton.Index
                            End If
                        End If
                    End If
                End With
                NewTemplate = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the suffix for a duplicate of Name. It scans every button text, minus " (G)", that
    ''' starts with Name (ignoring case) and has "_Copy" after its first character. Nothing after
    ''' "_Copy" counts as 0, a number counts as itself, and anything else is ignored. The highest
    ''' value plus one is used, and the starting -1 becomes 0, which gives a bare "_Copy".
    ''' </summary>
    Private Function NextTemplateCopyString(ByVal Name As String) As String
        Dim strValue As String
        Dim iHighestNumber As Integer
        Dim strMatch As String = ""
        iHighestNumber = -1
        strValue = ""
        Dim i As Integer
        Dim strText As String
        Dim p As Integer
        With lstTemplates
            For i = 0 To .Count - 1
                strText = DirectCast(lstTemplates.Item(i), TextButton).Text
                If Strings.Right(strText, 4) = " (G)" Then
                    strMatch = Strings.Left(strText, (strText.Length - 4))
                Else
                    strMatch = strText
                End If
                If Strings.Left(strMatch, Len(Name)).ToLower = Name.ToLower Then
                    p = strMatch.IndexOf("_Copy")
                    If p > 0 Then
                        strValue = strMatch.Substring(p + 5)
                        If strValue = "" Then
                            iHighestNumber = 0
                        ElseIf IsNumeric(strValue) Then
                            If iHighestNumber < CInt(strValue) Then
                                iHighestNumber = CInt(strValue)
                            End If
                        End If
                    End If
                End If
            Next
        End With
        ' With Notes, Notes_Copy and Notes_Copy2 listed, the highest is 2 and the result is
        ' "_Copy3". With only Notes_Copy it is "_Copy1", and with only Notes it is "_Copy".
        ' Duplicating Notes_Copy itself gives Notes_Copy_Copy1.
        iHighestNumber += 1
        If iHighestNumber = 0 Then
            Return "_Copy"
        Else
            Return "_Copy" & iHighestNumber
        End If
    End Function

    ''' <summary>
    ''' Reads the selected template fresh from the database that its suffix names. It copies it
    ''' through its string form so the copy is separate, renames it with the next copy suffix,
    ''' stores it in the global database, then reloads everything and selects the copy.
    ''' </summary>
    Private Sub btnDuplicate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDuplicate.Click
        Dim Name As String = lstTemplates.Item(lstTemplates.SelectedIndex).Text
        Dim strErr As String = ""
        Dim plTemplate As Templates.Template
        Dim plTemplate2 As Templates.Template = Nothing
        If Strings.Right(Name, 4) = " (G)" Then
            Name = Strings.Left(Name, (Name.Length - 4))
            plTemplate2 = frmMain.fDB.GetTemplate(Name, Templates.TemplateLocations.GlobalDB, strErr)
        Else
            plTemplate2 = frmMain.fDB.GetTemplate(Name, Templates.TemplateLocations.LocalDB, strErr)
        End If
        plTemplate = New Templates.Template(plTemplate2.ToStr(False))
        plTemplate.TemplateName = plTemplate.TemplateName & NextTemplateCopyString(plTemplate.TemplateName)
        plTemplate.Location = Templates.TemplateLocations.GlobalDB
        If frmMain.fDB.AddTemplate(plTemplate, Templates.TemplateLocations.GlobalDB, frmMain.fDB.Undo.GetUndoID("Duplicate Template"), strErr) Then
            ' The reload always includes both databases and hides duplicate globals, whatever
            ' options the form was opened with.
            ReloadTemplates(frmMain.fDB, True, True, True)
            Dim i As Integer
            With lstTemplates
                For i = 0 To .Count - 1
                    ' The copy's location was set to GlobalDB, so the match is made against the
                    ' suffixed text.
                    If plTemplate.Location = Templates.TemplateLocations.GlobalDB Then
                        If DirectCast(lstTemplates.Item(i), TextButton).Text = plTemplate.TemplateName & " (G)" Then
                            .SelectedIndex = i
                            Exit For
                        End If
                    ElseIf DirectCast(lstTemplates.Item(i), TextButton).Text = plTemplate.TemplateName Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' The location comes from mTemplates at the selected index, which relies on the buttons and
    ''' the collection keeping the same order.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim strItem As String = lstTemplates.Item(lstTemplates.SelectedIndex).Text
        Dim TemplateName As String = strItem
        Dim TemplateLocation As Templates.TemplateLocations = mTemplates.Item(lstTemplates.SelectedIndex).Location
        Dim strErr As String = ""

        If Strings.Right(TemplateName, 4) = " (G)" Then
            TemplateName = Strings.Left(TemplateName, (TemplateName.Length - 4))
        End If

        If MsgBox("Delete the template '" & TemplateName & "'?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
            ' Looks for articles whose Template column holds this name, passing the name through
            ' EscapedQuotedString. If the query returns no table, the delete goes ahead without
            ' the second warning.
            Dim IDtb As DataTable = frmMain.fDB.ExecuteQuery("SELECT ID FROM FilerData WHERE Template = " & frmMain.fDB.DB.EscapedQuotedString(TemplateName) & "", strErr)
            Dim GoAhead As Boolean = True
            If Not IsNothing(IDtb) Then
                If IDtb.Rows.Count > 0 Then
                    ' A second confirmation is asked only when articles still use the template;
                    ' Cancel stops the delete.
                    If MsgBox("There are Articles in this NoteFiler database that use the template you are about to delete. The Contents of those Articles will be changed to a plain Contents field and all data will be placed in the new Contents field. No data will be lost, but you will no longer have the separate fields that are now part of those Articles." & vbCrLf & vbCrLf & "Please confirm that this is what you want. Choose OK to Delete the template, choose Cancel to keep the template.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "Please confirm") = MsgBoxResult.Cancel Then
                        GoAhead = False
                    End If
                End If
            End If
            If GoAhead Then
                ' Memory and the list are updated only after the database delete reports no error.
                frmMain.fDB.DeleteTemplate(TemplateName, TemplateLocation, frmMain.fDB.Undo.GetUndoID("Delete Template"), strErr)
                ' An empty error string is the only sign that the database delete succeeded.
                If strErr = "" Then
                    mTemplates.Remove(TemplateName)
                    ' The button is removed by its full text, suffix included, while mTemplates is
                    ' keyed by the bare name.
                    lstTemplates.Remove(strItem)
                Else
                    MsgBox(strErr)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the list when the list reports that it has become empty.
    ''' </summary>
    Private Sub lstTemplates_ListEmptied(ByVal sender As Object, ByVal e As Filer_2012.TextButtonList.TextButtonListEventArgs) Handles lstTemplates.ListEmptied
        lstTemplates.Clear()
    End Sub

    ''' <summary>
    ''' Renames the selected template in its own database, then updates the in-memory entry (looked
    ''' up by its old bare name) and the button text.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        Dim OldString As String = lstTemplates.Item(lstTemplates.SelectedIndex).Text
        Dim NewString As String
        Dim strErr As String = ""
        Dim GlobalName As Boolean = False
        Dim Name As String = OldString
        If Strings.Right(Name, 4) = " (G)" Then
            Name = Strings.Left(Name, (Name.Length - 4))
            GlobalName = True
        End If
        Dim TemplateLocation As Templates.TemplateLocations = mTemplates(lstTemplates.SelectedIndex).Location

        ' InputBox returns an empty string on Cancel, so an empty result renames nothing.
        NewString = InputBox("Enter new template name:", "New Template", Name)
        strErr = ""
        If NewString <> "" Then
            ' First do local DB
            If Not (frmMain.fDB.RenameTemplate(NewString, Name, TemplateLocation, frmMain.fDB.Undo.GetUndoID("Rename Template"), strErr)) Then
                MsgBox(strErr)
            End If
            ' The memory and the button change only when the database rename left no error text.
            If strErr = "" Then
                Dim txtButton As TextButton = lstTemplates.Item(lstTemplates.SelectedIndex)
                If Not (IsNothing(txtButton)) Then
                    mTemplates.Item(Name).TemplateName = NewString
                    txtButton.Text = NewString
                    ' The suffix is put back so the button text keeps mapping to a global
                    ' template.
                    If GlobalName Then
                        txtButton.Text = txtButton.Text & " (G)"
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Template name picked by the last OK in choose mode; empty if the pick was cancelled.
    ''' </summary>
    Public ReadOnly Property ChoosenTemplate() As String
        Get
            Return (mChoosenTemplate)
        End Get
    End Property

    ''' <summary>
    ''' Database of the picked template, read together with ChoosenTemplate.
    ''' </summary>
    Public ReadOnly Property ChoosenTemplateLocation() As Templates.TemplateLocations
        Get
            Return (mChoosenTemplateLocation)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds each template's display text and compares it with the selected text, recording the
    ''' bare name and the location of the match. There is no early exit, so the last match wins.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim TemplateToLoad As String

        TemplateToLoad = lstTemplates.Item(lstTemplates.SelectedIndex).Text
        Dim GName As String

        Dim i As Integer
        For i = 0 To mTemplates.Count - 1
            With mTemplates.Item(i)
                GName = .TemplateName
                If .Location = Templates.TemplateLocations.GlobalDB Then
                    GName = GName & " (G)"
                End If
                If GName = TemplateToLoad Then
                    mChoosenTemplate = mTemplates.Item(i).TemplateName
                    mChoosenTemplateLocation = mTemplates.Item(i).Location
                End If
            End With
        Next
        ' Hiding keeps the form instance, and with it the chosen values, available to the caller.
        If mChooseMode Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Finds the selected template by display text, opens it in a modal editor, and on change saves
    ''' it and refreshes any open article that uses it. One undo ID covers all of these writes,
    ''' including an optional global update.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim Changed As Boolean
        Dim TemplateToLoad As String

        TemplateToLoad = lstTemplates.Item(lstTemplates.SelectedIndex).Text
        Dim GName As String
        Changed = False
        Dim UndoID As Integer = frmMain.fDB.Undo.GetUndoID("Edit Template")
        Dim i, j As Integer
        For i = 0 To mTemplates.Count - 1
            With mTemplates.Item(i)
                GName = .TemplateName
                If .Location = Templates.TemplateLocations.GlobalDB Then
                    GName = GName & " (G)"
                End If
                If GName = TemplateToLoad Then
                    Dim strErr As String = ""
                    Dim t As Templates.Template = mTemplates.Item(i)
                    If Not IsNothing(t) Then
                        mTemplateEditor = New frmTemplateEditor

                        mTemplateEditor.SetTemplate(t)
                        mTemplateEditor.ShowDialog(Me)

                        If mTemplateEditor.Changed Then
                            Changed = True

                            ' Only local templates run UpdateContentsWithAttachedTemplates, and
                            ' they do so before the save.
                            If .Location = Templates.TemplateLocations.LocalDB Then
                                UpdateContentsWithAttachedTemplates(frmMain.fDB, t, UndoID)
                            End If

                            ' Deleted fields are dropped before saving, and once saved the in-memory
                            ' entry gets the same cleaned text; otherwise the stored one is reloaded.
                            t.FromString(t.ToStringWithNoDeletedFields, False)

                            frmMain.fDB.UpdateTemplate(t.TemplateName, t, UndoID, strErr)
                            If strErr = "" Then
                                mTemplates.Item(i).FromString(t.ToStringWithNoDeletedFields, False)
                            Else
                                MsgBox(strErr)
                                Dim StoredTemplate As Templates.Template = frmMain.fDB.GetTemplate(t.TemplateName, .Location, strErr)
                                If Not IsNothing(StoredTemplate) Then
                                    mTemplates.Item(i).FromString(StoredTemplate.ToString, False)
                                End If
                            End If

                            ' If the article now shown in the main form uses this template, its
                            ' contents control is rebuilt with the new fields and its contents
                            ' reloaded.
                            If frmMain.fDB.GetAttachedTemplate(ListboxSubs.CurrentID()) = t.TemplateName Then
                                frmMain.txtContents.UpdateTemplate()
                                frmMain.txtContents.SetContents(frmMain.fDB.GetContents(ListboxSubs.CurrentID(), t.TemplateName), ListboxSubs.CurrentID(), t.TemplateName)
                            End If

                        End If
                        ' The editor is closed and dropped after every edit, whether or not it
                        ' changed anything.
                        mTemplateEditor.Close()
                        mTemplateEditor = Nothing
                    End If
                    Exit For
                End If
            End With
        Next

        ' The global copy is offered only when the selected text equals a local template's name;
        ' global buttons end in " (G)", so edits to them never prompt.
        If Changed = True Then
            For j = 0 To mTemplates.Count - 1
                With mTemplates.Item(j)
                    GName = .TemplateName
                    If .Location = Templates.TemplateLocations.LocalDB And GName = TemplateToLoad Then
                        If MsgBox("You have modified a local template. Would you like to update the global template to match the one you just edited? Responding YES will make your changes available to all users of this computer. If there is no global template with the same name, one will be created." & vbCrLf & vbCrLf & "Update the global template? If unsure, choose yes.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Update global template?") = MsgBoxResult.Yes Then
                            UpdateGlobalTemplate(TemplateToLoad, UndoID)
                            Exit For
                        End If
                    End If
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the named local template into the global database. i is left at the matching local
    ''' entry and is used after the delete. The global entry in memory is then overwritten, or added
    ''' if missing, and the list is rebuilt.
    ''' </summary>
    Private Sub UpdateGlobalTemplate(ByVal TemplateName As String, ByVal UndoID As Integer)
        Dim strErr As String = ""
        Dim Changed As Boolean
        Dim Found As Boolean
        Dim i As Integer
        Dim GlobalTemplate As Templates.Template
        Dim k As Integer

        Found = False
        Changed = False

        For i = 0 To mTemplates.Count - 1
            With mTemplates.Item(i)
                If .Location = Templates.TemplateLocations.LocalDB Then
                    If .TemplateName = TemplateName Then
                        Found = True
                        Exit For
                    End If
                End If
            End With
        Next

        ' Any global template with the same name is deleted first, from the global database itself:
        ' the list hides a global template behind a local one of the same name. If that fails, the
        ' update stops before anything is added.
        frmMain.fDB.DeleteTemplate(TemplateName, Templates.TemplateLocations.GlobalDB, UndoID, strErr)
        If strErr <> "" Then
            MsgBox("Could not update global template: " & strErr)
            Exit Sub
        End If

        ' The global copy is rebuilt from the local entry's text so the two entries stay separate
        ' objects.
        GlobalTemplate = New Templates.Template()
        GlobalTemplate.FromString(mTemplates.Item(i).ToString, False)
        GlobalTemplate.Location = Templates.TemplateLocations.GlobalDB
        If Not frmMain.fDB.AddTemplate(GlobalTemplate, Templates.TemplateLocations.GlobalDB, UndoID, strErr) Then
            MsgBox("Could not update global template: " & strErr)
            Exit Sub
        End If
        ' A global entry of the same name already in memory takes the new content, so the
        ' collection never holds that name twice as global.
        For k = 0 To mTemplates.Count - 1
            With mTemplates.Item(k)
                If .Location = Templates.TemplateLocations.GlobalDB Then
                    If .TemplateName = TemplateName Then
                        Changed = True
                        mTemplates.Item(k).FromString(GlobalTemplate.ToString, False)
                        Exit For
                    End If
                End If
            End With
        Next
        If Not Changed Then
            mTemplates.Add(GlobalTemplate, strErr)
        End If
        ' The refill also retakes the snapshot that Changed compares against.
        FillTemplatesListbox()
    End Sub

    ''' <summary>
    ''' Runs the global update only when the selected text equals a local template's name, so a
    ''' selected global button does nothing here.
    ''' </summary>
    Private Sub btnUpdateGlobal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateGlobal.Click
        Dim TemplateToLoad As String

        TemplateToLoad = lstTemplates.Item(lstTemplates.SelectedIndex).Text
        Dim UndoID As Integer = frmMain.fDB.Undo.GetUndoID("Update Global Template")
        Dim i As Integer
        For i = 0 To mTemplates.Count - 1
            With mTemplates.Item(i)
                If .Location = Templates.TemplateLocations.LocalDB Then
                    If .TemplateName = TemplateToLoad Then
                        UpdateGlobalTemplate(TemplateToLoad, UndoID)
                        Exit For
                    End If
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Handles both F1 on the form and the help button, opening the "TemplateManager" help topic.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested, HelpButton1.ShowHelp
        Help.ShowContextHelp("TemplateManager")
    End Sub


    ''' <summary>
    ''' Hides rather than closes, so in choose mode Cancel leaves the chosen values empty for the
    ''' caller to see.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Uses the theme's dialog background color.
    ''' </summary>
    Private Sub frmTemplateManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = GlobalVars.gThemeColors.DialogBackColor.Color
    End Sub

End Class
