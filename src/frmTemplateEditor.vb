''' <summary>
''' Lets the user edit a template's fields. SetTemplate must run before the form is shown: it stores
''' the template, keeps a text snapshot of it, and fills the field button list, marking the default
''' field's button with a " (default)" suffix. Clicking a button writes any changed property rows
''' back to the field shown before, then rebuilds the property rows for the clicked field. The
''' buttons for new, delete/restore, rename, move and choose-default change both the button list and
''' mTemplate, and keep DefaultField's index on the same field when buttons are reordered. OK saves
''' the shown field, makes sure a default is set, sets Changed by comparing the template with its
''' snapshot, and hides the form.
''' </summary>
Public Class frmTemplateEditor
    ''' <summary>
    ''' Holds the details of a field rename: the template's name and location and the old and new
    ''' field names. Rename is the only action the enum defines.
    ''' </summary>
    Public Class TemplateEditorEventArgs
        Public CurrentFieldName As String = ""
        Public NewFieldName As String = ""
        Public TemplateName As String = ""
        Public TemplateLocation As Templates.TemplateLocations
        Public Action As TemplateEditorActions = TemplateEditorActions.Rename

        Public Sub New(ByVal TemplateName As String, ByVal TemplateLocation As Templates.TemplateLocations, ByVal CurrentFieldName As String, ByVal NewFieldName As String)
            Action = TemplateEditorActions.Rename
            Me.CurrentFieldName = CurrentFieldName
            Me.NewFieldName = NewFieldName
            Me.TemplateName = TemplateName
            Me.TemplateLocation = TemplateLocation
        End Sub
    End Class

    ''' <summary>
    ''' The template being edited. Property saves, renames, deletions and reorders all change this
    ''' object in place.
    ''' </summary>
    Private mTemplate As Templates.Template
    ''' <summary>
    ''' Text of the template taken in SetTemplate. btnOK compares it with the template's current
    ''' text to decide Changed.
    ''' </summary>
    Private mTemplateAsString As String = ""
    ''' <summary>
    ''' Text of the button whose field is shown in the property list, which may include "
    ''' (default)". lstFields_ButtonClicked uses it to find the field that pending edits belong to
    ''' before it switches fields.
    ''' </summary>
    Private mCurButtonName As String = ""

    ''' <summary>
    ''' Set by btnOK. It is True when the template text differs from the snapshot or when any field
    ''' is marked deleted.
    ''' </summary>
    Public Changed As Boolean = False
    ''' <summary>
    ''' Set when buttons are swapped. FormClosing checks it together with the property list's
    ''' Changed flag to decide whether to ask before abandoning edits.
    ''' </summary>
    Public FieldOrderChanged As Boolean = False
    ''' <summary>
    ''' Lets FormClosing skip its confirmation when the form is hidden after OK.
    ''' </summary>
    Public OKClicked As Boolean = False

    Public Enum TemplateEditorActions
        Rename
    End Enum

    ''' <summary>
    ''' Strips the exact ten-character " (default)" suffix that marks the default field's button, so
    ''' "Notes (default)" becomes "Notes". Any other text is returned unchanged.
    ''' </summary>
    Private Function FieldName(ByVal ButtonName As String) As String
        'remove any trailing '(default)'
        If Microsoft.VisualBasic.Right(ButtonName, 10) = " (default)" Then
            ButtonName = Microsoft.VisualBasic.Left(ButtonName, Len(ButtonName) - 10)
        End If
        Return ButtonName
    End Function

    ''' <summary>
    ''' The snapshot is taken before LoadTemplate runs, so it holds the template as the caller
    ''' passed it in.
    ''' </summary>
    Public Sub SetTemplate(ByVal t As Templates.Template)
        mTemplate = t
        mTemplateAsString = t.ToString
        Me.Text = "Template Editor - " & t.TemplateName
        LoadTemplate()
    End Sub

    ''' <summary>
    ''' Rebuilds the button list from mTemplate.Fields, one button per field, each holding its field
    ''' object. It then resets the three public flags.
    ''' </summary>
    Private Sub LoadTemplate()
        Dim i As Integer
        Dim lst As FieldButtonList
        Dim fldbtn As FieldButton
        'add an  empty 'Edit Me' field name if there are no fields in the template
        If mTemplate.Fields.Count = 0 Then
            mTemplate.Fields.Add("<Edit Me>")
        End If
        'now add each field to the list
        lst = lstFields
        lst.Clear()
        For i = 0 To mTemplate.Fields.Count - 1
            ' Only the button at DefaultField's index gets the suffix. When DefaultField is -1, no
            ' button gets it.
            If i = mTemplate.DefaultField Then
                fldbtn = lst.Add(mTemplate.Fields.Item(i).Name & " (default)", mTemplate.Fields.Item(i))
            Else
                fldbtn = lst.Add(mTemplate.Fields.Item(i).Name, mTemplate.Fields.Item(i))
            End If
        Next
        lst = Nothing
        If lstFields.Count > 0 Then
            lstFields.SelectedIndex = 0
            ' Records the first field's bare name, without the suffix, as the current button name.
            mCurButtonName = lstFields(0).Field.Name
        End If
        ' Cleared after the list is filled, so the loading itself does not count as an edit.
        Changed = False
        FieldOrderChanged = False
        OKClicked = False
    End Sub

    ''' <summary>
    ''' Runs on a button click, and btnOK also calls it to save pending edits. It works in two
    ''' phases: first it saves changed rows to the field named by mCurButtonName, then it loads the
    ''' clicked field's rows.
    ''' </summary>
    Private Sub lstFields_ButtonClicked(ByVal sender As Object, ByVal e As TextButtonList.TextButtonListEventArgs) Handles lstFields.ButtonClicked
        Dim fldindex As Integer
        'get the field index - strip off the ' (default)' text if present
        'first save any changes made to the current field
        Dim i As Integer = 0
        Dim name As String
        Dim p As PropertyList
        Dim f As FieldEditor
        If mCurButtonName <> "" Then
            ' The stored name is passed to IndexOf as it is, without FieldName stripping the
            ' suffix. When IndexOf returns -1, nothing is saved.
            fldindex = mTemplate.IndexOf(mCurButtonName)
            If fldindex <> -1 Then
                'save the previous field details
                p = lstProperties
                ' Only rows whose editor reports Changed are copied back. Rows are matched by the
                ' labels used in AddField below, so a label must be changed in both places.
                For i = 0 To p.FieldCount - 1
                    f = p.Fields(i)
                    If f.Changed = True Then
                        name = f.FieldName
                        If name = "Title" Then
                            mTemplate.Fields.Item(fldindex).Title = f.Value
                        ElseIf name = "Bold" Then
                            mTemplate.Fields.Item(fldindex).Bold = f.Value
                        ElseIf name = "Italic" Then
                            mTemplate.Fields.Item(fldindex).Italic = f.Value
                        ElseIf name = "Underline" Then
                            mTemplate.Fields.Item(fldindex).Underline = f.Value
                        ElseIf name = "Allow Styled Text" Then
                            mTemplate.Fields.Item(fldindex).AllowStyledText = f.Value
                        ElseIf name = "Default Value" Then
                            mTemplate.Fields.Item(fldindex).DefaultValue = f.Value
                        ElseIf name = "Show Title" Then
                            mTemplate.Fields.Item(fldindex).ShowTitle = f.Value
                        ElseIf name = "Text Follows" Then
                            mTemplate.Fields.Item(fldindex).TextFollows = f.Value
                        ElseIf name = "Body Indent" Then
                            ' Size rows are converted with CDec before they are assigned. The
                            ' other values are assigned as the editor returns them.
                            mTemplate.Fields.Item(fldindex).BodyIndent = CDec(f.Value)
                        ElseIf name = "Space Before" Then
                            mTemplate.Fields.Item(fldindex).SpaceBefore = CDec(f.Value)
                        ElseIf name = "Space After" Then
                            mTemplate.Fields.Item(fldindex).SpaceAfter = CDec(f.Value)
                        ElseIf name = "Hide if Empty" Then
                            mTemplate.Fields.Item(fldindex).HideIfEmpty = f.Value
                        ElseIf name = "Title Font" Then
                            mTemplate.Fields.Item(fldindex).TitleFont = f.Value
                        ElseIf name = "Title Font Size" Then
                            mTemplate.Fields.Item(fldindex).TitleFontSize = f.Value
                        ElseIf name = "Body Font Size" Then
                            mTemplate.Fields.Item(fldindex).BodyFontSize = f.Value
                        ElseIf name = "MultiLine" Then
                            mTemplate.Fields.Item(fldindex).MultiLine = f.Value
                        End If
                    End If
                    f = Nothing
                Next
            End If
        End If
        ' From here on, the clicked button's text, with any suffix, names the current field.
        mCurButtonName = (e.Text)
        ' The bare name is tried first, so a click on "Notes (default)" finds the field "Notes".
        fldindex = mTemplate.IndexOf(FieldName(mCurButtonName))
        'if not found, it might be a 'hidden' field that has been renamed back to its orginal name by
        'clicking the Rename button and choosing its orginal name. So look for it using its full name.
        If fldindex = -1 Then fldindex = mTemplate.IndexOf(mCurButtonName)
        'load the properties for the new selected field into the properties list
        If mTemplate.Fields.Item(fldindex).Deleted Then
            ' The caption follows the field's deleted state, which matches what btnDelete_Click
            ' will do for this field: restore it or delete it.
            btnDelete.Text = "Restore Field..."
        Else
            btnDelete.Text = "Delete Field..."
        End If
        p = lstProperties
        ' The list is hidden while its rows are rebuilt, then shown again once LeftJustifyControls
        ' has aligned them.
        p.Visible = False
        p.Clear()
        ' Title must stay the first row; btnRename reads Text(0) as the Title's value.
        p.AddField("Title", FieldEditor.FieldTypes.PlainText, mTemplate.Fields.Item(fldindex).Title, FieldEditor.FieldCategories.Title)
        ' The last argument groups each row under Title, BodyText or General.
        p.AddField("Show Title", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).ShowTitle, FieldEditor.FieldCategories.Title)
        p.AddField("Title Font", FieldEditor.FieldTypes.PlainText, mTemplate.Fields.Item(fldindex).TitleFont, FieldEditor.FieldCategories.Title)
        p.AddField("Title Font Size", FieldEditor.FieldTypes.FontSize, mTemplate.Fields.Item(fldindex).TitleFontSize, FieldEditor.FieldCategories.Title)
        p.AddField("Bold", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).Bold, FieldEditor.FieldCategories.Title)
        p.AddField("Italic", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).Italic, FieldEditor.FieldCategories.Title)
        p.AddField("Underline", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).Underline, FieldEditor.FieldCategories.Title)
        p.AddField("Space Before", FieldEditor.FieldTypes.Size, mTemplate.Fields.Item(fldindex).SpaceBefore, FieldEditor.FieldCategories.Title)
        p.AddField("Space After", FieldEditor.FieldTypes.Size, mTemplate.Fields.Item(fldindex).SpaceAfter, FieldEditor.FieldCategories.Title)
        p.AddField("Text Follows", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).TextFollows, FieldEditor.FieldCategories.Title)
        p.AddField("Body Font Size", FieldEditor.FieldTypes.FontSize, mTemplate.Fields.Item(fldindex).BodyFontSize, FieldEditor.FieldCategories.BodyText)
        p.AddField("Allow Styled Text", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).AllowStyledText, FieldEditor.FieldCategories.BodyText)
        p.AddField("Default Value", FieldEditor.FieldTypes.RTF, mTemplate.Fields.Item(fldindex).DefaultValue, FieldEditor.FieldCategories.BodyText)
        p.AddField("MultiLine", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).MultiLine, FieldEditor.FieldCategories.BodyText)
        p.AddField("Body Indent", FieldEditor.FieldTypes.Size, mTemplate.Fields.Item(fldindex).BodyIndent, FieldEditor.FieldCategories.BodyText)
        p.AddField("Hide if Empty", FieldEditor.FieldTypes.Bool, mTemplate.Fields.Item(fldindex).HideIfEmpty, FieldEditor.FieldCategories.General)
        p.LeftJustifyControls()
        p.Visible = True
        p = Nothing
    End Sub

    ''' <summary>
    ''' With ForceChoice False, the dialog opens only when no default is set, that is when
    ''' DefaultField is -1. With True it always opens. The dialog's FieldIndex becomes the new
    ''' DefaultField.
    ''' </summary>
    Private Sub SelectDefaultField(Optional ByVal ForceChoice As Boolean = False)
        If mTemplate.Fields.Count > 0 Then
            Dim AlreadyHave As Boolean = False
            If ForceChoice = False Then
                If mTemplate.DefaultField <> -1 Then AlreadyHave = True
            End If
            If AlreadyHave = False Then
                frmChooseDefaultField.LoadField(mTemplate)
                frmChooseDefaultField.ShowDialog(Me)
                mTemplate.DefaultField = frmChooseDefaultField.FieldIndex
                frmChooseDefaultField.Close()
            End If
        Else
            ' Reached only when the template has no fields.
            MsgBox("The template must have at least one field before a default field can be choosen.")
        End If
    End Sub

    ''' <summary>
    ''' Returns True as soon as one field carries the Deleted mark. btnOK counts any such mark as a
    ''' change, even when the template text matches the snapshot.
    ''' </summary>
    Private Function FieldDeleted() As Boolean
        Dim i As Integer
        For i = 0 To mTemplate.Fields.Count - 1
            If mTemplate.Fields.Item(i).Deleted = True Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OKClicked = True
        ' A DefaultField past the last button is reset to -1. For example, a value of 5 with four
        ' buttons becomes -1.
        If mTemplate.DefaultField > (lstFields.Count - 1) Then mTemplate.DefaultField = -1
        If mTemplate.DefaultField <> -1 Then
            'check that the default field hasn't been deleted
            If mTemplate.Fields.Item(mTemplate.DefaultField).Deleted Then mTemplate.DefaultField = -1
        End If
        If lstFields.Count > 0 Then
            ' Simulates a click on the first button, so edits to the shown field are written to
            ' mTemplate before the comparison below.
            lstFields_ButtonClicked(Me.lstFields.Item(0), New TextButtonList.TextButtonListEventArgs(lstFields.Item(0).Text, 0))
            'ensure that a default field has been set
            SelectDefaultField()
        End If
        If (mTemplateAsString <> mTemplate.ToString) Or (FieldDeleted()) Then
            Me.Changed = True
        Else
            Me.Changed = False
        End If
        ' The form is hidden rather than closed, so the caller can still read Changed and the
        ' template afterwards.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when OK was not clicked and there are edits: changed property
    ''' rows or swapped buttons. No cancels the close; Yes hides the form.
    ''' </summary>
    Private Sub frmTemplateEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If OKClicked = False Then
            If (Me.lstProperties.Changed) Or (FieldOrderChanged = True) Then
                Dim resp As MsgBoxResult
                resp = MsgBox("Abandon changes you have made to this template?", MsgBoxStyle.YesNo, "Please confirm")
                If resp = MsgBoxResult.No Then
                    e.Cancel = True
                Else
                    Me.Hide()
                End If
            End If
        End If
    End Sub

    Private Sub frmTemplateEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim w As Integer
        Dim newWidth As Integer
        Dim l As FieldButtonList
        Dim p As PropertyList
        Dim b As SSButton
        ' The space left of the button column is the client width minus the button width and 48
        ' pixels of margins. After a 12-pixel gap it is split into thirds: one third goes to the
        ' field list and two thirds to the property list.
        w = Me.ClientSize.Width - (btnOK.Width + 3 * 12 + 12)
        ' The result of / is rounded into the Integer. For example, with a client width of 700 and
        ' a button width of 100, w is 552 and newWidth is 180. The property list then starts at
        ' 204 and is 360 wide.
        newWidth = (w - 12) / 3
        l = lstFields
        l.Left = 12
        l.Width = newWidth
        l.Height = Me.ClientSize.Height - (l.Top + 12)
        lblFields.Left = l.Left
        l = Nothing
        p = lstProperties
        p.Left = lstFields.Left + lstFields.Width + 12
        p.Width = newWidth * 2
        p.Height = Me.ClientSize.Height - (p.Top + 12)
        lblProperties.Left = p.Left
        p = Nothing

        b = btnOK
        ' The OK button sits 12 pixels in from the bottom-right corner. The other buttons take its
        ' Left but keep their own Top.
        b.Left = Me.ClientSize.Width - (b.Width + 12)
        b.Top = Me.ClientSize.Height - (b.Height + 12)
        b = Nothing
        btnNew.Left = btnOK.Left
        btnDelete.Left = btnOK.Left
        btnRename.Left = btnOK.Left
        btnMoveFieldDown.Left = btnOK.Left
        btnMoveFieldUp.Left = btnOK.Left
        btnChooseDefault.Left = btnOK.Left
    End Sub

    ''' <summary>
    ''' Keeps prompting until a unique name is entered or the prompt returns an empty string. Cancel
    ''' returns an empty string, which ends the loop without adding a field.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim fldname As String = ""
        Dim success As Boolean = False
        Dim fld As Templates.TemplateField
        Dim i As Integer
        Dim lst As FieldButtonList
        Dim f As FieldButton
        While success = False
            fldname = InputBox("Enter a name for the new field:", "New Field")
            If fldname <> "" Then
                'check that there is not already a field with this name
                lst = lstFields
                For i = 0 To lst.Count - 1
                    ' The duplicate check ignores case and the default suffix, so "notes" clashes
                    ' with "Notes (default)".
                    If FieldName(lst.Item(i).Text).ToLower = fldname.ToLower Then
                        MsgBox("That field already exists. Please choose a different name.")
                        ' Skips the rest of the loop body and shows the prompt again.
                        Continue While
                    End If
                Next
                lst = Nothing
                fld = mTemplate.Fields.Add(fldname)
                If Not IsNothing(fld) Then
                    ' Marks the field as created in this session, so btnDelete can remove it
                    ' outright instead of marking it deleted.
                    fld.Added = True
                    success = True
                    f = lstFields.Add(fld.Name, fld)
                    If Not IsNothing(f) Then
                        'select the new field
                        lstFields.SelectedIndex = f.Index
                    End If
                End If
            Else
                success = True
            End If
        End While
    End Sub

    ''' <summary>
    ''' Toggles the selected field between deleted and restored. An existing field is only marked
    ''' and its button struck out. A field added in this session is removed from both the template
    ''' and the list.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim i, idx, NotDeleted As Integer
        Dim name, txt As String
        Dim b As FieldButton
        Dim tmp As Templates.Template
        NotDeleted = 0
        idx = lstFields.SelectedIndex
        ' Uses the same index into both the button list and the fields, which relies on the two
        ' being in the same order; lstFields_ButtonSwapped keeps them so.
        name = mTemplate.Fields.Item(idx).Name
        b = lstFields.Item(idx)
        txt = lstFields.Item(idx).Text
        'determine how many fields are not deleted
        tmp = mTemplate
        ' Counts fields not yet marked deleted, including the selected one.
        For i = 0 To tmp.Fields.Count - 1
            If Not tmp.Fields.Item(i).Deleted Then NotDeleted = NotDeleted + 1
        Next
        'if the selected field has already been deleted, restore it
        If tmp.Fields.Item(lstFields.SelectedIndex).Deleted Then
            tmp.Fields.UnMarkAsDeleted(name)
            b.StrikeOut = False
            b.Refresh()
        Else
            'make sure there's at least one field that is not deleted
            'Don't allow deleting the last field; instead, tell them how to delete the template
            If NotDeleted > 1 Then
                'if it's a new field that was added this session, remove it from the list
                If tmp.Fields.Item(name).Added Then
                    tmp.Remove(name)
                    lstFields.Remove(txt)
                    'if the freshly-deleted item was before the default field, decrement the
                    'default field number
                    If tmp.DefaultField > idx Then tmp.DefaultField -= 1
                Else
                    If MsgBox("Delete the field '" & name & "'?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Confirm") = MsgBoxResult.Yes Then
                        tmp.Fields.MarkAsDeleted(name)
                        b.StrikeOut = True
                        b.Refresh()
                    End If
                End If
            Else
                MsgBox("You cannot delete the last remaining field. If you wish to delete the Template, use the Template Manager.", MsgBoxStyle.Information, "Notice")
            End If
        End If
        tmp = Nothing
    End Sub

    Private Sub lstFields_ButtonRenamed(ByVal sender As System.Object, ByVal e As Filer_2012.TextButtonList.TextButtonListEventArgs) Handles lstFields.ButtonRenamed
        Dim name As String = mTemplate.Fields.Item(e.SelectedIndex).Name
    End Sub

    ''' <summary>
    ''' Runs after lstFields swaps two buttons. It copies mTemplate into tmp through its text form
    ''' and overwrites the field at each position i with the text of the field held by button i. It
    ''' then reloads mTemplate from tmp, so the field order matches the button order.
    ''' </summary>
    Private Sub lstFields_ButtonSwapped(ByVal sender As Object, ByVal e As EventArgs) Handles lstFields.ButtonSwapped
        FieldOrderChanged = True
        'don't try to use the swap method on the template fields class. The string-based
        'dictionary class doesn't maintain enough of the original structure to reliably
        'swap template fields. Instead, read in the fields from the lst component
        Dim tmp As New Templates.Template
        Dim i As Integer
        tmp.FromString(mTemplate.ToStr(True), True)
        For i = 0 To lstFields.Count - 1
            tmp.Fields.Item(i).FromString(Me.lstFields.Item(i).Field.ToStr(True), True)
        Next
        mTemplate.FromString(tmp.ToStr(True), True)
        tmp = Nothing
    End Sub

    ''' <summary>
    ''' Removes all property rows once the button list has no buttons left.
    ''' </summary>
    Private Sub lstFields_ListEmptied(ByVal sender As Object, ByVal e As TextButtonList.TextButtonListEventArgs) Handles lstFields.ListEmptied
        lstProperties.Clear()
    End Sub

    ''' <summary>
    ''' The prompt offers the field's current bare name. The new name is checked against every
    ''' button's text, both bare and with the suffix.
    ''' </summary>
    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        'rename selected button
        Dim fld As TextButton = lstFields.Item(lstFields.SelectedIndex)
        Dim FldName As String = FieldName((lstFields.Item(lstFields.SelectedIndex).Text))
        Dim NewFldName As String = InputBox("Enter a new name for the field:", "Rename Field", FldName)
        Dim idx As Integer
        ' An empty reply, including Cancel, leaves everything unchanged.
        If NewFldName <> "" Then
            idx = lstFields.IndexOf(NewFldName)
            If idx = -1 Then idx = lstFields.IndexOf(NewFldName & " (default)")
            If idx = -1 Then
                ' A button whose field is the default keeps the suffix under its new name.
                If lstFields.SelectedIndex = mTemplate.DefaultField Then
                    fld.Text = NewFldName & " (default)"
                Else
                    fld.Text = NewFldName
                End If
                fld.Refresh()
                ' When the Title is still the placeholder, it is replaced both in the shown row
                ' and in the field itself.
                If lstProperties.Text(0) = "<Edit Me>" Then
                    'if it's a new field, update the Name and Title property values
                    lstProperties.Text(0) = NewFldName
                    mTemplate.Fields.Item(lstFields.SelectedIndex).Title = NewFldName
                End If
                ' OriginalName is set to the bare name the field had just before this rename.
                mTemplate.Fields.Item(lstFields.SelectedIndex).OriginalName = FldName
                mTemplate.Fields.Item(lstFields.SelectedIndex).Name = NewFldName
                mTemplate.Fields.Item(lstFields.SelectedIndex).Renamed = True
                ' The shown properties now belong to the field under its new name.
                mCurButtonName = fld.Text
            Else
                MsgBox("A field with that name already exists.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swap returns False when the move cannot be made, and the form then beeps. DefaultField
    ''' follows its field. If the default was the selected field, it moves up one; if it was the
    ''' field above, it moves down one. For example, with selection 2 and default 1, the default
    ''' becomes 2 after the swap.
    ''' </summary>
    Private Sub btnMoveFieldUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveFieldUp.Click
        Dim defaultMoved As Boolean = False
        Dim upperMoved As Boolean = False
        With lstFields
            If mTemplate.DefaultField = .SelectedIndex Then
                defaultMoved = True
            End If
            If mTemplate.DefaultField = .SelectedIndex - 1 Then
                upperMoved = True
            End If
        End With
        If lstFields.Swap(lstFields.SelectedIndex, lstFields.SelectedIndex - 1) Then
            If upperMoved Then
                mTemplate.DefaultField = mTemplate.DefaultField + 1
            End If
            If defaultMoved Then
                mTemplate.DefaultField = mTemplate.DefaultField - 1
            End If
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the move up. If the default was the selected field, it moves down one; if it was the
    ''' field below, it moves up one. For example, with selection 2 and default 3, the default
    ''' becomes 2 after the swap.
    ''' </summary>
    Private Sub btnMoveFieldDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveFieldDown.Click
        Dim defaultMoved As Boolean = False
        Dim lowerMoved As Boolean = False
        With lstFields
            If mTemplate.DefaultField = .SelectedIndex Then
                defaultMoved = True
            End If
            If mTemplate.DefaultField = .SelectedIndex + 1 Then
                lowerMoved = True
            End If
        End With
        If lstFields.Swap(lstFields.SelectedIndex, lstFields.SelectedIndex + 1) Then
            If defaultMoved Then
                mTemplate.DefaultField = mTemplate.DefaultField + 1
            End If
            If lowerMoved Then
                mTemplate.DefaultField = mTemplate.DefaultField - 1
            End If
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Always opens the choice dialog. Afterwards every button's caption is rebuilt from the field
    ''' at the same index, so only the new default carries the suffix.
    ''' </summary>
    Private Sub btnChooseDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChooseDefault.Click
        Dim i As Integer
        SelectDefaultField(True)
        For i = 0 To lstFields.Count - 1
            'adjust the text on the current field buttons to show the defualt field
            If mTemplate.DefaultField = i Then
                lstFields.Item(i).Text = mTemplate.Fields.Item(i).Name & " (default)"
            Else
                lstFields.Item(i).Text = mTemplate.Fields.Item(i).Name
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles both F1 on the form and the help button, and opens the "TemplateEditor" context
    ''' topic.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested, HelpButton1.ShowHelp
        Help.ShowContextHelp("TemplateEditor")
    End Sub

    Private Sub frmTemplateEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Theme this form using the theme parameters based on the general dialog settings
        'and text button list settings
        Me.BackColor = gThemeColors.DialogBackColor.Color
        With gThemeColors.FaceNormal
            lstFields.ButtonSelectedFaceColor = .Color
            ' The second selected face color is derived from FaceNormal, with saturation lowered
            ' by 12 and luminance by 32 before HSLToColor converts it.
            lstFields.ButtonSelectedFaceColor2 = HSLToColor(.Hue, .Sat - 12, .Lum - 32)
        End With
    End Sub

End Class
