''' <summary>
''' Asks for a name under which to save the current theme colors, completing typed text against the
''' existing theme names shown in a list. TextChanged fills in the rest of the first matching name
''' and selects the added tail. The key handlers do deletions themselves and set
''' mIgnoreTextChangedEvent, so deleting that tail is not completed again. mInitialized stops list
''' selection changes made during load or by the completion code from writing back into the text
''' box. OK saves through gColorThemes and hides the form; the caller then reads Saved and
''' SavedThemeName.
''' </summary>
Public Class frmChooseThemeName

    Private mInitialized As Boolean = False
    ''' <summary>
    ''' Set just before a handler edits the text itself; the next TextChanged clears it and skips
    ''' completion.
    ''' </summary>
    Private mIgnoreTextChangedEvent As Boolean = False
    ''' <summary>
    ''' Set only when OK stored the theme; Cancel and Escape clear both this and SavedThemeName.
    ''' </summary>
    Public Saved As Boolean = False
    Public SavedThemeName As String = ""

    Private Sub frmChooseThemeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter acts as OK, so the form stays open when the name is empty or rejected; Escape
        ' always cancels.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            btnOK_Click(sender, New System.EventArgs)
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            btnCancel_Click(sender, New System.EventArgs)
        End If

    End Sub

    Private Sub frmChooseThemeName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = gThemeColors.DialogBackColor.Color

        Dim i As Integer

        With lstThemes.Items
            .Clear()

            For i = 0 To gColorThemes.Count - 1
                .Add(gColorThemes.Themes(i).Name)
            Next
        End With
        mInitialized = True
    End Sub

    Private Sub lstThemes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstThemes.SelectedIndexChanged
        ' Choosing a theme in the list copies its name into the box, which is only wanted for user
        ' clicks after load.
        If mInitialized AndAlso lstThemes.SelectedIndex > -1 Then txtThemeName.Text = lstThemes.Items(lstThemes.SelectedIndex).ToString
    End Sub

    Private Sub txtThemeName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtThemeName.KeyDown
        Dim tb As TextBox = CType(sender, TextBox)

        If Not (e.Control Or e.Alt Or e.Shift) Then
            If e.KeyCode = Keys.Delete Then
                If tb.SelectionLength > 0 Then
                    e.Handled = True
                    mIgnoreTextChangedEvent = True
                    tb.SelectedText = ""
                Else
                    'at this point, we know that the current selection length is 0
                    e.Handled = True
                    ' With nothing selected, Delete removes the character after the caret. At the
                    ' end of the text the key is swallowed and nothing changes.
                    If tb.SelectionStart < tb.Text.Length Then
                        mIgnoreTextChangedEvent = True
                        tb.SelectionLength = 1
                        tb.SelectedText = ""
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtThemeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThemeName.KeyPress
        Dim tb As TextBox = CType(sender, TextBox)
        If e.KeyChar = Chr(Keys.Back) Then
            If tb.SelectionLength > 0 Then
                e.Handled = True
                mIgnoreTextChangedEvent = True
                tb.SelectedText = ""
            Else
                'at this point, we know that the current selection length is 0
                e.Handled = True
                ' Backspace removes the character before the caret by selecting it and replacing
                ' it with an empty string.
                If tb.SelectionStart > 0 Then
                    mIgnoreTextChangedEvent = True
                    tb.SelectionStart = tb.SelectionStart - 1
                    tb.SelectionLength = 1
                    tb.SelectedText = ""
                End If
            End If
        End If
    End Sub

#Region " EVENT 13.9.2012 "
	Private Sub txtThemeName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtThemeName.TextChanged
		If mIgnoreTextChangedEvent Then
			mIgnoreTextChangedEvent = False
			Exit Sub
		End If

		Dim SelectionStart As Integer = txtThemeName.SelectionStart
		Dim SelectionLength As Integer = txtThemeName.SelectionLength
		Dim TextLength As Integer = txtThemeName.Text.Length
		Dim i As Integer
		Dim Found As Boolean = False
		Dim s As String = txtThemeName.Text

		' Both tests are true exactly when the selection does not reach the end of the text, so
		' False means the caret or selection ends at the last character.
		Select Case (SelectionStart + SelectionLength <> TextLength) Or _
										(SelectionStart <> (TextLength - SelectionLength))
			Case False
				'The Cursor IS at the end of the Text value (or the Text is empty)
				With lstThemes
					For i = 0 To .Items.Count - 1
						' Case-insensitive prefix match on the first list item that is long
						' enough. For example, typing Da with Dark Blue listed gives the text Dark
						' Blue with SelectionStart 2 and SelectionLength 7, so further typing
						' overwrites the suggested tail.
						If .Items.Item(i).ToString.Length >= s.Length Then
							'Need to perform a string comparison here
							If .Items(i).ToString().Substring(0, txtThemeName.Text.Length).ToLower = s.ToLower Then
								txtThemeName.Text = .Items(i).ToString
								'Set the selection start and selection length
								txtThemeName.SelectionStart = s.Length
								txtThemeName.SelectionLength = txtThemeName.Text.Length - s.Length
								' Suppresses lstThemes_SelectedIndexChanged so that highlighting
								' the match doesn't reset the text and selection just set.
								mInitialized = False
								.SelectedIndex = i
								mInitialized = True
								Found = True
								Exit For
							End If
						End If
					Next
					' With no match the list highlight is cleared, so it never points at a name
					' that differs from the text.
					If Not Found Then .SelectedIndex = -1
				End With

			Case Else
				'The Cursor is NOT at the end of the Text value
				With lstThemes
					For i = 0 To .Items.Count - 1
						' Mid-text edits only match a whole name, ignoring case. The text takes
						' the list's casing and the selection runs from the old caret to the end;
						' for example, dark blue with the caret at 2 becomes Dark Blue with 7
						' characters selected.
						If .Items(i).ToString.ToLower = s.ToLower Then
							txtThemeName.Text = .Items(i).ToString
							txtThemeName.SelectionStart = SelectionStart
							txtThemeName.SelectionLength = TextLength - SelectionStart
							mInitialized = False
							.SelectedIndex = i
							mInitialized = True
							Found = True
							Exit For
						End If
					Next
					If Not Found Then .SelectedIndex = -1
				End With
		End Select
	End Sub
#End Region
#Region " EVENT 13.9.2012 "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim s As String = txtThemeName.Text

        ' An empty name does nothing and the form stays open; so do a preset name and a declined
        ' overwrite.
        If s <> "" Then
            If gColorThemes.IsPreset(s) Then
                MsgBox("The color name you've specified is the name of a preset color that cannot be changed. You must specify a different name.", MsgBoxStyle.Information, "Can't overwrite a preset")
            ElseIf gColorThemes.Exists(s) Then
                Beep()
                If MsgBox("You are about to overwrite an existing color theme. Are you absolutely certain you want to do this?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Overwrite?") = MsgBoxResult.Yes Then
                    With gThemeColors
                        ' Passes the colors currently in gThemeColors for the existing name, in
                        ' the same order as the Add call below.
                        gColorThemes.OverWrite(s, False, _
                                                .BorderDisabled, .BorderNormal, .BorderWithFocus, .ControlDown, .ControlHover, _
                                                .DialogBackColor, .DialogBackColor2, _
                                                .FaceDisabled, .FaceDown, .FaceHover, .FaceNormal, .GroupBackColor, .TextBackColor, _
                                                .TextBackColorDisabled, .TextDisabled, .TextNormal)
                    End With
                    Saved = True
                    SavedThemeName = s
                    Me.Hide()
                End If
            Else
                'Save
                With gThemeColors
                    gColorThemes.Add(s, False, _
                                        .BorderDisabled, .BorderNormal, .BorderWithFocus, .ControlDown, .ControlHover, _
                                        .DialogBackColor, .DialogBackColor2, _
                                        .FaceDisabled, .FaceDown, .FaceHover, .FaceNormal, .GroupBackColor, .TextBackColor, _
                                        .TextBackColorDisabled, .TextDisabled, .TextNormal)
                End With
                Saved = True
                SavedThemeName = s
                Me.Hide()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Saved = False
        SavedThemeName = ""
        Me.Hide()
    End Sub
#End Region
End Class
