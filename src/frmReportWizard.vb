' A two-step wizard dialog that edits the shared report options (scope, title, include-contents),
' writes an RTF report beside the open database file, and can open it in a detected word
' processor. Load copies the options into the controls, snapshots their serialized form and fills
' the word processor list, and only then sets mLoaded, so the change handlers write back to the
' options only after that initial fill. On closing, the current serialized options are compared
' with the snapshot, and any difference is stored through the database with an undo entry. The
' chosen word processor is remembered by display name and reselected on the next load.
Option Explicit On

Imports Microsoft.Win32

Public Class frmReportWizard
    ''' <summary>
    ''' Set true only at the end of Load, so that control events raised while Load fills the
    ''' controls do not write back into goReportOpts or the preferred word processor.
    ''' </summary>
    Private mLoaded As Boolean = False
    ''' <summary>
    ''' Serialized options captured in Load, compared with the current ones in FormClosing.
    ''' </summary>
    Private mSavedConfig As String = ""

    ''' <summary>
    ''' ToString returns Name, so the combo box shows the display name and the preferred-processor
    ''' search matches against it.
    ''' </summary>
    Public Class WP_Info

        Public Name As String
        Public Path As String

        Public Sub New(ByVal Name As String, ByVal Path As String)
            Me.Name = Name
            Me.Path = Path
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>
    ''' Grown with ReDim Preserve to iNumFound, so slot 0 stays Nothing and entries start at 1; with
    ''' two processors found the array has three slots, filled at 1 and 2.
    ''' </summary>
    Private mWPList() As WP_Info
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Hide does not raise FormClosing, so the option-change check runs only when the form is
        ' actually closed.
        Me.Hide()
    End Sub

    Private Sub frmReportWizard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' See if the report options were changed. If so, log the change.

        Dim msg As String = ""

        ' Passes the new and old serialized options together with an undo ID, so the configuration
        ' change can be undone.
        If goReportOpts.SaveString <> mSavedConfig Then
            frmMain.fDB.PutConfiguration(goReportOpts.SaveString(), mSavedConfig, frmMain.fDB.Undo.GetUndoID("Change Report Configuration"), msg)
        End If
    End Sub

    Private Sub frmReportWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = gThemeColors.DialogBackColor.Color
        CenterFormOverMainWindow(Me)

        ' The wizard always starts on step 1.
        pnlStep1.BringToFront()
        pnlStep2.Visible = False

        ' Save the same options so that we know if they have changed when we hide.
        mSavedConfig = goReportOpts.SaveString()

        If goReportOpts.IncludeContents = True Then
            chkIncludeContents.CheckState = CheckState.Checked
        Else
            chkIncludeContents.CheckState = CheckState.Unchecked
        End If

        Select Case goReportOpts.ReportScope
            Case ReportOptions.ReportScopes.All
                optAll.Checked = True
            Case ReportOptions.ReportScopes.CurrentSelectionWithChildren
                optSelectionWithChildren.Checked = True
            Case ReportOptions.ReportScopes.CurrentSelection
                optSelectionOnly.Checked = True
        End Select

        txtTitle.Text = goReportOpts.Title

        EnumAvailableWordProcessors()

        mLoaded = True
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' The button caption doubles as the step state: "Finish" means step 2 is showing.
        If btnNext.Text = "Finish" Then
            GenerateRTF()
        Else
            ' An empty title keeps the wizard on step 1.
            If txtTitle.Text = "" Then
                MsgBox("You must provide a title for the report.")
            Else
                pnlStep2.Visible = True
                pnlStep2.BringToFront()
                pnlStep1.Visible = False
                btnNext.Text = "Finish"
                btnBack.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        btnNext.Text = "Next >"
        pnlStep1.Visible = True
        pnlStep1.BringToFront()
        pnlStep2.Visible = False

        btnBack.Enabled = False
        btnNext.Enabled = True
    End Sub

    Private Sub btnReportConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportConfiguration.Click
        ' Set up the report format and options...
        frmReportOptions.ShowDialog()
    End Sub

    Private Sub Option_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged, optSelectionOnly.CheckedChanged, optSelectionWithChildren.CheckedChanged
        'Toggles the Report Setting variables accordingly
        If mLoaded Then
            ' CheckedChanged fires on both the option being cleared and the one being set, so only
            ' a checked option assigns a scope; the last event leaves the scope matching the
            ' selected button.
            If optAll.Checked Then goReportOpts.ReportScope = ReportOptions.ReportScopes.All
            If optSelectionOnly.Checked Then goReportOpts.ReportScope = ReportOptions.ReportScopes.CurrentSelection
            If optSelectionWithChildren.Checked Then goReportOpts.ReportScope = ReportOptions.ReportScopes.CurrentSelectionWithChildren
        End If
    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        'Sets the custom title that the users enteres as a report option
        If mLoaded Then
            goReportOpts.Title = txtTitle.Text
        End If
    End Sub

    Private Sub chkIncludeContents_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncludeContents.CheckStateChanged
        'Adds the contents of the morsel to the report if option is checked
        If mLoaded Then
            If chkIncludeContents.CheckState = CheckState.Checked Then
                goReportOpts.IncludeContents = True
            Else
                goReportOpts.IncludeContents = False
            End If
        End If
    End Sub

    Private Sub GenerateRTF()
        Dim di As FilerDatabase.FilerDocPathInfo = frmMain.fDB.FileInfo
        ' The report sits beside the database with the same base name, for example folder C:\Notes
        ' and name Work give C:\Notes\Work.rtf.
        Dim fName As String = di.Folder & "\" & di.NameOnly & ".rtf"
        di = Nothing

        Dim fi As New System.IO.FileInfo(fName)

        If Not IsNothing(fi) Then
            ' The prompt appears only when the file exists and the overwrite flag is off;
            ' answering No hides the wizard without generating anything.
            If fi.Exists And Not iOverwriteReports Then
                If MsgBox("The report '" & fi.Name & "' already exists. Would you like to overwrite it?" & vbCrLf & vbCrLf & _
                          "Please note that each time you create a report, it overwrites the previous one you created. Choosing YES will therefore overwrite the most recent report you generated from this NoteFiler database and you will lose all editing, if any, that you have done to it.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Overwrite?") = MsgBoxResult.No Then
                    Me.Hide()
                    Exit Sub
                End If
            End If
        End If

        goReportGen.GenerateReport(fName, frmMain.fDB)

        ' The placeholder string is the only non-WP_Info item, so any other selection can be cast;
        ' the file name is quoted so paths with spaces reach the program as one argument.
        If cboOpenWith.SelectedItem.ToString <> "<No word processor found>" Then
            Dim wp As WP_Info
            wp = CType(cboOpenWith.SelectedItem, WP_Info)
            Shell(wp.Path & " """ & fName & """", AppWinStyle.NormalFocus)
        End If

        Me.Hide()
    End Sub

#Region "Word Processor"
    '---- Shared stuff -------
    Private Function GetWordPerfectPath() As String
        ' Format: HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\App Paths\wpwin16.exe
        Dim i As Integer = 30
        Dim sAppName As String = ""
        Dim sAppPath As String = ""

        ' Tries wpwin30 down to wpwin10 inclusive and returns the first non-empty App Paths
        ' default value, so the highest-numbered installed version wins.
        Do
            sAppName = "wpwin" & i
            sAppPath = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\App Paths\" & sAppName & ".exe", "", ""))

            If sAppPath <> "" Then
                Return sAppPath
            End If
            i -= 1
        Loop Until i < 10

        Return ""           ' Not found
    End Function

    Public Sub EnumAvailableWordProcessors()
        ' MS Word path = "Software\Microsoft\Windows\CurrentVersion\App Paths\WinWord.exe", ""  (default key value)
        ' OOo Writer = "Software\Microsoft\Windows\CurrentVersion\App Paths\swriter.exe", ""  (default is path, not exe)
        ' WP = "Software\Microsoft\Windows\CurrentVersion\App Paths\wpwin16.exe", ""

        Dim iNumFound As Integer = 0
        Dim wordPath As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\App Paths\WinWord.exe", "", ""))
        Dim oooPath As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\App Paths\swriter.exe", "", ""))
        Dim wpPath As String = GetWordPerfectPath()

        ' Items are added in a fixed order: Word, then Writer, then WordPerfect.
        cboOpenWith.Items.Clear()

        If wordPath <> "" Then
            iNumFound += 1
            ReDim Preserve mWPList(iNumFound)

            Dim wp As New WP_Info("Microsoft Word", wordPath)
            mWPList(iNumFound) = wp
            cboOpenWith.Items.Add(wp)
        End If

        If oooPath <> "" Then
            iNumFound += 1
            ReDim Preserve mWPList(iNumFound)

            Dim wp As New WP_Info("OpenOffice Writer", oooPath)
            mWPList(iNumFound) = wp
            cboOpenWith.Items.Add(wp)
        End If

        If wpPath <> "" Then
            iNumFound += 1
            ReDim Preserve mWPList(iNumFound)

            Dim wp As New WP_Info("Word Perfect", wpPath)
            mWPList(iNumFound) = wp
            cboOpenWith.Items.Add(wp)
        End If

        ' The placeholder keeps index 0 valid when nothing was found.
        If cboOpenWith.Items.Count = 0 Then
            cboOpenWith.Items.Add("<No word processor found>")
        End If
        ' During Load, mLoaded is still false, so the SelectedIndexChanged this raises does not
        ' overwrite the stored preference before the search below.
        cboOpenWith.SelectedIndex = 0

        ' Matching is by display text, so a remembered processor that is no longer installed
        ' leaves the first item selected.
        If iPreferredWordProcessor <> "" Then

            ' Search for preferred word processor...
            For i As Integer = 0 To cboOpenWith.Items.Count - 1
                If cboOpenWith.Items(i).ToString = iPreferredWordProcessor Then
                    cboOpenWith.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub cboOpenWith_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOpenWith.SelectedIndexChanged
        If mLoaded Then
            ' Stores the display text, for example "Microsoft Word" or the placeholder, which
            ' EnumAvailableWordProcessors later matches against.
            iPreferredWordProcessor = cboOpenWith.SelectedItem.ToString
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Handles both the help button and the form's HelpRequested event (F1), showing the same help
    ''' topic.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles HelpButton1.ShowHelp, MyBase.HelpRequested
        ' Shows the Help page
        ShowContextHelp("ReportWizard")
    End Sub
End Class
