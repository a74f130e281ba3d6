' A dialog that edits the shared report options object in place. Load points RptOptions at
' goReportOpts, snapshots its serialized form and fills the controls: four per-level sets
' (cabinet, drawer, folder, item) plus the contents, header and page-layout controls. Each
' control's change handler then writes straight back into RptOptions. The per-level controls sit
' in parallel arrays indexed 0–3, and the shared handlers take the index from the selected tab. On
' closing, the current serialized options are compared with the snapshot; if they differ they are
' stored with an undo ID, and template fields are updated when the contents font changed.
Imports System.Drawing.Printing

Public Class frmReportOptions
#Region "Class-level variables"
    ''' <summary>
    ''' Font family names from EnumFonts, filled in Load before any Init routine runs; the combo
    ''' boxes and IsFont both read from it.
    ''' </summary>
    Private mFonts() As String
    ''' <summary>
    ''' Each per-level array below has four slots (upper bound 3), indexed 0 cabinet, 1 drawer, 2
    ''' folder, 3 item, the same order as ConfigPage and as the tab indexes that GetLevel returns.
    ''' </summary>
    Private mFontName(3) As SSComboBox
    Private mFontSize(3) As SSComboBox
    Private mBold(3) As SSCheckBox
    Private mItalic(3) As SSCheckBox
    Private mUnderline(3) As SSCheckBox
    Private mIndent(3) As SSNumericUpDown
    Private mSpaceBefore(3) As SSNumericUpDown
    Private mSpaceAfter(3) As SSNumericUpDown
    Private mPageBreak(3) As SSComboBox
    ''' <summary>
    ''' Serialized options captured in Load before any edit; FormClosing compares against it to
    ''' decide whether to save, and passes it on as the prior configuration.
    ''' </summary>
    Private mSavedConfig As String = ""
    ''' <summary>
    ''' Set to goReportOpts in Load; ReportOptions is a reference type (the Is test in FormClosing
    ''' requires one), so every handler edit changes the shared instance immediately.
    ''' </summary>
    Private RptOptions As ReportOptions
    ''' <summary>
    ''' True while code is filling controls; every change handler exits at once when it is set, so
    ''' programmatic assignments are not written back into RptOptions.
    ''' </summary>
    Private mInitializing As Boolean = False
#End Region
    ''' <summary>
    ''' Values 0–3 line up with the indexes of the per-level control arrays and of ItemOptions.
    ''' </summary>
    Public Enum ConfigPage
        cpCabinet
        cpDrawer
        cpFolder
        cpItem
    End Enum
#Region "Event sinks"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click


        ' Margins, page size and orientation are copied from their controls only here; the other
        ' settings are written by their handlers as they change, and the database save happens in
        ' FormClosing, raised by Close.
        SaveMarginsAndPageSize()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on every close, whatever the DialogResult, so edits the handlers already wrote into
    ''' RptOptions are persisted whenever the serialized form differs from the snapshot.
    ''' </summary>
    Private Sub frmReportOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim OpString As String
        Dim PriorOp As Integer
        Dim Dummy As Boolean

        OpString = ""
        PriorOp = -1
        Dummy = False

        ' Compares whole serialized configurations; an unchanged dialog gives equal strings and
        ' skips all database work.
        If RptOptions.SaveString <> mSavedConfig Then
            'Save report configuration to database
            PriorOp = frmMain.fDB.Undo.GetUndoID("Change Report Configuration")
            frmMain.fDB.PutConfiguration(RptOptions.SaveString, mSavedConfig, PriorOp, OpString)
            Dim copyOpts As New ReportOptions
            If Not copyOpts Is Nothing Then
                ' Rebuilds the options as they were on entry, so the old contents font can be
                ' compared with the new one.
                copyOpts.ReadFromString(mSavedConfig)
                If RptOptions.ContentsOptions.FontName <> copyOpts.ContentsOptions.FontName Then
                    Dummy = True
                End If
                If RptOptions.ContentsOptions.FontSize <> copyOpts.ContentsOptions.FontSize Then
                    Dummy = True
                End If
                ' Dummy is True when the contents font name or size differs, for example size 10
                ' on entry and 12 now; only then are plain-text template fields changed.
                If Dummy Then
                    TemplateSubs.ChangeFontForPlainTextTemplateFields(frmMain.fDB, PriorOp)
                End If
                copyOpts = Nothing
            End If
        End If
    End Sub
    Private Sub frmReportOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Help.ShowContextHelp("ReportOptions")
    End Sub
    Private Sub frmReportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Tab page 0 gets DialogBackColor2 here; other pages get it when selected, in
        ' TabControl1_SelectedIndexChanged.
        Me.BackColor = GlobalVars.gThemeColors.DialogBackColor.Color
        TabControl1.TabPages.Item(0).BackColor = GlobalVars.gThemeColors.DialogBackColor2.Color

        RptOptions = goReportOpts
        ' Taken before any control is filled, so the snapshot holds the options as they were on
        ' entry.
        mSavedConfig = RptOptions.SaveString

        'Set up arrays
        mFonts = EnumFonts()

        ' The arrays must be filled before the InitItemSettings loop; it and the shared handlers
        ' reach the per-level controls only through them.
        mFontName(0) = cboCabinetFont
        mFontName(1) = cboDrawerFont
        mFontName(2) = cboFolderFont
        mFontName(3) = cboItemFont

        mFontSize(0) = cboCabinetFontSize
        mFontSize(1) = cboDrawerFontSize
        mFontSize(2) = cboFolderFontSize
        mFontSize(3) = cboItemFontSize

        mBold(0) = chkCabinetBold
        mBold(1) = chkDrawerBold
        mBold(2) = chkFolderBold
        mBold(3) = chkItemBold

        mItalic(0) = chkCabinetItalic
        mItalic(1) = chkDrawerItalic
        mItalic(2) = chkFolderItalic
        mItalic(3) = chkItemItalic

        mUnderline(0) = chkCabinetUnderline
        mUnderline(1) = chkDrawerUnderline
        mUnderline(2) = chkFolderUnderline
        mUnderline(3) = chkItemUnderline

        mPageBreak(0) = cboCabinetPageBreaks
        mPageBreak(1) = cboDrawerPageBreaks
        mPageBreak(2) = cboFolderPageBreaks
        mPageBreak(3) = cboItemPageBreaks

        mSpaceBefore(0) = spnCabinetSpaceBefore
        mSpaceBefore(1) = spnDrawerSpaceBefore
        mSpaceBefore(2) = spnFolderSpaceBefore
        mSpaceBefore(3) = spnItemSpaceBefore

        mSpaceAfter(0) = spnCabinetSpaceAfter
        mSpaceAfter(1) = spnDrawerSpaceAfter
        mSpaceAfter(2) = spnFolderSpaceAfter
        mSpaceAfter(3) = spnItemSpaceAfter

        mIndent(0) = spnCabinetIndent
        mIndent(1) = spnDrawerIndent
        mIndent(2) = spnFolderIndent
        mIndent(3) = spnItemIndent

        For I As Integer = 0 To 3
            InitItemSettings(I)
        Next I

        'Contents tab
        InitContentsListboxes()
        InitMarginsAndHeader()
        InitContentsSettings()

        ' Runs last, so labels copy the back colors already set above.
        UpdateLabelBackColors(Me)
    End Sub

    ''' <summary>
    ''' Loads contents indent, spacing, rule lines and font enforcement under mInitializing; the
    ''' contents font name and size are selected in InitContentsListboxes instead.
    ''' </summary>
    Private Sub InitContentsSettings()

        Dim TempOpts As ReportOptions.ContentsConfig

        mInitializing = True
        TempOpts = RptOptions.ContentsOptions

        spnContentsIndent.Value = TempOpts.Indent
        spnContentsSpaceBefore.Value = TempOpts.SpaceBeforeBody
        spnContentsSpaceAfter.Value = TempOpts.SpaceAfterBody
        chkLineBefore.Checked = TempOpts.LineAbove
        chkLineAfter.Checked = TempOpts.LineBelow
        ' EnforceOptions is used directly as the list index, so its values must be 0, 1, 2 in the
        ' order of the items added in InitContentsListboxes.
        cboEnforceFont.SelectedIndex = TempOpts.EnforceOptions

        TempOpts = Nothing
        mInitializing = False


    End Sub
    ''' <summary>
    ''' Fills one level's controls from ItemOptions(Level), for Level 0–3; Load calls it once per
    ''' level, after mFonts and the control arrays are set.
    ''' </summary>
    Private Sub InitItemSettings(ByVal Level As Integer)

        Dim I As Integer

        mInitializing = True

        'Setup font name ComboBox
        mFontName(Level).Items.Clear()
        For I = 0 To UBound(mFonts)
            mFontName(Level).Items.Add(mFonts(I))
        Next I
        With mFontName(Level)
            For I = 0 To .Items.Count - 1
                ' Exact, case-sensitive match; if the stored name is not in the font list, nothing
                ' is chosen here.
                If .Items(I).ToString = RptOptions.ItemOptions(Level).FontName Then
                    .Text = .Items(I).ToString
                    Exit For
                End If
            Next I
        End With

        mFontSize(Level).Items.Clear()
        ' Sizes 6 through 20, 15 entries. The stored size is matched as text, so a size outside
        ' that range leaves no item selected.
        For I = 6 To 20
            mFontSize(Level).Items.Add(CStr(I))
        Next I
        With mFontSize(Level)
            For I = 0 To .Items.Count - 1
                If .Items.Item(I).ToString = CStr(RptOptions.ItemOptions(Level).FontSize) Then
                    .SelectedIndex = I
                    Exit For
                End If
            Next I
        End With

        ' The list is rebuilt on each call; item positions 0–2 are the PageBreak values used when
        ' selecting below and when casting back in the page-break handler.
        With mPageBreak(Level).Items
            .Clear()
            .Add("Never")
            .Add("Always")
            .Add("If prior article has contents")
        End With

        With RptOptions
            If .ItemOptions(Level).Bold Then
                mBold(Level).CheckState = Windows.Forms.CheckState.Checked
            Else
                mBold(Level).CheckState = Windows.Forms.CheckState.Unchecked
            End If

            If .ItemOptions(Level).Italic Then
                mItalic(Level).CheckState = Windows.Forms.CheckState.Checked
            Else
                mItalic(Level).CheckState = Windows.Forms.CheckState.Unchecked
            End If

            If .ItemOptions(Level).Underline Then
                mUnderline(Level).CheckState = Windows.Forms.CheckState.Checked
            Else
                mUnderline(Level).CheckState = Windows.Forms.CheckState.Unchecked
            End If

            ' Relies on PageBreak being 0, 1 or 2, and on the list having been filled just above.
            mPageBreak(Level).SelectedIndex = .ItemOptions(Level).PageBreak
            mSpaceBefore(Level).Value = .ItemOptions(Level).SpaceBefore
            mSpaceAfter(Level).Value = .ItemOptions(Level).SpaceAfter
            mIndent(Level).Value = .ItemOptions(Level).Indent
        End With

        mInitializing = False
    End Sub
    ''' <summary>
    ''' Fills the contents and header font and size lists, selects the stored values and builds the
    ''' enforcement list. It does not set mInitializing, so the selections raise the text handlers,
    ''' which store the value just selected back into RptOptions.
    ''' </summary>
    Private Sub InitContentsListboxes()
        Dim I As Integer

        cboContentsFont.Items.Clear()
        cboContentsFontSize.Items.Clear()
        cboHeaderFont.Items.Clear()
        cboHeaderFontSize.Items.Clear()

        For I = 0 To UBound(mFonts)
            cboContentsFont.Items.Add(mFonts(I))
            cboHeaderFont.Items.Add(mFonts(I))
        Next I

        'Font sizes for contents
        For I = 6 To 20
            cboContentsFontSize.Items.Add(CStr(I))
        Next I

        'Font sizes for headers
        For I = 8 To 20
            cboHeaderFontSize.Items.Add(CStr(I))
        Next I
        For I = 22 To 40 Step 2
            cboHeaderFontSize.Items.Add(CStr(I))
        Next I

        With cboContentsFont
            For I = 0 To .Items.Count - 1
                If .Items.Item(I).ToString = RptOptions.ContentsOptions.FontName Then
                    .Text = .Items.Item(I).ToString
                    Exit For
                End If
            Next I
        End With

        With cboContentsFontSize
            For I = 0 To .Items.Count - 1
                If .Items.Item(I).ToString = CStr(RptOptions.ContentsOptions.FontSize) Then
                    .SelectedIndex = I
                    Exit For
                End If
            Next I
        End With

        With cboHeaderFont
            For I = 0 To .Items.Count - 1
                If .Items.Item(I).ToString = RptOptions.HeaderFont Then
                    .Text = .Items.Item(I).ToString
                    Exit For
                End If
            Next I
        End With

        With cboHeaderFontSize
            For I = 0 To .Items.Count - 1
                If .Items(I).ToString = CStr(RptOptions.HeaderFontSize) Then
                    .SelectedIndex = I
                    Exit For
                End If
            Next I
        End With

        ' Same order as the index-to-FontEnforceOptions mapping in
        ' cboEnforceFont_SelectedIndexChanged.
        With cboEnforceFont.Items
            .Clear()
            .Add("Don't enforce in reports")
            .Add("Enforce font size only")
            .Add("Enforce font size and name")
        End With
    End Sub

    ''' <summary>
    ''' Also runs without mInitializing, so setting the page-number and date boxes raises their
    ''' handlers, which write the same values back.
    ''' </summary>
    Private Sub InitMarginsAndHeader()
        Dim TempOpts As ReportOptions.PageAttributes

        TempOpts = RptOptions.PageLayout

        spnTopMargin.Value = TempOpts.TopMargin
        spnBottomMargin.Value = TempOpts.BottomMargin
        spnLeftMargin.Value = TempOpts.LeftMargin
        spnRightMargin.Value = TempOpts.RightMargin
        spnWidth.Value = TempOpts.PageWidth
        spnHeight.Value = TempOpts.PageHeight

        chkNumberPages.Checked = TempOpts.NumberPages
        chkDatePages.Checked = TempOpts.DatePages
        chkLandscape.Checked = TempOpts.Landscape
        TempOpts = Nothing
    End Sub

    ''' <summary>
    ''' Copies the spinners and the landscape box into the PageAttributes returned by
    ''' RptOptions.PageLayout. NumberPages and DatePages are left out because their own handlers
    ''' write them as they change.
    ''' </summary>
    Private Sub SaveMarginsAndPageSize()
        Dim TempOpts As ReportOptions.PageAttributes
        TempOpts = RptOptions.PageLayout
        TempOpts.TopMargin = spnTopMargin.Value
        TempOpts.LeftMargin = spnLeftMargin.Value
        TempOpts.BottomMargin = spnBottomMargin.Value
        TempOpts.RightMargin = spnRightMargin.Value
        TempOpts.PageWidth = spnWidth.Value
        TempOpts.PageHeight = spnHeight.Value
        TempOpts.Landscape = chkLandscape.Checked
        TempOpts = Nothing
    End Sub
    ''' <summary>
    ''' The cb argument is not used; the level is the selected tab's index when it is below 4, and
    ''' any later tab gives 0. For example, toggling bold while tab index 2 is showing edits level
    ''' 2, the folder settings. A per-level control's change is therefore stored under its own level
    ''' only while its tab is selected.
    ''' </summary>
    Private Function GetLevel(ByVal cb As Object) As Integer
        If TabControl1.SelectedIndex < 4 Then
            Return TabControl1.SelectedIndex
        Else
            Return 0
        End If
    End Function

    Private Sub Bold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCabinetBold.CheckedChanged, _
        chkDrawerBold.CheckedChanged, chkFolderBold.CheckedChanged, chkItemBold.CheckedChanged
        ' Every handler below starts with this same guard.
        If mInitializing = True Then Exit Sub
        Dim Lvl As Integer

        Lvl = GetLevel(sender)
        If mBold(Lvl).CheckState = CheckState.Checked Then
            RptOptions.ItemOptions(Lvl).Bold = True
        Else
            RptOptions.ItemOptions(Lvl).Bold = False
        End If
    End Sub

    Private Sub Italic_CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCabinetItalic.CheckedChanged, _
         chkDrawerItalic.CheckedChanged, chkFolderItalic.CheckedChanged, chkItemItalic.CheckedChanged
        If mInitializing = True Then Exit Sub
        Dim Lvl As Integer

        Lvl = GetLevel(sender)
        If mItalic(Lvl).CheckState = CheckState.Checked Then
            RptOptions.ItemOptions(Lvl).Italic = True
        Else
            RptOptions.ItemOptions(Lvl).Italic = False
        End If
    End Sub

    Private Sub Underline_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCabinetUnderline.CheckedChanged, _
        chkDrawerUnderline.CheckedChanged, chkFolderUnderline.CheckedChanged, chkItemUnderline.CheckedChanged
        If mInitializing = True Then Exit Sub
        Dim Lvl As Integer

        Lvl = GetLevel(sender)
        If mUnderline(Lvl).CheckState = CheckState.Checked Then
            RptOptions.ItemOptions(Lvl).Underline = True
        Else
            RptOptions.ItemOptions(Lvl).Underline = False
        End If
    End Sub

    ''' <summary>
    ''' The CType cast needs each sender to be a NumericUpDown; the stored level again comes from
    ''' the selected tab.
    ''' </summary>
    Private Sub spnSpaceBefore_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnCabinetSpaceBefore.ValueChanged, _
        spnDrawerSpaceBefore.ValueChanged, spnFolderSpaceBefore.ValueChanged, spnItemSpaceBefore.ValueChanged
        If mInitializing = True Then Exit Sub
        RptOptions.ItemOptions(GetLevel(sender)).SpaceBefore = CType(sender, NumericUpDown).Value
    End Sub

    Private Sub spnSpaceAfter_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnCabinetSpaceAfter.ValueChanged, _
        spnDrawerSpaceAfter.ValueChanged, spnFolderSpaceAfter.ValueChanged, spnItemSpaceAfter.ValueChanged
        If mInitializing = True Then Exit Sub
        RptOptions.ItemOptions(GetLevel(sender)).SpaceAfter = CType(sender, NumericUpDown).Value
    End Sub

    Private Sub spnIndent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnCabinetIndent.ValueChanged, _
        spnDrawerIndent.ValueChanged, spnFolderIndent.ValueChanged, spnItemIndent.ValueChanged
        If mInitializing = True Then Exit Sub
        RptOptions.ItemOptions(GetLevel(sender)).Indent = CType(sender, NumericUpDown).Value
    End Sub

    ''' <summary>
    ''' Writes directly into RptOptions.PageLayout, because SaveMarginsAndPageSize does not copy
    ''' this box.
    ''' </summary>
    Private Sub chkDatePages_CheckChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatePages.CheckedChanged
        If mInitializing = True Then Exit Sub
        If chkDatePages.CheckState = CheckState.Checked Then
            RptOptions.PageLayout.DatePages = True
        Else
            RptOptions.PageLayout.DatePages = False
        End If
    End Sub

    Private Sub chkNumberPages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNumberPages.CheckedChanged
        If mInitializing = True Then Exit Sub
        If chkNumberPages.CheckState = CheckState.Checked Then
            RptOptions.PageLayout.NumberPages = True
        Else
            RptOptions.PageLayout.NumberPages = False
        End If
    End Sub
    ''' <summary>
    ''' Case-insensitive lookup, with both sides passed through LCase. On a match, MatchingFont gets
    ''' the list's own spelling, so a name typed all in lower case is stored with the list's
    ''' capitals. On no match it returns False and leaves MatchingFont alone, so callers store
    ''' nothing.
    ''' </summary>
    Private Function IsFont(ByVal Text As String, ByRef MatchingFont As String) As Boolean

        'Returns TRUE if the supplied text matches one of the available fonts
        'and returns that font's name in MatchingFont
        Dim I As Integer

        Text = LCase(Text)
        For I = 0 To mFonts.GetUpperBound(0)
            If LCase(mFonts(I)) = Text Then
                MatchingFont = mFonts(I)
                Return True
            End If
        Next I
        Return False
    End Function

    Private Sub cboHeaderFont_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHeaderFont.TextChanged
        If mInitializing = True Then Exit Sub
        Dim S As String
        S = ""
        If IsFont(CType(sender, ComboBox).Text, S) = True Then
            RptOptions.HeaderFont = S
        End If
    End Sub

    Private Sub FontName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCabinetFont.TextChanged, _
        cboDrawerFont.TextChanged, cboFolderFont.TextChanged, cboItemFont.TextChanged
        If mInitializing = True Then Exit Sub
        Dim S As String

        S = ""
        ' A partly typed name fails IsFont, so the previously stored font remains until the text
        ' matches a full name.
        If IsFont(CType(sender, ComboBox).Text, S) = True Then
            RptOptions.ItemOptions(GetLevel(sender)).FontName = S
        End If
    End Sub

    ' The size lists are drop-down lists: under Mono choosing an item raises only SelectedIndexChanged.
    Private Sub cboHeaderFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHeaderFontSize.TextChanged, cboHeaderFontSize.SelectedIndexChanged
        If mInitializing = True Then Exit Sub
        ' The text is converted with CSng; every list entry is a whole-number string.
        RptOptions.HeaderFontSize = CSng(cboHeaderFontSize.Text)
    End Sub

    Private Sub FontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCabinetFontSize.TextChanged, _
        cboDrawerFontSize.TextChanged, cboFolderFontSize.TextChanged, cboItemFontSize.TextChanged, cboCabinetFontSize.SelectedIndexChanged, cboDrawerFontSize.SelectedIndexChanged, cboFolderFontSize.SelectedIndexChanged, cboItemFontSize.SelectedIndexChanged
        If mInitializing = True Then Exit Sub
        Dim Lvl As Integer
        Lvl = GetLevel(sender)
        ' Reads the text from the array slot of the selected tab's level, not from sender, and
        ' converts it to Int32.
        RptOptions.ItemOptions(Lvl).FontSize = CType(mFontSize(Lvl).Text, Int32)
    End Sub

    Private Sub cboCabinetPageBreaks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCabinetPageBreaks.SelectedIndexChanged, _
        cboDrawerPageBreaks.SelectedIndexChanged, cboFolderPageBreaks.SelectedIndexChanged, cboItemPageBreaks.SelectedIndexChanged
        If mInitializing = True Then Exit Sub
        Dim Lvl As Integer
        Lvl = GetLevel(sender)
        ' Index 0 Never, 1 Always, 2 If prior article has contents, cast straight to
        ' PageBreakOptions, so the enum order must match the list order.
        RptOptions.ItemOptions(Lvl).PageBreak = CType(mPageBreak(Lvl).SelectedIndex, ReportOptions.ItemConfig.PageBreakOptions)
    End Sub

    Private Sub spnContentsIndent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnContentsIndent.ValueChanged
        If mInitializing = True Then Exit Sub
        ' Contents settings have a single set of controls, so no level lookup is needed.
        RptOptions.ContentsOptions.Indent = CType(sender, NumericUpDown).Value
    End Sub

    Private Sub spnContentsSpaceAfter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnContentsSpaceAfter.ValueChanged
        If mInitializing = True Then Exit Sub
        RptOptions.ContentsOptions.SpaceAfterBody = CType(sender, NumericUpDown).Value
    End Sub

    Private Sub spnContentsSpaceBefore_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnContentsSpaceBefore.ValueChanged
        If mInitializing = True Then Exit Sub
        RptOptions.ContentsOptions.SpaceBeforeBody = CType(sender, NumericUpDown).Value
    End Sub

    Private Sub cboContentsFont_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboContentsFont.TextChanged
        If mInitializing = True Then Exit Sub
        Dim S As String
        S = ""
        If IsFont(CType(sender, ComboBox).Text, S) = True Then
            RptOptions.ContentsOptions.FontName = S
        End If
    End Sub

    Private Sub cboContentsFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboContentsFontSize.TextChanged, cboContentsFontSize.SelectedIndexChanged
        If mInitializing = True Then Exit Sub
        RptOptions.ContentsOptions.FontSize = CSng(cboContentsFontSize.Text)
    End Sub

    Private Sub chkLineBefore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLineBefore.CheckedChanged
        If mInitializing = True Then Exit Sub
        If chkLineBefore.CheckState = CheckState.Checked Then
            RptOptions.ContentsOptions.LineAbove = True
        Else
            RptOptions.ContentsOptions.LineAbove = False
        End If
    End Sub

    Private Sub chkLineAfter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLineAfter.CheckedChanged
        If mInitializing = True Then Exit Sub
        If chkLineAfter.CheckState = CheckState.Checked Then
            RptOptions.ContentsOptions.LineBelow = True
        Else
            RptOptions.ContentsOptions.LineBelow = False
        End If
    End Sub

    Private Sub ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowContextHelp("ReportOptions")
    End Sub
    Private Sub cboEnforceFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEnforceFont.SelectedIndexChanged
        If mInitializing = True Then Exit Sub
        ' An index outside 0–2, such as -1 when nothing is selected, leaves EnforceOptions
        ' unchanged.
        Select Case cboEnforceFont.SelectedIndex
            Case 0
                RptOptions.ContentsOptions.EnforceOptions = ReportOptions.ContentsConfig.FontEnforceOptions.DontEnforce
            Case 1
                RptOptions.ContentsOptions.EnforceOptions = ReportOptions.ContentsConfig.FontEnforceOptions.EnforceFontSizeOnly
            Case 2
                RptOptions.ContentsOptions.EnforceOptions = ReportOptions.ContentsConfig.FontEnforceOptions.EnforceFontNameAndSize
        End Select
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(13) is Enter: it takes the same path as OK, copying margins and closing, and Handled
        ' marks the key as dealt with.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Call btnOK_Click(sender, New System.EventArgs)
        End If
    End Sub
#End Region

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Colors only the page just selected; page 0 was colored in Load.
        TabControl1.TabPages.Item(TabControl1.SelectedIndex).BackColor = GlobalVars.gThemeColors.DialogBackColor2.Color
    End Sub

    ''' <summary>
    ''' Recursively walks a control tree. Labels whose parent is an SSGroupBox take GroupBackColor,
    ''' other labels copy their parent's BackColor, and any other control with children is descended
    ''' into. Any exception ends the walk silently, leaving labels colored so far as they are.
    ''' </summary>
    Public Sub UpdateLabelBackColors(ByVal Parent As Object)
        Dim ctl As Control
        If IsNothing(Parent) = False Then
            Try
                ' Form derives from Control, so forms take this branch; the Control branch does
                ' the same work for every other container.
                If TypeOf Parent Is Form Then
                    For Each ctl In DirectCast(Parent, Form).Controls
                        If TypeOf ctl Is Label Then
                            With DirectCast(ctl, Label)
                                If IsNothing(.Parent) = False Then
                                    If TypeOf .Parent Is SSGroupBox Then
                                        .BackColor = GlobalVars.gThemeColors.GroupBackColor.Color
                                    Else
                                        .BackColor = .Parent.BackColor
                                    End If
                                End If
                            End With
                        Else
                            If ctl.Controls.Count > 0 Then
                                UpdateLabelBackColors(ctl)
                            End If
                        End If
                    Next
                ElseIf TypeOf Parent Is Control Then
                    For Each ctl In DirectCast(Parent, Control).Controls
                        If TypeOf ctl Is Label Then
                            With DirectCast(ctl, Label)
                                If IsNothing(.Parent) = False Then
                                    If TypeOf .Parent Is SSGroupBox Then
                                        .BackColor = GlobalVars.gThemeColors.GroupBackColor.Color
                                    Else
                                        .BackColor = .Parent.BackColor
                                    End If
                                End If
                            End With
                        Else
                            If ctl.Controls.Count > 0 Then
                                UpdateLabelBackColors(ctl)
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The form's help button, HelpRequested and Help_Button all open the same ReportOptions topic.
    ''' </summary>
    Private Sub HelpButton_ShowHelp(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Help_Button.ShowHelp
        Help.ShowContextHelp("ReportOptions")
    End Sub

End Class
