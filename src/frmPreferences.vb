''' <summary>
''' A preferences dialog that copies global option variables into its controls and writes them back
''' as the user edits. frmPreferences_Load fills the font, size and theme lists and sets each
''' control from the globals while mInitialized is False. With the flag False, the guarded change
''' handlers skip those programmatic updates; Load sets it to True only as its last step. After
''' that, each handler writes its global at once, and several call frmMain so the change shows right
''' away (toolbar text, listbox position, tooltips, text box height, theme). Pressing OK or Enter
''' calls SavePreferences and then hides the form.
''' </summary>
Public Class frmPreferences

#Region " HISTORY "
    '9/27/05
    '   - Added chkOverwriteReports
    ' 5/4/05
    '   - Documented code
    ' 8/7/03
    '   - Upgraded using Visual Studio
    ' 3/14/01
    '   - Created frmBackupRestore
    ' 1/27/2001
    '   - Created frmProgramOptions
    ' 12/26/90
    '   - Created form
#End Region

    ''' <summary>
    ''' The gate checked by almost every change handler. It is False while Load assigns control
    ''' values, so those assignments do not write back to the globals or call frmMain.
    ''' </summary>
    Dim mInitialized As Boolean = False

    ''' <summary>
    ''' The handlers have already changed the globals, so OK only runs SavePreferences and hides the
    ''' form. Hide keeps the instance, so a later show does not raise Load again and the controls
    ''' keep their current values.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SavePreferences()
        Hide()
    End Sub

    ''' <summary>
    ''' This runs for both combo boxes and is not gated by mInitialized, so the Text assignments in
    ''' Load also reach frmMain.UpdateFont. Val gives 0 for non-numeric size text and takes a
    ''' leading number otherwise, so "12pt" becomes 12.
    ''' </summary>
    Private Sub ProgramFontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFont.TextChanged, cboFontSize.TextChanged
        frmMain.UpdateFont(cboFont.Text, Val(cboFontSize.Text))
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'Handles the KeyPress event. Closes the form if the ENTER key is pressed
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' The key is marked handled before the OK path runs, so Enter performs no other
            ' action.
            e.Handled = True
            btnOK_Click(sender, New EventArgs())
        End If
    End Sub

    Private Sub frmPreferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim efont As New Font("Arial", 10)
        BackColor = gThemeColors.DialogBackColor.Color

        mInitialized = False

        'Add the font information to a list box.
        cboFont.Items.Clear()
        ' The list comes from GlobalVars.EnumFonts, not from this form's own EnumFonts function.
        Dim colFonts() As String = GlobalVars.EnumFonts

        For i As Integer = 0 To UBound(colFonts)
            cboFont.Items.Add(colFonts(i))
        Next

        'Add font size information to a list box.
        Dim iCtr As Integer

        cboFontSize.Items.Clear()
        With cboFontSize.Items
            .Add("8")
            .Add("9")
            .Add("10")
            .Add("11")
            .Add("12")
            .Add("13")
            .Add("14")
            .Add("15")
            .Add("16")
        End With

        'Find the current font. 
        With cboFont
            ' The lists are matched by exact string comparison. If the stored name or size is not
            ' found, the combo text stays unchanged.
            For iCtr = 0 To .Items.Count - 1
                If .Items.Item(iCtr).ToString = iFontName Then
                    .Text = .Items.Item(iCtr).ToString
                    Exit For
                End If
            Next
        End With

        'Find the current font size in the list.
        With cboFontSize
            For iCtr = 0 To .Items.Count - 1
                If .Items(iCtr).ToString = iFontSize Then
                    .Text = .Items(iCtr).ToString
                    Exit For
                End If
            Next
        End With

        'Check boxes if options are set.
        If iLoadLastDatabase = True Then
            ' Each check box below is set straight from its global. Because the flag is still
            ' False, the CheckStateChanged handlers ignore these changes.
            chkLoadLastIndex.CheckState = CheckState.Checked
        Else
            chkLoadLastIndex.CheckState = CheckState.Unchecked
        End If

        If iIconText Then
            chkShowToolbarText.CheckState = CheckState.Checked
        Else
            chkShowToolbarText.CheckState = CheckState.Unchecked
        End If

        If iBackupAfterClose Then
            chkBackupWhenClosingDB.Checked = True
        Else
            chkBackupWhenClosingDB.Checked = False
        End If

        If iBackupOnSchedule Then
            chkBackupOnSchedule.Checked = True
        Else
            chkBackupOnSchedule.Checked = False
        End If

        If iCompactOnClose Then
            chkCompactOnClose.Checked = True
        Else
            chkCompactOnClose.Checked = False
        End If

        If iListboxesOnTop Then
            ' The box is checked when iListboxesOnTop is True, and the handler below keeps that
            ' same mapping.
            chkContentsOnBottom.Checked = True
        Else
            chkContentsOnBottom.Checked = False
        End If

        If iEnableListboxToolTips Then
            chkEnableListboxTooltips.Checked = True
        Else
            chkEnableListboxTooltips.Checked = False
        End If

        If iUseReportOptionsFont Then
            chkUseReportOptionsFont.Checked = True
        Else
            chkUseReportOptionsFont.Checked = False
        End If

        Dim lInterval As Integer
        Try
            'Get the default interval and display it in the spinner.
            lInterval = CInt(iBackupInterval / 60)
            If lInterval < 1 Then lInterval = 1
            If lInterval > 60 Then lInterval = 60
            spnBackupInterval.Value = lInterval
        Catch ex As Exception
            'Not a number. Do nothing.
        End Try

        ' NumericUpDown.Value throws when it is given a value outside Minimum..Maximum. The Catch
        ' then replaces an unusable stored count with 3.
        Try
            'Number of backups
            spnMaxBackups.Value = iMaxBackups
        Catch ex As Exception
            'Not a number. Set to default value
            spnMaxBackups.Value = 3
        End Try

        ' This follows the same fallback pattern as the backup count, using 8 lines.
        Try
            'Number of lines in multiline textbox
            nudLinesInTextbox.Value = iLinesInMultiLineTextbox
        Catch ex As Exception
            'Not a number. Set to default value
            nudLinesInTextbox.Value = 8
        End Try

        If iMultilineFieldsCaptureTabs = True Then
            chkMultilineCapturesTabs.Checked = True
        Else
            chkMultilineCapturesTabs.Checked = False
        End If

        If iOverwriteReports = True Then
            chkOverwriteReports.Checked = True
        Else
            chkOverwriteReports.Checked = False
        End If

        'Setup theme combobox. It will allow a user the option to select different themes.
        With cboTheme.Items
            ' Index 0 is the "<custom>" entry, so theme k sits at index k + 1. For example,
            ' iColorTheme 2 selects index 3. A stored theme beyond the list resets iColorTheme to
            ' 0 and selects index 1.
            .Clear()
            .Add("<custom>")
            For iCtr = 0 To gColorThemes.Count - 1
                .Add(gColorThemes.Themes(iCtr).Name)
            Next

            If iColorTheme + 1 < cboTheme.Items.Count Then
                cboTheme.SelectedIndex = iColorTheme + 1
            Else
                If cboTheme.Items.Count > 0 Then
                    iColorTheme = 0
                    cboTheme.SelectedIndex = iColorTheme + 1
                End If
            End If
        End With

        ' From this point, control changes are treated as user edits.
        mInitialized = True
    End Sub

    Private Sub cboTheme_SelectedIndexChanged() Handles cboTheme.SelectedIndexChanged
        'Allows a user to select a theme from the combo box.
        If mInitialized = True Then
            ' Choosing "<custom>" opens the theme designer as a modal dialog owned by this form.
            ' Any other index is shifted back by one to get the theme number before it is applied.
            If cboTheme.SelectedIndex = 0 Then
                frmThemeDesigner.ShowDialog(Me)
            Else
                gColorThemes.CurrentTheme = cboTheme.SelectedIndex - 1
                ' The dialog recolours itself from the new theme colours, then
                ' UpdateAfterThemeChange propagates the theme to the rest of the program.
                BackColor = gThemeColors.DialogBackColor.Color
                Refresh()
                UpdateAfterThemeChange()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This builds an array of installed font family names, one per family, in the order
    ''' InstalledFontCollection.Families returns them.
    ''' </summary>
    Private Function EnumFonts() As String()
        'Retrieve the font information.
        Dim iFontsCount As Integer
        Dim iFamilies As System.Drawing.FontFamily()
        Dim fonts As System.Drawing.Text.InstalledFontCollection
        fonts = New System.Drawing.Text.InstalledFontCollection()

        iFamilies = fonts.Families
        iFontsCount = iFamilies.Length
        ReDim Preserve EnumFonts(iFontsCount - 1)

        For i As Integer = 0 To iFontsCount - 1
            EnumFonts(i) = iFamilies(i).Name
        Next
    End Function

    Private Sub chkContentsOnBottom_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkContentsOnBottom.CheckStateChanged
        'Moves the listbox to the bottom of the screen if the box is checked.
        If mInitialized = True Then
            If chkContentsOnBottom.CheckState = CheckState.Checked Then
                iListboxesOnTop = True
            Else
                iListboxesOnTop = False
            End If

            ' frmMain re-lays out its listboxes immediately, using the flag just set.
            frmMain.RepositionListboxes()
        End If
    End Sub

    Private Sub chkLoadLastIndex_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoadLastIndex.CheckStateChanged
        If mInitialized = True Then
            If chkLoadLastIndex.CheckState = CheckState.Checked Then
                iLoadLastDatabase = True
            Else
                iLoadLastDatabase = False
            End If
        End If
    End Sub

    Private Sub chkShowToolbarText_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowToolbarText.CheckStateChanged
        If mInitialized = True Then
            'Shows or hides the toolbar text on frmMain when the box is checked or unchecked.
            If chkShowToolbarText.CheckState = CheckState.Checked Then
                ' The global is set before frmMain is told to show or hide the toolbar text.
                iIconText = True
                frmMain.ShowToolbarText()
            Else
                iIconText = False
                frmMain.HideToolbarText()
            End If
        End If
    End Sub

    Private Sub chkBackupWhenClosingDB_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBackupWhenClosingDB.CheckStateChanged
        If mInitialized = True Then
            'iBackupAfterClose indicates whether the database is backed up when it is closed.
            If chkBackupWhenClosingDB.Checked = True Then
                iBackupAfterClose = True
            Else
                iBackupAfterClose = False
            End If
        End If
    End Sub

    Private Sub chkBackupOnSchedule_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBackupOnSchedule.CheckStateChanged
        'sets the value of iBackupOnSchedule
        If mInitialized = True Then
            'iBackupOnSchedule indicates whether the database is backed up at regular intervals when it is opened.
            If chkBackupOnSchedule.Checked = True Then
                iBackupOnSchedule = True
            Else
                iBackupOnSchedule = False
            End If
        End If
    End Sub

    Private Sub chkCompactOnClose_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCompactOnClose.CheckStateChanged
        'iCompactOnClose indicates whether the database is compacted when it is closed.
        If mInitialized = True Then
            If chkCompactOnClose.Checked = True Then
                iCompactOnClose = True
            Else
                iCompactOnClose = False
            End If
        End If
    End Sub

    Private Sub spnBackupInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnBackupInterval.ValueChanged
        If mInitialized = True Then
            With spnBackupInterval
                ' Only spinner values from 5 to 60 are stored, multiplied by 60. For example, 10
                ' stores 600. Values 1 to 4, which Load may display, leave iBackupInterval
                ' unchanged.
                If .Value >= 5 And .Value <= 60 Then
                    iBackupInterval = spnBackupInterval.Value * 60
                End If
            End With
        End If
    End Sub

    Private Sub spnMaxBackups_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnMaxBackups.ValueChanged
        If mInitialized = True Then
            With spnMaxBackups
                ' This accepts any value within the spinner's own limits.
                If .Value >= .Minimum And .Value <= .Maximum Then
                    iMaxBackups = spnMaxBackups.Value
                End If
            End With
        End If
    End Sub

    Private Sub chkEnableListboxTooltips_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnableListboxTooltips.CheckStateChanged
        'Enables or disables the listbox tool tips on frmMain when the box is checked or unchecked.
        If mInitialized = True Then
            If chkEnableListboxTooltips.CheckState = CheckState.Checked Then
                iEnableListboxToolTips = True
            Else
                ' Unchecking clears the flag and also calls frmMain.HideToolTip with Nothing.
                ' Checking only sets the flag.
                iEnableListboxToolTips = False
                frmMain.HideToolTip(Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This is handled on Click rather than CheckStateChanged, so the code assignment in Load never
    ''' reaches it. With AutoCheck, the box has already toggled by the time Click runs, so
    ''' CheckState reads the new state.
    ''' </summary>
    Private Sub chkUseReportOptionsFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseReportOptionsFont.Click
        If mInitialized = True Then
            If chkUseReportOptionsFont.CheckState = CheckState.Checked Then
                iUseReportOptionsFont = True
            Else
                iUseReportOptionsFont = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' F1 on the form and the help button both open the same "Preferences" help topic.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested, HelpButton1.ShowHelp
        'Handles button and menu help requests.
        ShowContextHelp("Preferences")
    End Sub

    Private Sub nudLinesInTextbox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLinesInTextbox.ValueChanged
        If mInitialized = True Then
            With nudLinesInTextbox
                If .Value >= .Minimum And .Value <= .Maximum Then
                    iLinesInMultiLineTextbox = nudLinesInTextbox.Value
                    ' After the line count changes, frmMain's contents box is resized so the new
                    ' height applies without reopening.
                    frmMain.txtContents.ForceResize()
                End If
            End With
        End If
    End Sub

    Private Sub chkMultilineCapturesTabs_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMultilineCapturesTabs.CheckStateChanged
        If mInitialized = True Then
            If chkMultilineCapturesTabs.CheckState = CheckState.Checked Then
                iMultilineFieldsCaptureTabs = True
            Else
                iMultilineFieldsCaptureTabs = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like the other check boxes, this writes its global only after Load has finished.
    ''' </summary>
    Private Sub chkOverwriteReports_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverwriteReports.CheckStateChanged
        If mInitialized = True Then
            If chkOverwriteReports.CheckState = CheckState.Checked Then
                iOverwriteReports = True
            Else
                iOverwriteReports = False
            End If
        End If
    End Sub
End Class
