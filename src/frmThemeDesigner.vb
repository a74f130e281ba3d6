''' <summary>
''' The '&lt;custom&gt;' colour theme of Preferences. Edits the colours in use (gThemeColors) by hue,
''' saturation and luminance, 0 to 240 each, and repaints the program as they change. Save As names
''' them as a theme through frmChooseThemeName; Save and Restore keep and bring back the colours
''' being designed (ThemeColors.Save/Restore); Save as Code writes them as VB declarations.
''' </summary>
Public Class frmThemeDesigner

    ''' <summary>
    ''' The colours a ColorTheme holds, by their field names in GlobalVars.ThemeColors.
    ''' </summary>
    Private ReadOnly mNames() As String = {"BorderDisabled", "BorderNormal", "BorderWithFocus", "ControlDown", "ControlHover", _
                                           "DialogBackColor", "DialogBackColor2", "FaceDisabled", "FaceDown", "FaceHover", "FaceNormal", _
                                           "GroupBackColor", "TextBackColor", "TextBackColorDisabled", "TextDisabled", "TextNormal"}
    ''' <summary>
    ''' Set while the spinners are filled from a colour, so filling them does not write it back.
    ''' </summary>
    Private mLoading As Boolean = False

    Private Function SelectedColor() As ThemeColor
        Return CType(CallByName(gThemeColors, lstColors.Items(lstColors.SelectedIndex).ToString, CallType.Get), ThemeColor)
    End Function

    ''' <summary>
    ''' The dialog is hidden, not closed, between uses, so each showing reads the colours in use again.
    ''' </summary>
    Private Sub frmThemeDesigner_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Visible Then
            BackColor = gThemeColors.DialogBackColor.Color
            If lstColors.Items.Count = 0 Then
                lstColors.Items.AddRange(mNames)
                lstColors.SelectedIndex = 0
            End If
            btnRestore.Enabled = System.IO.File.Exists(UserDataFolder() & "\Save.FilerTheme")
            ShowSelectedColor()
        End If
    End Sub

    Private Sub ShowSelectedColor()
        If lstColors.SelectedIndex = -1 Then Exit Sub
        mLoading = True
        With SelectedColor()
            nudHue.Value = .Hue
            nudSat.Value = .Sat
            nudLum.Value = .Lum
            pnlSample.BackColor = .Color
        End With
        mLoading = False
    End Sub

    Private Sub lstColors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColors.SelectedIndexChanged
        ShowSelectedColor()
    End Sub

    Private Sub nudHSL_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudHue.ValueChanged, nudSat.ValueChanged, nudLum.ValueChanged
        If mLoading Or lstColors.SelectedIndex = -1 Then Exit Sub
        With SelectedColor()
            .Hue = CInt(nudHue.Value)
            .Sat = CInt(nudSat.Value)
            .Lum = CInt(nudLum.Value)
            pnlSample.BackColor = .Color
        End With
        ApplyColors()
    End Sub

    ''' <summary>
    ''' Repaints this dialog, its owner (Preferences) and the program in the colours in use.
    ''' </summary>
    Private Sub ApplyColors()
        BackColor = gThemeColors.DialogBackColor.Color
        If Owner IsNot Nothing Then Owner.BackColor = BackColor
        UpdateAfterThemeChange()
        Refresh()
    End Sub

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        frmChooseThemeName.ShowDialog(Me)
        If frmChooseThemeName.Saved Then SaveTheme(frmChooseThemeName.SavedThemeName)
        frmChooseThemeName.Close()
    End Sub

    ''' <summary>
    ''' Once frmChooseThemeName has added or overwritten the named theme: writes the theme file and
    ''' makes that theme the current one, so Preferences keeps it.
    ''' </summary>
    Friend Sub SaveTheme(ByVal Name As String)
        gColorThemes.Save()
        gColorThemes.CurrentTheme = gColorThemes.ThemeIndex(Name)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        gThemeColors.Save()
        btnRestore.Enabled = True
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        gThemeColors.Restore(gColorThemes.CurrentTheme)
        ShowSelectedColor()
        ApplyColors()
    End Sub

    Private Sub btnSaveCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCode.Click
        Using dlg As New SaveFileDialog
            dlg.FileName = "ThemeCode.txt"
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                With gThemeColors
                    Dim Theme As New ColorTheme("<custom>", False, _
                                                .BorderDisabled, .BorderNormal, .BorderWithFocus, .ControlDown, .ControlHover, _
                                                .DialogBackColor, .DialogBackColor2, _
                                                .FaceDisabled, .FaceDown, .FaceHover, .FaceNormal, .GroupBackColor, .TextBackColor, _
                                                .TextBackColorDisabled, .TextDisabled, .TextNormal)
                    Theme.SaveInCodeFormat(dlg.FileName)
                End With
            End If
        End Using
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    Private Sub frmThemeDesigner_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            btnClose_Click(sender, New System.EventArgs)
        End If
    End Sub

End Class
