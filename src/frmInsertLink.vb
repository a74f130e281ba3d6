''' <summary>
''' A search dialog for picking a record to link to, by title. Each edit of the find box queries
''' FilerData for titles that contain the typed text, refills the list and selects the first match.
''' Each selection stores the chosen item and copies its label into the link-text box, which the
''' user may then edit. OK and Cancel set OKClicked and hide the form rather than close it, so the
''' caller reads OKClicked, LinkID and LinkText after the dialog returns.
''' </summary>
Public Class frmInsertLink

    Public Event InsertLink(ByVal ID As Integer)
    Private mFI As FilerListBox.FilerListItem

    Public OKClicked As Boolean = False

    ''' <summary>
    ''' Up and Down are marked handled so the caret stays in the find box while the selection moves,
    ''' clamped to the list's ends; with an empty list the keys behave normally.
    ''' </summary>
    Private Sub txtFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyDown
        If lstLinks.Items.Count > 0 Then
            Select Case e.KeyCode
                Case Keys.Down
                    e.Handled = True
                    If lstLinks.SelectedIndex < lstLinks.Items.Count - 1 Then lstLinks.SelectedIndex = lstLinks.SelectedIndex + 1
                Case Keys.Up
                    e.Handled = True
                    If lstLinks.SelectedIndex > 0 Then lstLinks.SelectedIndex = lstLinks.SelectedIndex - 1
            End Select
        End If
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        Dim sSQL As String = ""
        Dim Results As DataTable
        Dim FLI As FilerListBox.FilerListItem

        ' Clearing first means an empty or failed query leaves nothing selectable and OK stays
        ' disabled.
        lstLinks.Items.Clear()
        btnOK.Enabled = False

        With frmMain.fDB
            ' Single quotes are doubled so the typed text stays inside the SQL literal, e.g.
            ' O'Brien becomes '%O''Brien%'; an empty box gives '%%', which matches any non-null
            ' title.
            Results = .ExecuteQuery("SELECT Title, ID FROM [FilerData] WHERE Title LIKE " & _
                                    "'%" & Replace(txtFind.Text, "'", "''") & "%'", sSQL)
            If Not Results Is Nothing Then
                If Results.Rows.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To Results.Rows.Count - 1
                        ' Column 0 is Title and column 1 is ID, following the SELECT order.
                        FLI = New FilerListBox.FilerListItem(CStr(Results.Rows(i).Item(0)), CInt(Results.Rows(i).Item(1)))
                        lstLinks.Items.Add(FLI)
                    Next
                    ' Setting the index raises SelectedIndexChanged, which enables OK and fills
                    ' the link text.
                    lstLinks.SelectedIndex = 0
                End If

                Results.Dispose()
                Results = Nothing
            End If
        End With
    End Sub

    Private Sub lstMatchingObjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLinks.SelectedIndexChanged, lstLinks.Click
        With lstLinks
            If lstLinks.SelectedIndex <> -1 Then
                btnOK.Enabled = True
                ' mFI is assigned only here, so it keeps the most recent selection.
                mFI = DirectCast(.Items.Item(.SelectedIndex), FilerListBox.FilerListItem)
                txtLinkText.Text = mFI.Label
            Else
                btnOK.Enabled = False
            End If
        End With
    End Sub

    Public ReadOnly Property LinkID() As Integer
        Get
            ' Gives -1 until an item has been selected.
            If mFI Is Nothing = False Then
                Return mFI.ID
            Else
                Return -1
            End If
        End Get
    End Property

    Public ReadOnly Property LinkText() As String
        Get
            Return txtLinkText.Text
        End Get
    End Property

    Private Sub btnHiddenOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHiddenOK.Click
        ' Forwards to OK only when a selection has enabled it.
        If btnOK.Enabled Then Me.btnOK_Click(sender, e)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Hiding keeps the controls alive, so LinkID and LinkText stay readable afterwards.
        OKClicked = True
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OKClicked = False
        Me.Hide()
    End Sub

    Private Sub HelpButton1_ShowHelp(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles HelpButton1.ShowHelp
        Help.ShowContextHelp("InsertLink")
    End Sub

    Private Sub frmInsertLink_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Simulate clicking on cancel button if escape key pressed
        If e.KeyChar = ChrW(Keys.Escape) Then
            btnCancel_Click(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub frmInsertLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = gThemeColors.DialogBackColor.Color
    End Sub

End Class
