' Dialog for choosing a font name from the system font list and a size from a fixed list, raising
' FontNameChanged or FontSizeChanged as either combo's text changes. InitLists fills both combos
' once, and Load, the size handler and InitFontAndFontSize all call it first. InitFontAndFontSize
' preselects entries from a caller's font. OK, or Enter, hides the dialog instead of closing it.
#Region "BEGIN OPTION BLOCK"
Option Strict On
Option Explicit On
#End Region

Public Class frmFont

#Region "DECLARATION SECTION"

#Region "EVENTS"
    Public Event FontNameChanged(ByVal sender As Object, ByVal e As FontEventArgs)
    Public Event FontSizeChanged(ByVal sender As Object, ByVal e As FontEventArgs)
#End Region

#Region "COMMON PRIVATES"
    ''' <summary>
    ''' Stays Nothing until InitLists runs, so it also marks whether the combos have been filled.
    ''' </summary>
    Private mFontList() As String = Nothing
#End Region

#End Region

#Region "METHODS AND FUNCTIONS"

    ''' <summary>
    ''' Repeat calls do nothing, so combo items are never added twice.
    ''' </summary>
    Private Sub InitLists()
        If mFontList Is Nothing Then
            ' enum font list
            mFontList = EnumFonts()

            ' add to font name combo
            For index As Integer = 0 To mFontList.GetUpperBound(0)
                Me.cboFontName.Items.Add(mFontList(index))
            Next index

            ' add to font size combo
            With cboFontSize
                .Items.Add("6")
                .Items.Add("7")
                .Items.Add("8")
                .Items.Add("9")
                .Items.Add("10")
                .Items.Add("11")
                .Items.Add("12")
                .Items.Add("13")
                .Items.Add("14")
                .Items.Add("15")
                .Items.Add("16")
                .Items.Add("18")
                .Items.Add("20")
                .Items.Add("22")
                .Items.Add("24")
                .Items.Add("26")
            End With
        End If
    End Sub

#Region "FORM EVENTS"

    Private Sub frmFont_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = GlobalVars.gThemeColors.DialogBackColor.Color
        Me.InitLists()
    End Sub

#End Region

#Region "CONTROL EVENTS"

#Region "FONT"
    ''' <summary>
    ''' A name event is raised only when the typed text matches a listed font, ignoring case. For
    ''' example, "arial" matches "Arial" and the event carries the list's casing. Relies on
    ''' InitLists having filled mFontList.
    ''' </summary>
    Private Sub cboFontName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFontName.TextChanged
        Dim lngIndex As Integer
        Dim strName As String

        With Me.cboFontName
            strName = CType(.Text.ToString.ToLower, String)

            For lngIndex = 0 To mFontList.GetUpperBound(0)
                If strName = mFontList(lngIndex).ToLower Then
                    ' A non-numeric size text is sent as size 0.
                    If IsNumeric(Me.cboFontSize.Text) Then
                        RaiseEvent FontNameChanged(Me.cboFontName, New FontEventArgs(mFontList(lngIndex), CType(Me.cboFontSize.Text, Single)))
                    Else
                        RaiseEvent FontNameChanged(Me.cboFontName, New FontEventArgs(mFontList(lngIndex), 0))
                    End If
                    Exit For
                End If
            Next lngIndex
        End With
    End Sub

    ''' <summary>
    ''' Text that is not numeric, or a size of zero or less, raises nothing.
    ''' </summary>
    Private Sub cboFontSize_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFontSize.TextChanged
        Dim sngNewSize As Single

        With cboFontSize
            If IsNumeric(.Text) Then
                sngNewSize = CType(.Text, Single)
                If sngNewSize > 0 Then
                    ' Makes sure mFontList exists before IsValidFont checks the current name
                    ' against it.
                    Me.InitLists()
                    If IsValidFont(mFontList, cboFontName.Text) Then
                        RaiseEvent FontSizeChanged(Me.cboFontSize, New FontEventArgs(Me.cboFontName.Text, sngNewSize))
                    Else
                        ' When the name box does not hold a valid font, the size is still
                        ' reported, with an empty name.
                        RaiseEvent FontSizeChanged(Me.cboFontSize, New FontEventArgs("", sngNewSize))
                    End If
                End If
            End If
        End With
    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Me.cboFontName.Enabled = False
        Me.cboFontSize.Enabled = False
        ' Hiding keeps the form and its filled lists for the next time it is shown.
        Me.Hide()
    End Sub

    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character 13 is Enter. Marking it handled stops further handling of the key, then OK
        ' runs.
        If (e.KeyChar = ChrW(13)) Then
            e.Handled = True
            Me.btnOK_Click(sender, New EventArgs)
        End If
    End Sub
#End Region

#Region "PUBLIC PROCEDURES"
    ''' <summary>
    ''' Font names are matched ignoring case, but sizes are matched on their exact string form.
    ''' </summary>
    Public Sub InitFontAndFontSize(ByVal FontName As String, ByVal FontSize As Single)
        Dim strName As String = FontSize.ToString
        Dim lngIndex As Integer

        If mFontList Is Nothing Then
            Me.InitLists()
        End If

        ' process font name
        With cboFontName
            .Enabled = False
            FontName = FontName.ToLower
            For lngIndex = 0 To .Items.Count - 1
                If FontName = .Items(lngIndex).ToString.ToLower Then
                    .SelectedIndex = lngIndex
                    Exit For
                End If
            Next lngIndex
            .Enabled = True
        End With

        ' process font size
        With cboFontSize
            .Enabled = False
            For lngIndex = 0 To .Items.Count - 1
                If .Items(lngIndex).ToString = strName Then
                    .SelectedIndex = lngIndex
                    Exit For
                End If
            Next lngIndex
            ' A size with no list entry is written in as free text. For example, 10.5 gives
            ' "10.5", which is not in the list.
            If .Text <> strName Then .Text = strName
            .Enabled = True
        End With
    End Sub
#End Region

#End Region

End Class
