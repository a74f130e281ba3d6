''' <summary>
''' Lets the user pick a template's default field from a list of buttons. A caller fills the list
''' with LoadField, which also preselects a field, then shows the form and reads FieldIndex once it
''' is hidden. Clicking a button updates FieldIndex. OK, Enter, Escape and closing the window all
''' just hide the form, so the last choice is kept.
''' </summary>
Public Class frmChooseDefaultField
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero-based index into the template's Fields. -1 means no choice yet, but LoadField always
    ''' replaces -1 before it returns.
    ''' </summary>
    Public FieldIndex As Integer = -1

    ''' <summary>
    ''' Closing while shown is cancelled and treated as OK, so the instance stays alive and
    ''' FieldIndex stays readable. Once hidden it closes, which under Mono gives its owner back
    ''' its input.
    ''' </summary>
    Private Sub frmChooseDefaultField_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Visible Then Exit Sub
        e.Cancel = True
        btnOK_Click(Me, New System.EventArgs)
    End Sub

    Private Sub frmChooseDefaultField_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = gThemeColors.DialogBackColor.Color
        infoMustHaveDefaultField.InfoText = "Every template must have a default field. Please choose the field that you would like to be the default field for this template.  We recommend choosing a field with the following attributes (in order of best choice to worst choice):" & _
                  vbCrLf & vbCrLf & _
                  "1) A field that is both Multiline and Allows RTF." & vbCrLf & _
                  "2) A field that is Multiline." & vbCrLf & _
                  "3) A field that allows RTF." & vbCrLf & _
                  "4) Any other field." & vbCrLf & vbCrLf & _
                  "Notes: M=Multiline, A=AllowRTF"

    End Sub

    Public Sub LoadField(ByVal t As Templates.Template)
        Dim b As TextButton
        Dim i As Integer
        Dim bText As String

        lstFields.Clear()

        For i = 0 To t.Fields.Count - 1
            ' The label is the name plus a space and (M) and/or (A), matching the notes shown on
            ' load. Deleted fields still get a button, so list positions match Fields indexes, but
            ' that button is disabled.
            bText = t.Fields(i).Name & " "
            If t.Fields(i).MultiLine Then bText &= "(M)"
            If t.Fields(i).AllowStyledText Then bText &= "(A)"
            b = lstFields.Add(bText)
            If t.Fields(i).Deleted Then b.Enabled = False
        Next

        ' An existing default is kept unless it points at a deleted field. The template's own
        ' DefaultField is then reset to -1, so after this call only FieldIndex holds the choice.
        Me.FieldIndex = t.DefaultField
        If Me.FieldIndex <> -1 AndAlso t.Fields(Me.FieldIndex).Deleted Then Me.FieldIndex = -1
        t.DefaultField = -1

        ' Four passes pick the first non-deleted field by preference: multiline with RTF, then
        ' multiline, then RTF, then any. For example, with fields A (M), B (M)(A) deleted, C (A)
        ' and D (M)(A), the first pass skips B and picks D, index 3.
        If Me.FieldIndex = -1 Then
            'choose carefully
            'first look for a field that has both multiline and Rich Text
            For i = 0 To t.Fields.Count - 1
                With t.Fields(i)
                    If Not t.Fields(i).Deleted Then
                        If .MultiLine And .AllowStyledText Then
                            Me.FieldIndex = i
                            Exit For
                        End If
                    End If
                End With
            Next
        End If

        If Me.FieldIndex = -1 Then
            'next look for a field that has multiline
            For i = 0 To t.Fields.Count - 1
                With t.Fields(i)
                    If Not t.Fields(i).Deleted Then
                        If .MultiLine Then
                            Me.FieldIndex = i
                            Exit For
                        End If
                    End If
                End With
            Next
        End If

        If Me.FieldIndex = -1 Then
            'next look for a field that has allow Rich Text
            For i = 0 To t.Fields.Count - 1
                With t.Fields(i)
                    If Not t.Fields(i).Deleted Then
                        If .AllowStyledText Then
                            Me.FieldIndex = i
                            Exit For
                        End If
                    End If
                End With
            Next
        End If

        ' Use the first non-deleted field when no non-deleted field is multiline or allows RTF.
        If Me.FieldIndex = -1 Then
            For i = 0 To t.Fields.Count - 1
                If Not t.Fields(i).Deleted Then
                    Me.FieldIndex = i
                    Exit For
                End If
            Next
        End If
        ' Reached only when every field is deleted or there are no fields; index 0 is selected
        ' regardless.
        If Me.FieldIndex = -1 Then Me.FieldIndex = 0
        lstFields.SelectedIndex = Me.FieldIndex
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Hide()
    End Sub

    Private Sub lstFields_ButtonClicked(ByVal sender As Object, ByVal e As TextButtonList.TextButtonListEventArgs) Handles lstFields.ButtonClicked
        ' Each click overwrites the choice, so the last button clicked wins.
        FieldIndex = e.SelectedIndex
    End Sub

    Private Sub HelpButton1_ShowHelp(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles HelpButton1.ShowHelp, MyBase.HelpRequested
        ' Handles both the help button and F1 on the form. The shared help form gets its text
        ' before it is shown modally.
        frmHelp.HelpText = "This dialog lets you choose the default field. The default field is used for any text added to Contents when a template is attached and the destination field is unknown. For instance, if you create a new Article using drag and drop, and the Article has a template; NoteFiler will not know what field to place the dropped text into. In this case, the default field will be used." & vbCrLf & vbCrLf & _
                  "(M) indicates a multiline field" & vbCrLf & _
                  "(A) indicates a field that allows RTF." & vbCrLf & vbCrLf & _
                "The best canidiates for a default field are those that have both of those attributes."
        frmHelp.ShowDialog()
    End Sub

    Private Sub frmPreferences_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Escape does not cancel here: both keys hide the form like OK and keep the current
        ' FieldIndex.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            btnOK_Click(sender, New System.EventArgs)
        End If
    End Sub
End Class
