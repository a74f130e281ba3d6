Option Strict On
Option Explicit On
Imports System.Data.OleDb


Public Class frmReplace

    'following event will retrieve references to Filer objects
    Public Event QueryFilerData(ByRef fDB As FilerDatabase)

    Private fDB As FilerDatabase

    Private mFindReplace As New FindReplace
    Private mContents As RichTextBox
    Private mLabel As RichTextBox
    Private mOpts As New FindReplace.Options
    Private mScope As New FindReplace.Scope
    Private mLocalTemplates As Templates = Nothing
    Private mFindData As FindReplace.FindData = Nothing
    Private mReplaceAllMode As Boolean = False

    'Following declaration is used for replace all in order to display last found article
    Private mLastFoundID As Integer = -1

    'find text locating process
    Private Function Find(ByVal Quiet As Boolean) As Boolean
        Dim IsFindSuccessful As Boolean = False

        DisableFindButton()
        InitializeScope()
        InitializeOptions()
        mFindData = mFindReplace.Find(txtFindWhat.Text, mOpts, mScope, lblLabelRTF.RTB(), lblContentsRTF.RTB())

        If IsNothing(mFindData) OrElse mFindData.Canceled = False Then

            If Not IsNothing(mFindData) Then

                If mFindData.Found = True Then

                    IsFindSuccessful = True

                    mLabel = mFindData.LabelRTB
                    ' The label box comes from the find result, but contents are always shown in
                    ' this dialog's own box.
                    mContents = lblContentsRTF.RTB()
                    PositionAndResizeLabelAndContents()
                    Dim rpi As FindReplace.ReplaceInfo = mFindData.ReplaceData
                    ' Only the box that holds the match gets a selection; the offset and length
                    ' come from the find result.
                    Select Case rpi.LocationType
                        Case FindReplace.LocationTypes.Label
                            mLabel.SelectionStart = rpi.StartOffset
                            mLabel.SelectionLength = rpi.TextLength
                        Case FindReplace.LocationTypes.Contents
                            mContents.SelectionStart = rpi.StartOffset
                            mContents.SelectionLength = rpi.TextLength
                    End Select
                    EnableReplace()

                    'keep id for replace all purposes
                    mLastFoundID = mFindData.ReplaceData.ArticleID

                    'display last found article
                    If Not mReplaceAllMode Then
                        frmMain.ShowItemGivenID(mFindData.ReplaceData.ArticleID, False)
                    End If

                Else
                    DisableReplace()

                    'No match found, so exit
                    If Quiet = False Then
                        ' FindCount tells "nothing ever matched" apart from "no further matches".
                        If mFindData.FindCount = 0 Then
                            MsgBox("No matching records found.")
                        Else
                            MsgBox("No more matching records found.")
                        End If
                    End If

                    'can't just hide these boxes - something screws up and label box can't be viewed
                    If Not IsNothing(mContents) Then
                        mContents.Visible = False
                    End If
                    If Not IsNothing(mLabel) Then
                        mLabel.Visible = False
                    End If
                    ' After a failed search the find state is reset, so the next Find starts over.
                    mFindReplace.Reset(False)

                End If

            End If
        Else
            MsgBox("Search Canceled.")
        End If

        EnableFindButton()

        Find = IsFindSuccessful

    End Function

    ''' <summary>
    ''' A single replace gets its own undo ID and is saved at once, before the next match is sought.
    ''' </summary>
    Private Sub Replace(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click

        'Replace selected text with new text.
        mFindReplace.Replace(mFindData, txtReplaceWith.Text, fDB.Undo.GetUndoID("Replace"))

        'save replacement in db
        mFindReplace.SaveChanges(mFindData)

        'look for next occurance of find text
        Find(False)

    End Sub

    Private Sub ReplaceAll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        ' One undo ID is shared by every replacement in the loop, so all of them can be undone as
        ' a single step.
        Dim UndoID As Integer = fDB.Undo.GetUndoID("Replace All")
        Dim NextFind As Boolean = True
        Dim counter As Integer
        Dim currentFoundID As Integer

        mReplaceAllMode = True
        counter = 0

        currentFoundID = mFindData.ReplaceData.ArticleID

        ' The whole loop runs inside one transaction, and the changes are saved once after the
        ' loop, before EndTransaction.
        fDB.BeginTransaction()

        frmMain.SetStatusText("Replacing...")

        Do While NextFind = True

            'now replace the find text with the replace text
            mFindReplace.Replace(mFindData, txtReplaceWith.Text, UndoID)

            'if next needs to be on same line after replace
            If counter > 200 Then
                mFindData.ReplaceData.StartOffset += 1
                counter = 0
            End If
            ' Quiet mode shows no message boxes for each match. mReplaceAllMode also stops the
            ' main window from navigating to every match. The loop ends at the first failed Find.
            NextFind = Find(True)
            counter += 1

            'reset replace count on new article, in case replace all is repeated several times with same search string
            If mFindData.ReplaceData.ArticleID <> currentFoundID Then
                counter = 0
                currentFoundID = mFindData.ReplaceData.ArticleID
            End If

        Loop

        'save replacement in db
        mFindReplace.SaveChanges(mFindData)

        fDB.EndTransaction()

        frmMain.SetStatusText("Replace complete.")

        MsgBox(mFindReplace.ReplaceCount & " replacements made.")

        'display last found article
        If mFindReplace.ReplaceCount > 0 Then
            If mLastFoundID <> -1 Then
                frmMain.ShowItemGivenID(mLastFoundID, False)
            End If
        End If


        ' These resets are needed so a later single Find navigates again and the next Replace All
        ' starts counting from zero.
        mReplaceAllMode = False
        mFindReplace.ReplaceCount = 0
        mLastFoundID = -1

    End Sub

    ''' <summary>
    ''' Enabled False stops editing. HideSelection False keeps the match highlighted while the box
    ''' has no focus.
    ''' </summary>
    Private Sub PositionAndResizeLabelAndContents()

        'Making contents and label read only so autosize is not invoked
        With mLabel
            .ReadOnly = True
            .HideSelection = False
            .Enabled = False
            .BringToFront()
            .Visible = True
        End With
        With mContents
            .ReadOnly = True
            .HideSelection = False
            .Enabled = False
            .BringToFront()
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' The order of precedence is: a chosen field, then a chosen template, then All, then Selected
    ''' with Children. Index 0 of both combos is a placeholder, so only values above 0 are real
    ''' choices. A template scope always turns off label searching and ignores the Where options.
    ''' </summary>
    Private Sub InitializeScope()

        With mScope

            'default values
            .Labels = True
            .Contents = True

            'this is literal dialog interpretation
            If cboField.SelectedIndex > 0 Then
                'some field is selected
                .Records = FindReplace.Scope.RecordScopes.Template
                .TemplateName = cboTemplate.Text
                .FieldName = cboField.Text
                .Labels = False
            ElseIf cboTemplate.SelectedIndex > 0 Then
                .Records = FindReplace.Scope.RecordScopes.Template
                .TemplateName = cboTemplate.Text
                .FieldName = ""
                .Labels = False
            ElseIf OptAll.Checked Then
                .Records = FindReplace.Scope.RecordScopes.All
                'this is literal dialog interpretation
                If optLabels.Checked Then
                    .Contents = False
                ElseIf optContents.Checked Then
                    .Labels = False
                End If
            ElseIf optCurrentAndChildren.Checked Then
                .Records = FindReplace.Scope.RecordScopes.Selection
                'this is literal dialog interpretation
                If optLabels.Checked Then
                    .Contents = False
                ElseIf optContents.Checked Then
                    .Labels = False
                End If
            End If

        End With

    End Sub
    Private Sub InitializeOptions()

        With mOpts
            .MaintainCase = chkMaintainCase.Checked
            .WholeWord = chkMatchWord.Checked
            .MatchCase = chkMatchCase.Checked
        End With

    End Sub
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click

        Find(False)
        txtFindWhat.Focus()

    End Sub

    Private Sub DisableFindButton()
        'disable button
        btnFind.Enabled = False
        btnReplace.Enabled = False
        btnReplaceAll.Enabled = False
        ' The "Cancel" caption also marks a search as running. frmReplace_FormClosing reads this
        ' text, so it must be restored to "Close" when the search ends.
        btnClose.Text = "Cancel"

    End Sub

    Private Sub EnableFindButton()
        btnFind.Enabled = True
        btnClose.Text = "Close"

    End Sub

    Private Sub DisableReplace()
        btnReplace.Enabled = False
        btnReplaceAll.Enabled = False
    End Sub
    Private Sub EnableReplace()
        btnReplace.Enabled = True
        btnReplaceAll.Enabled = True
    End Sub

    Private Sub frmReplace_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtFindWhat.Focus()
    End Sub

    Private Sub frmReplace_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'reset other values that can be used
        ResetSearch(True)  'true specifies that find and replace text is reset as well

        ' The template list is owned by this form and disposed when it closes.
        If Not IsNothing(mLocalTemplates) Then
            mLocalTemplates.Dispose()
        End If
        mLocalTemplates = Nothing

    End Sub

    Private Sub frmReplace_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing during a search only cancels the search and keeps the dialog open. Escape and
        ' the close box both come through here.
        If btnClose.Text = "Cancel" Then
            e.Cancel = True
            mFindReplace.Cancel()
        End If
    End Sub

    Private Sub frmReplace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' The owner must handle QueryFilerData and fill fDB. Template loading, undo and
        ' transactions all use it.
        RaiseEvent QueryFilerData(fDB)

        BackColor = gThemeColors.DialogBackColor.Color

        'Set up local array of templates
        mLocalTemplates = GetLocalAndGlobalTemplates(fDB, False, True, False)

        'Populates dropdown for  template choice:
        cboTemplate.Items.Clear()
        If Not IsNothing(mLocalTemplates) Then
            ' The placeholder must stay at index 0. InitializeScope and
            ' cboTemplate_SelectedIndexChanged treat index 0 as "no template".
            cboTemplate.Items.Add("<No template has been choosen>")
            With mLocalTemplates
                For i = 0 To mLocalTemplates.Count - 1
                    cboTemplate.Items.Add(.Item(i).TemplateName)
                Next i
            End With
        Else
            ' With no templates, the placeholder is the only item, so the template scope can never
            ' be chosen.
            cboTemplate.Items.Add("<No Templates exist>")
        End If
        cboTemplate.SelectedIndex = 0

    End Sub

    Private Sub ResetSearch(Optional ByVal ResetFindText As Boolean = False)

        'reset other values that can be used
        DisableReplace() 'articleid, labelrtb, contentsrtb, cursor position
        mFindReplace.Reset(False)

        If ResetFindText Then
            txtFindWhat.Text = ""
            txtReplaceWith.Text = ""
        End If

    End Sub


    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub txtFindWhat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindWhat.GotFocus

        txtFindWhat.SelectionStart = 0
        txtFindWhat.SelectionLength = txtFindWhat.Text.Length()

    End Sub

    Private Sub txtFindWhat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindWhat.TextChanged

        'reset values on find data change
        ResetSearch()

        'If length of find text is zero, then disable find button
        If txtFindWhat.Text = "" Then
            ' An empty find text cannot be searched.
            btnFind.Enabled = False
        Else
            btnFind.Enabled = True
        End If

    End Sub

    Private Sub txtReplaceWith_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReplaceWith.GotFocus

        txtReplaceWith.SelectionStart = 0
        txtReplaceWith.SelectionLength = txtReplaceWith.Text.Length()

    End Sub

    ''' <summary>
    ''' Casing is changed only when the replacement is all lower case; any capital in it leaves it
    ''' as typed. Examples with replacement "pear": found "Apple" gives "Pear", found "APPLE" gives
    ''' "PEAR", found "apple" gives "pear". Only the first two characters of the found text are
    ''' checked, so "AB" and "A1" both count as double caps.
    ''' </summary>
    Private Function MaintainCaseText(ByVal FoundText As String, ByVal ReplWithText As String) As String
        'this code will follow the rules of usual policy
        'all lower case found text will yield lower case replace text (handled by default behaviour of the replace function)
        'single initial cap case found text (or caps first letter/lowercase rest) will yield initial cap on replace text (even if replace text has 2 initial caps)
        'double initial cap case found text will yield double initial cap on replace text (including singly repeated caps like George Bush)
        Dim DoubleCap As Boolean = False
        Dim SingleCap As Boolean = False

        'determine caps mode of found text
        If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", Microsoft.VisualBasic.Left(FoundText, 1)) > 0 Then
            ' A one-character found text can only be a single capital.
            If Len(FoundText) > 1 Then
                If UCase(Microsoft.VisualBasic.Left(FoundText, 1)) = Microsoft.VisualBasic.Left(FoundText, 1) Then
                    SingleCap = True
                End If
                If UCase(Microsoft.VisualBasic.Left(FoundText, 2)) = Microsoft.VisualBasic.Left(FoundText, 2) And SingleCap = True Then
                    DoubleCap = True
                End If
            Else
                If UCase(Microsoft.VisualBasic.Left(FoundText, 1)) = Microsoft.VisualBasic.Left(FoundText, 1) Then
                    SingleCap = True
                End If
            End If
        End If

        'apply caps mode to replace text
        If Len(ReplWithText) > 0 Then
            If LCase(ReplWithText) = ReplWithText Then
                'replace text is lower case (default)
                If DoubleCap = True Then
                    ReplWithText = UCase(ReplWithText)
                ElseIf SingleCap Then
                    Mid(ReplWithText, 1, 1) = UCase(Microsoft.VisualBasic.Left(ReplWithText, 1))
                Else
                    Mid(ReplWithText, 1, 1) = LCase(Microsoft.VisualBasic.Left(ReplWithText, 1))
                End If
            End If
        End If

        'return maintained case replace text
        MaintainCaseText = ReplWithText

    End Function

    Private Sub cboTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTemplate.SelectedIndexChanged
        Dim ti As Integer
        Dim i As Integer

        'First clear items from field combo box
        cboField.Items.Clear()
        'Then exit if this is the first selection ("any template")
        If cboTemplate.SelectedIndex = 0 Then
            cboField.Enabled = False
            cboField.Refresh()
            Exit Sub
        Else
            'Get index of template from name selected
            ti = mLocalTemplates.TemplateIndexGivenName(cboTemplate.Items.Item(cboTemplate.SelectedIndex).ToString)
            If ti >= 0 Then
                'If template found, enable field combo box, place the "any field"
                ' item in it, then place all the fields of the template in the cbo box
                cboField.Enabled = True
                ' "<Any field>" takes index 0, so InitializeScope treats only an index above 0 as
                ' a specific field.
                cboField.Items.Add("<Any field>")
                With mLocalTemplates.Item(ti)
                    For i = 0 To (.Fields.Count - 1)
                        cboField.Items.Add(.Fields.Item(i).Name)
                    Next i
                    cboField.SelectedIndex = 0
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing a search option resets the search, so the next Find starts over instead of
    ''' continuing from the old position.
    ''' </summary>
    Private Sub chkMatchWord_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMatchWord.CheckStateChanged
        'reset flag since search conditions have changed
        ResetSearch()
    End Sub

    Private Sub chkMatchCase_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMatchCase.CheckStateChanged
        'reset flag since search conditions have changed
        ResetSearch()
    End Sub

    Private Sub chkMaintainCase_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMaintainCase.CheckStateChanged
        'reset flag since search conditions have changed
        ResetSearch()
    End Sub
    Private Sub ShowHelp(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles HelpButton1.ShowHelp, Me.HelpRequested
        ShowContextHelp("Replace")
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so Enter and Escape reach the form first. Enter searches only while Find
    ''' is enabled.
    ''' </summary>
    Private Sub frmReplace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            If btnFind.Enabled Then
                btnFind_Click(sender, New System.EventArgs)
            End If
        ElseIf e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            e.Handled = True
            btnClose_Click(sender, New System.EventArgs)
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

End Class
