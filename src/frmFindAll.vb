Public Class frmFindAll
  ''' <summary>
  ''' Raised by btnClose_Click while a search is running; the loop in btnFindAll_Click checks it
  ''' after adding each result row and stops early when it is True.
  ''' </summary>
  Private Cancel As Boolean = False
  '  Used to resize the text box and other controls programmatically
  Private mContentsWidthDiff As Integer
  Private mContentsHeightDiff As Integer
  Private mTitleWidthDiff As Integer
  Private mTitleHeightDiff As Integer
  Private mFindWhatWidthDiff As Integer
  Private mDiffsCalculated As Boolean = False

  ''' <summary>
  ''' Pairs a record ID with its label and contents; ToString returns Label, so a list control that
  ''' shows this object displays the label.
  ''' </summary>
  Public Class FindItem
    Public ID As Integer
    Public Label As String
    Public Contents As String

    Public Sub New(ByVal ID As Integer, ByVal Label As String, ByVal Contents As String)
      Me.ID = ID
      Me.Label = Label
      Me.Contents = Contents
    End Sub

    Public Overrides Function ToString() As String
      Return Me.Label
    End Function
  End Class

  ''' <summary>
  ''' Gives the column headers a bold version of the form font and centres the dialog over frmMain;
  ''' e.g. frmMain 800 wide at Left 100 and a dialog 400 wide gives Left = (800 - 400) / 2 + 100 =
  ''' 300.
  ''' </summary>
  Private Sub frmFindAll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '  Themes
    Me.BackColor = gThemeColors.DialogBackColor.Color
    '  Font changing
    With lstResults
      .ColumnHeadersDefaultCellStyle.Font = New Font(Me.Font.Name, Me.Font.Size, FontStyle.Bold)
    End With
    '  Location
    With frmMain
      Me.Left = (.Width - Me.Width) / 2 + .Left
      Me.Top = (.Height - Me.Height) / 2 + .Top
    End With
  End Sub


  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    ' While btnFindAll_Click runs, the button reads "Cancel" and only raises the flag the search
    ' loop polls, so the form stays open; otherwise it closes the form.
    If btnClose.Text = "Cancel" Then
      Cancel = True
      Exit Sub
    Else
      Me.Close()
    End If
  End Sub

  Private Sub lstResults_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lstResults.CellDoubleClick
    ' Cell 2 holds the record ID written by btnFindAll_Click; a RowIndex of -1 means the header
    ' row, so double-clicking a header does nothing.
    If e.RowIndex >= 0 Then frmMain.ShowItemGivenID(lstResults.Rows.Item(e.RowIndex).Cells(2).Value, False)
  End Sub

  Private Sub lstResults_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles lstResults.CellMouseClick
    If IsNothing(lstResults.CurrentRow) = False Then
      '  Set contents
      SetContents(lstResults.CurrentRow.Index)
    End If
  End Sub

  Private Sub lstResults_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResults.GotFocus
    With btnFindAll
      ' Once focus is in the results, Enter should open the selected item rather than search
      ' again; frmFindAll_KeyPress reads IsDefault to decide which button Enter triggers.
      If .IsDefault = True Then
        .IsDefault = False
        btnGoTo.IsDefault = True
      End If
    End With
  End Sub

  Private Sub lstResults_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstResults.KeyDown
    If e.KeyCode = Keys.Tab Then
      txtFindWhat.Focus()
    End If
    If e.KeyCode = Keys.Enter Then
      GotoCurrentItem()
      ' Marking the key handled stops the grid from also acting on Enter itself.
      e.Handled = True
    End If
  End Sub

  Private Sub lstResults_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResults.Resize
    Dim dgvWidht As Integer
    Dim dgvColumnWidth As Integer

    dgvWidht = lstResults.Width
    ' Splits the width between the two visible columns; the ID column is not sized here. E.g.
    ' width 400 gives CInt(200) - 3 = 197 for each column.
    dgvColumnWidth = CInt(dgvWidht / 2) - 3


    With lstResults.Columns
      .Item(0).Width = dgvColumnWidth
      .Item(1).Width = dgvColumnWidth
    End With
  End Sub

  Private Sub lstResults_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lstResults.RowEnter
    If IsNothing(lstResults.CurrentRow) = False Then
      '  Set contents
      SetContents(e.RowIndex)
    End If
  End Sub

  ''' <summary>
  ''' Loads the full contents of the row's record by its ID and paints every case-insensitive
  ''' occurrence of the search text red. InStr is 1-based while SelectionStart is 0-based, hence the
  ''' -1. StartPos moves past each match, so matches never overlap: "aa" in "aaaa" is found at 1 and
  ''' 3. Read_Only is lifted only while the box is rewritten, then restored.
  ''' </summary>
  Private Sub SetContents(ByVal RowIndex As Integer)
    Dim StartPos As Integer = 1
    Dim FoundPos As Integer
    With txtContents
      .Read_Only = False
      .Clear()
      Dim ContentsPath As String = ""
      ' Appending "" turns a Nothing result into an empty string before it is assigned to Rtf.
      .Rtf = frmMain.fDB.GetContents(lstResults.Rows.Item(RowIndex).Cells(2).Value, ContentsPath) & ""
      FoundPos = InStr(StartPos, .Text, txtFindWhat.Text, CompareMethod.Text)
      Do While FoundPos > 0
        .SelectionStart = FoundPos - 1
        .SelectionLength = Len(txtFindWhat.Text)
        .SelectionColor = Color.FromArgb(255, 0, 0)
        StartPos = FoundPos + Len(txtFindWhat.Text)
        FoundPos = InStr(StartPos, .Text, txtFindWhat.Text, CompareMethod.Text)
      Loop
      .Read_Only = True
    End With
  End Sub

  ''' <summary>
  ''' Strips formatting by loading the value into the Converter control, as RTF when IsRTF says it
  ''' is, otherwise as plain text, and reading back its Text.
  ''' </summary>
  Private Function PlainText(ByVal RTF As String) As String
    With Converter
      .Clear()
      If IsRTF(RTF) = True Then
        .Rtf = FixEnDashAndOther_RE_Problems(RTF)
      Else
        .Text = RTF
      End If
      PlainText = .Text
    End With
  End Function

  ''' <summary>
  ''' With MaxLength 41, text of 40 characters or fewer is returned whole; 41 or more becomes the
  ''' first 39 characters plus " …", 41 characters in all.
  ''' </summary>
  Private Function ShortText(ByVal Text As String, ByVal MaxLength As Integer) As String
    '  Returns a string with no more than maxLength characters.
    If Len(Text) > (MaxLength - 1) Then
      Return Strings.Left(Text, MaxLength - 2) & " …"
    Else
      Return Strings.Left(Text, MaxLength)
    End If
  End Function

  Private Sub GotoCurrentItem()
    If IsNothing(lstResults.CurrentRow) = False Then frmMain.ShowItemGivenID(lstResults.CurrentRow.Cells(2).Value, False)
  End Sub

  Private Sub btnGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoTo.Click
    GotoCurrentItem()
  End Sub

  Private Sub txtFindWhat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindWhat.GotFocus
    ' Mirror of lstResults_GotFocus: typing in the search box makes Enter start a search again.
    If btnGoTo.IsDefault = True Then
      btnGoTo.IsDefault = False
      btnFindAll.IsDefault = True
    End If
    With txtFindWhat
      If .Text <> "" Then
        .SelectionStart = 0
        .SelectionLength = Len(.Text)
      End If
    End With
  End Sub

  Private Sub txtFindWhat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindWhat.TextChanged
    ' Results and highlighted contents belong to the previous search text, so they are cleared on
    ' every edit; an empty box also disables searching.
    If txtFindWhat.Text.Length <> 0 Then
      btnFindAll.Enabled = True
    Else
      btnFindAll.Enabled = False
    End If
    lstResults.Rows.Clear()
    With txtContents
      .Read_Only = False
      .Text = ""
      .Read_Only = True
    End With
  End Sub

  Private Sub HelpButton1_ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles HelpButton1.ShowHelp, Me.HelpRequested
    Help.ShowContextHelp("Find")
  End Sub

  Private Sub frmFindAll_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    ' Modeless dialog it seems does not support IsDefaultcontrol; had to manually implement this
    If e.KeyChar = Chr(Keys.Enter) Then
      e.Handled = True
      If btnFindAll.IsDefault = True Then
        btnFindAll_Click(sender, New System.EventArgs)
      Else
        btnGoTo_Click(sender, New System.EventArgs)
      End If
    ElseIf e.KeyChar = Chr(Keys.Escape) Then
      e.Handled = True
      btnClose_Click(sender, New System.EventArgs)
    End If
  End Sub


  Private Sub frmFindAll_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    With txtFindWhat
      If .Text <> "" Then
        .SelectionStart = 0
        .SelectionLength = Len(.Text)
      End If
    End With
  End Sub

  Private Sub btnFindAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindAll.Click
    Dim ErrorText As String = ""
    ' Looks up the IDs of records whose Contents or Title contains the search text and fills one
    ' row per ID: label, shortened plain contents, ID. The buttons and the grid stay disabled and
    ' the close button reads "Cancel" until the loop ends.
    Dim DB As FilerDatabase = frmMain.fDB
    With DB
      Dim ID As Integer
      Dim RowIndex As Integer
      btnFindAll.Enabled = False
      btnGoTo.Enabled = False
      lstResults.Enabled = False
      btnClose.Text = "Cancel"
      Cancel = False
      Me.Cursor = Cursors.WaitCursor
      Dim ContentsPath As String = ""
      Dim FindWhat As String
      FindWhat = txtFindWhat.Text
      lstResults.Rows.Clear()
      Dim dt As DataTable
      ' Single quotes are doubled so the search text stays inside the SQL string literals.
      dt = .ExecuteQuery("SELECT ID FROM [FilerData] WHERE Contents LIKE '%" & Replace(FindWhat, "'", "''") & "%' OR Title LIKE '%" & _
         Replace(FindWhat, "'", "''") & "%'", ErrorText)
      If IsNothing(dt) = False Then
        If dt.Rows.Count > 0 Then
          For i As Integer = 0 To dt.Rows.Count - 1
            ID = CInt(dt.Rows.Item(i).Item(0))
            With lstResults.Rows
              RowIndex = .Add
              With lstResults.Rows.Item(RowIndex).Cells
                '  Cells 0, 1, and 2 should be Contact.Label and Contact.Contents and Contact.ID
                frmMain.SetStatusText(DB.GetLabel(ID))
                .Item(0).Value = DB.GetLabel(ID)
                .Item(1).Value = ShortText(PlainText(DB.GetContents(ID, ContentsPath)), 41)
                .Item(2).Value = ID

              End With
            End With
            ' The check follows the row's creation, so the row just added is kept when cancelling.
            If Cancel = True Then
              Exit For
            End If
          Next
          With lstResults
            .Refresh()
            If .Rows.Count > 0 Then
              .Rows.Item(0).Selected = True
              ' Growing and shrinking the grid by one pixel raises lstResults_Resize, which
              ' recomputes the column widths.
              .Height = .Height + 1
              .Height = .Height - 1
              If IsNothing(lstResults.CurrentRow) = False Then
                '  Set contents
                SetContents(lstResults.CurrentRow.Index)
              End If
              ' Focusing the grid fires lstResults_GotFocus, which makes Go To the default for
              ' Enter.
              .Focus()
            End If
          End With
        End If
        dt.Dispose()
        dt = Nothing
      End If
      ' btnGoTo is not re-enabled here; lstResults_SelectionChanged does that when a row is
      ' selected.
      btnFindAll.Enabled = True
      lstResults.Enabled = True
      btnClose.Text = "Close"
      Me.Cursor = Cursors.Default
      frmMain.SetStatusText("Press F1 for Help.")
      ' A query error is reported instead of the no-match message, never both.
      If ErrorText <> "" Then
        MsgBox(ErrorText)
      ElseIf lstResults.Rows.Count = 0 Then
        MsgBox("No matching text was found.")
      End If
    End With
  End Sub

  Private Sub lstResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstResults.SelectionChanged
    With lstResults
      ' Go To is only usable while a row is selected.
      If .SelectedRows.Count = 0 Then
        btnGoTo.Enabled = False
      Else
        btnGoTo.Enabled = True
      End If
    End With
  End Sub

End Class
