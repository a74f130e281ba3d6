' Wraps a RichTextBox (txtContents) in a user control that draws its own rounded border, turns
' Ctrl and Ctrl+Shift key combinations into FormatShortcutPressed events, and re-raises the
' editor's focus, click, text and selection events tagged with the current article ID and field
' name. SetText loads a record's field into the editor while TextChanged is muted, resets the
' change flags and registers the editor in the goCurEditor globals. GetText reads the whole
' contents back as RTF. ContentsBoxType decides whether the Rtf, SelectedRtf and formatting
' properties work on rich text or convert to and from plain text. Clear disables the editor, and
' only SetText enables it again.
Option Explicit On 
#Region " Imports Statements "
Imports System.Windows.Forms
Imports System.Drawing.Printing
#End Region
''' <summary>
''' The hosting form subscribes to the events below and calls SetText and GetText to move field
''' contents in and out.
''' </summary>
Public Class ContentsBox


#Region " ContentsBox Declarations "

    ''' <summary>
    ''' Raised only from txtContents_KeyDown, and only for multiline boxes; the listener applies the
    ''' formatting.
    ''' </summary>
    Public Event FormatShortcutPressed(ByVal sender As Object, ByVal e As FormatShortcutPressedEventArgs)
    Public Event ContentsGotFocus(ByVal sender As Object, ByVal e As FilerTextboxEventArgs)
    Public Event ContentsLostFocus(ByVal sender As Object, ByVal e As FilerTextboxEventArgs)
    Public Event ContentsTextChanged(ByVal sender As Object, ByVal e As FilerTextboxEventArgs)
    Public Event ContentsClicked(ByVal sender As Object, ByVal e As FilerTextboxEventArgs)
    Public Event ContentsDoubleClicked(ByVal sender As Object, ByVal e As FilerTextboxEventArgs)
    Public Event QueryDataSource(ByRef FilerDB As FilerDatabase)
    Public Event MouseWheelMoved(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs)
    Public Event SelectionChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs)
    Public Event FontSizeSmaller(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FontSizeLarger(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ContentsKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

    ''' <summary>
    ''' Set by the editor's GotFocus and LostFocus handlers; DrawContentsBoxBorder reads it to
    ''' choose between the focused and unfocused border.
    ''' </summary>
    Private mHasFocus As Boolean = False
    ''' <summary>
    ''' Copied into every FilerTextboxEventArgs the box raises, so listeners know which record the
    ''' event concerns; set by SetText or the ArticleID property.
    ''' </summary>
    Private mArticleID As Integer = 0
    ''' <summary>
    ''' With PlainText, the formatting getters return Nothing or False, their setters do nothing,
    ''' and Rtf and SelectedRtf convert between RTF and plain text.
    ''' </summary>
    Private mContentsBoxType As ContentsBoxTypes = ContentsBoxTypes.RTF
    ''' <summary>
    ''' True only while SetText loads text, so that loading neither marks the box changed nor raises
    ''' ContentsTextChanged.
    ''' </summary>
    Private mIgnoreTextChanged As Boolean = False
    ''' <summary>
    ''' Set by txtContents_TextChanged and by the Changed property, and cleared at the end of
    ''' SetText.
    ''' </summary>
    Private mChanged As Boolean
    ''' <summary>
    ''' Set by SetText and sent with each event, so listeners write edits back to the right field.
    ''' </summary>
    Private mFieldName As String = ""

    '---KeyDowns which have been processed by the program but default processing must be suppressed.
    Private mIgnoreEsc As Boolean = False

    '---Only used for certain keydown processing
    Public Enum FormatCommand
        ''' <summary>
        ''' Each of these sixteen commands is raised by exactly one key combination in
        ''' txtContents_KeyDown, for example Ctrl+[ for FontSmaller and Ctrl+Shift+R for ClearAll.
        ''' </summary>
        Bold
        Italic
        Underline
        Strikeout
        Superscript
        Subscript
        FontLarger
        FontSmaller
        LeftAlignParagraph
        CenterAlignParagraph
        RightAlignParagraph
        FontNameChange
        FontColorChange
        ParagraphProperties
        ToggleBullets
        ClearAll
    End Enum

    ''' <summary>
    ''' Chooses whether the editor is treated as rich text or plain text; see mContentsBoxType.
    ''' </summary>
    Public Enum ContentsBoxTypes
        RTF
        PlainText
    End Enum

#End Region

#Region " Form Handlers "

    ''' <summary>
    ''' Visible and Multiline are applied after InitializeComponent, so they override the designer
    ''' defaults; MultiLine passes the value on to txtContents.
    ''' </summary>
    Public Sub New(ByVal Visible As Boolean, ByVal Multiline As Boolean)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Visible = Visible
        Me.MultiLine = Multiline

    End Sub

    ''' <summary>
    ''' Translates keyboard shortcuts into FormatShortcutPressed events and forwards every key it
    ''' does not consume to ContentsKeyDown.
    ''' </summary>
    Private Sub txtContents_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContents.KeyDown
        Dim tvb As RichTextBox = DirectCast(sender, RichTextBox)
        ' Mono's box undoes Ctrl+Z itself, after this event, and does not repaint what it removed.
        If e.Control AndAlso e.KeyCode = Keys.Z Then tvb.Invalidate()
        ' Single-line boxes get no formatting shortcuts; all their keys, Ctrl+B included, go on to
        ' ContentsKeyDown.
        If tvb.Multiline Then
            'handle any formatting shortcuts - Ctrl+B, Ctrl+I, Ctrl+U
            If e.Control And Not (e.Shift Or e.Alt) Then
                ' Ctrl alone, with neither Shift nor Alt. This block and the Ctrl+Shift block
                ' below exclude each other, so the same letter can carry two commands, for example
                ' Ctrl+U for Underline and Ctrl+Shift+U for Superscript.
                Select Case e.KeyCode
                    Case Keys.B
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.Bold))
                    Case Keys.I
                        e.Handled = True
                        e.SuppressKeyPress = True   'this is needed to disable multiple beeps from the control
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.Italic))
                    Case Keys.U
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.Underline))
                    Case Keys.OemOpenBrackets   '---smaller font
                        e.Handled = True
                        e.SuppressKeyPress = True   'this is needed to disable multiple beeps from the control
                        mIgnoreEsc = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.FontSmaller))
                    Case Keys.OemCloseBrackets  '---greater font
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.FontLarger))
                    Case Keys.L '---left alignment
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.LeftAlignParagraph))
                    Case Keys.E '---center alignment
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.CenterAlignParagraph))
                    Case Keys.R '---right alignment
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.RightAlignParagraph))
                End Select
            End If
            'handle any formatting shortcuts - Ctrl+Shift+U, Ctrl+Shift+B, Ctrl+Shift+T
            If e.Control And e.Shift And Not e.Alt Then
                ' Ctrl+Shift without Alt; here B, U, L and R mean Subscript, Superscript,
                ' ToggleBullets and ClearAll rather than their Ctrl-only meanings.
                Select Case e.KeyCode
                    Case Keys.U
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.Superscript))
                    Case Keys.B
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.Subscript))
                    Case Keys.T
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.Strikeout))
                    Case Keys.F
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.FontNameChange))
                    Case Keys.O
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.FontColorChange))
                    Case Keys.P
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.ParagraphProperties))
                    Case Keys.L
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.ToggleBullets))
                    Case Keys.R
                        e.Handled = True
                        RaiseEvent FormatShortcutPressed(sender, New FormatShortcutPressedEventArgs(FormatCommand.ClearAll))
                End Select
            End If
        End If
        ' A shortcut consumed above is not forwarded. Ctrl+Z, which sets no Handled flag, still
        ' reaches ContentsKeyDown after the repaint request.
        If Not e.Handled Then RaiseEvent ContentsKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Forces the standard window background on the editor, whatever the designer set, and lets it
    ''' accept drag and drop.
    ''' </summary>
    Private Sub ContentsBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If txtContents.BackColor <> System.Drawing.SystemColors.Window Then txtContents.BackColor = Drawing.SystemColors.Window
        txtContents.AllowDrop = True
    End Sub

    Private Sub txtContents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.Click
        RaiseEvent ContentsClicked(sender, New FilerTextboxEventArgs(mArticleID, mFieldName))
    End Sub

    Private Sub txtContents_DoublelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.DoubleClick
        RaiseEvent ContentsDoubleClicked(sender, New FilerTextboxEventArgs(mArticleID, mFieldName))
    End Sub

    Private Sub txtContents_LinkClicked(ByVal sender As Object, ByVal e As LinkClickedEventArgs) Handles txtContents.LinkClicked
        'save current contents
        frmMain.SaveContents()
        If e.LinkText.Length >= 14 Then
            If (e.LinkText.Substring(0, 14) = "www.filerlink.") Then
                Dim Num As String = e.LinkText.Substring(14)
                If IsNumeric(Num) Then
                    frmMain.GotoLinkID = CInt(Num)
                End If
            Else
                'open web page if it is not a filer link
                Try
                    Try
                        ' A link the shell cannot open is silently ignored.
                        System.Diagnostics.Process.Start(e.LinkText)
                    Catch ex As Exception
                        'ignore error when attempt to open URL
                    End Try
                Catch ex2 As Exception
                    MsgBox(ex2.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' The flag is set before the border is redrawn so the focused colours are used; the paint
    ''' handler is called directly so the border changes at once, without waiting for a paint
    ''' message.
    ''' </summary>
    Private Sub txtContents_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.GotFocus
        mHasFocus = True
        RaiseEvent ContentsGotFocus(sender, New FilerTextboxEventArgs(mArticleID, mFieldName))
        ContentsBox_Paint(sender, New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle))
    End Sub

    Private Sub txtContents_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.LostFocus
        mHasFocus = False
        RaiseEvent ContentsLostFocus(sender, New FilerTextboxEventArgs(mArticleID, mFieldName))
        ContentsBox_Paint(sender, New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle))
    End Sub

    ''' <summary>
    ''' While SetText is loading, changes are neither recorded nor reported; afterwards every change
    ''' sets mChanged and raises ContentsTextChanged. The Changed setter also calls this handler.
    ''' </summary>
    Private Sub txtContents_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.TextChanged
        If mIgnoreTextChanged = False Then
            mChanged = True
            RaiseEvent ContentsTextChanged(sender, New FilerTextboxEventArgs(mArticleID, mFieldName))
        End If
    End Sub

    ''' <summary>
    ''' In RTF mode, a mouse press gives the editor focus right away, which in turn repaints the
    ''' focused border.
    ''' </summary>
    Private Sub txtContents_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtContents.MouseDown
        If mContentsBoxType = ContentsBoxTypes.RTF Then
            If TypeOf sender Is RichTextBox Then
                Dim prb As RichTextBox = DirectCast(sender, RichTextBox)
                prb.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves a 4-pixel margin on every side for the border: a 200 by 100 control puts the editor
    ''' at (4,4) with size 192 by 92.
    ''' </summary>
    Private Sub ContentsBox_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtContents.SetBounds(4, 4, Me.Width - 8, Me.Height - 8)
        DrawContentsBoxBorder()
    End Sub

    ''' <summary>
    ''' Draws on a Graphics from CreateGraphics, so it can be called from Resize and the focus
    ''' handlers as well as from Paint. The control takes its parent's background colour first, so
    ''' the area outside the rounded corners blends with the parent. A focused box gets two nested
    ''' rounded outlines in the normal border colour, the inner one inset by 1 pixel with radius 3.
    ''' An unfocused box gets a single radius-4 outline in the disabled border colour.
    ''' </summary>
    Private Sub DrawContentsBoxBorder()
        Dim g As Graphics = Me.CreateGraphics
        Dim r As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
        If Not IsNothing(Me.Parent) Then
            If Me.BackColor <> Me.Parent.BackColor Then Me.BackColor = Me.Parent.BackColor
        End If
        If mHasFocus Then
            'draw outer border
            DrawBorder(g, r, 4, GraphicsBorderStyle.Rounded, Me.BackColor, gThemeColors.BorderNormal.Color, SystemColors.Window, False)
            'draw inner border
            DrawBorder(g, New Rectangle(r.Left + 1, r.Top + 1, r.Width - 2, r.Height - 2), 3, GraphicsBorderStyle.Rounded, gDontDrawColor, gThemeColors.BorderNormal.Color, SystemColors.Window, False)
        Else
            DrawBorder(g, r, 4, GraphicsBorderStyle.Rounded, Me.BackColor, gThemeColors.BorderDisabled.Color, SystemColors.Window, False)
        End If
    End Sub

    ''' <summary>
    ''' Ignores the Graphics in e, because DrawContentsBoxBorder creates its own.
    ''' </summary>
    Private Sub ContentsBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawContentsBoxBorder()
    End Sub

    Private Sub txtContentsRTF_MouseWheel(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs) Handles txtContents.MouseWheel
        RaiseEvent MouseWheelMoved(sender, e)
    End Sub

    ''' <summary>
    ''' Reports the formatting at the caret or selection so listeners can update their formatting
    ''' controls. No event is raised when SelectionFont is Nothing, as happens for a selection that
    ''' spans several fonts. The character offset becomes two flags: an offset of -4 gives True,
    ''' True (raised or lowered, and lowered), +4 gives True, False, and 0 gives False, False.
    ''' </summary>
    Private Sub txtContentsRTF_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContents.SelectionChanged
        If mContentsBoxType = ContentsBoxTypes.RTF Then
            ' Mono's SelectionFont goes by the selection length last set in code, which a click
            ' does not clear, and throws on an empty line; setting it afresh clears it.
            If txtContents.SelectionLength = 0 Then txtContents.SelectionLength = 0
            If IsNothing(txtContents.SelectionFont) Then
                Exit Sub
            End If
            With txtContents
                RaiseEvent SelectionChanged(sender, New TextFormatting.SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), .SelectionColor))
            End With
        End If
    End Sub
#End Region

#Region " ContentsBox Functions "

    ''' <summary>
    ''' Returns the inner editor whatever the box type; RTFEditor returns it only in RTF mode and
    ''' Nothing otherwise.
    ''' </summary>
    Public Function Editor() As System.Windows.Forms.RichTextBox
        Return txtContents
    End Function

    Public Function RTFEditor() As System.Windows.Forms.RichTextBox
        If mContentsBoxType = ContentsBoxTypes.RTF Then
            Return txtContents
        Else
            Return Nothing
        End If
    End Function

    Public Sub Copy()
        txtContents.Copy()
    End Sub

    ''' <summary>
    ''' Leaves the editor disabled until the next SetText.
    ''' </summary>
    Public Sub Clear()
        txtContents.Text = ""
        txtContents.Enabled = False
    End Sub

    Public Sub SelectAll()
        txtContents.SelectionStart = 0 ' under Mono SelectAll from a caret at the end selects nothing
        txtContents.SelectAll()
    End Sub

    ''' <summary>
    ''' Called by SetText before new contents are loaded.
    ''' </summary>
    Public Sub ClearRichTextbox()
        With txtContents
            .Clear()
            'Set selection formatting be same as our default font in case it has been changed by the user
            If .Text <> "" Then
                .SelectAll()
                .SelectedText = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Measures a space in the report contents font on frmMain.pnlGraphics and adds 8 pixels,
    ''' matching the 4-pixel margins from ContentsBox_Resize. If the space is 15.4 pixels high, a
    ''' single-line box gets 23, and a multiline box gets 23 times iLinesInMultiLineTextbox.
    ''' </summary>
    Public Function QueryHeight() As Integer
        Dim sz As SizeF = frmMain.pnlGraphics.CreateGraphics.MeasureString(" ", New Font(goReportOpts.ContentsOptions.FontName, goReportOpts.ContentsOptions.FontSize))
        If txtContents.Multiline Then
            Return CInt(sz.Height + 8) * iLinesInMultiLineTextbox
        Else
            Return (sz.Height + 8)
        End If
    End Function

    ''' <summary>
    ''' Loads one field of one record. The ID and field name are stored first so that later events
    ''' carry them. The editor is cleared and removed from the globals, given its font, and filled;
    ''' only then is it enabled, re-registered and unmuted.
    ''' </summary>
    Public Sub SetText(ByVal Text As String, ByVal ID As Integer, ByVal FieldName As String, ByVal PlainText As Boolean)
        mArticleID = ID                      'set mArticleID to the current ID when this routine is called.  
        mIgnoreTextChanged = True           'make sure the textchanged event is ignored while the text is loaded.
        mFieldName = FieldName              'Set the current fieldname for which we will be processing when the user makes changes to the textbox, so that we only change the appriopriate
        '                                    field.
        Dim TextFont As Font = Nothing

        ' goCurStyledTextEditor and goCurEditor stay Nothing until loading ends, so nothing that
        ' uses them can reach the box while it is half loaded.
        ClearRichTextbox()
        goCurStyledTextEditor = Nothing
        goCurEditor = Nothing
        With txtContents
            ' The program font is applied first and then replaced by the report contents font when
            ' iUseReportOptionsFont is set. TextFont keeps the chosen font for the plain-text
            ' conversion below.
            .Font = goProgramFont
            .SelectionFont = goProgramFont
        End With
        If iUseReportOptionsFont Then
            With txtContents
                TextFont = New System.Drawing.Font(goReportOpts.ContentsOptions.FontName, goReportOpts.ContentsOptions.FontSize)
                If Not (TextFont Is Nothing) Then
                    .Font = TextFont
                    .SelectionFont = TextFont
                End If
            End With
        Else
            TextFont = goProgramFont
        End If
        ' For a plain-text field, RTF input is passed through the goConverter box, where the whole
        ' text is reset to TextFont, so any fonts stored in the RTF are replaced. Non-RTF input is
        ' inserted at the selection and takes the selection font set above.
        If PlainText Then
            If RTF_Subs.IsRTF(Text) Then
                goConverter.Rtf = RTF_Subs.WithoutFinalPar(Text)
                ' Under Mono the first SelectAll after Rtf is set selects nothing unless the caret
                ' has been placed.
                goConverter.SelectionStart = 0
                goConverter.SelectAll()
                'Protect from exceptions if TextFont is Nothing
                If Not (TextFont Is Nothing) Then goConverter.SelectionFont = TextFont
                ' The box was just cleared, so the whole text is set, as below.
                txtContents.Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(RTF_Subs.WithoutFinalPar(goConverter.SelectedRtf))
            Else
                txtContents.SelectedText = Text
            End If
        Else
            ' A rich-text field keeps the formatting stored in its RTF.
            If RTF_Subs.IsRTF(Text) Then
                ' The box was just cleared, so the whole text is set: Mono fails to insert RTF without text ({\rtf1 }) at the selection.
                txtContents.Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(RTF_Subs.WithoutFinalPar(RTF_Subs.MakeRTF(Text)))
            Else
                txtContents.SelectedText = Text
            End If
        End If
        ' The caret goes back to the start of the text, and the editor becomes usable and current
        ' only now that loading is finished.
        txtContents.SelectionStart = 0
        txtContents.Enabled = True
        goCurStyledTextEditor = txtContents
        goCurEditor = txtContents
        txtContents.ContextMenu = frmMain.CntxtMenu
        ' The mute is lifted only after every loading step has run, and both change flags are
        ' cleared, so a freshly loaded record counts as unmodified.
        mIgnoreTextChanged = False
        mChanged = False
        frmMain.mContentsChanged = False
    End Sub

    ''' <summary>
    ''' Always returns RTF, even for a PlainText box, because it reads SelectedRtf after selecting
    ''' everything. Setting the length to 0 afterwards leaves the caret at the start of the text.
    ''' </summary>
    Public Function GetText() As String
        SelectAll() ' the caret placed first: under Mono SelectAll from the end selects nothing
        GetText = txtContents.SelectedRtf
        'reset the selection length back to unhiliighted
        txtContents.SelectionLength = 0
    End Function

    Public Function HasFocus() As Boolean
        HasFocus = mHasFocus
    End Function

    ''' <summary>
    ''' With no selection this deletes the single character after the caret; with a selection it
    ''' deletes the selection.
    ''' </summary>
    Public Sub PressDelete()
        With txtContents
            If .SelectionLength = 0 Then .SelectionLength = 1
            .SelectedText = ""
        End With
    End Sub

    ''' <summary>
    ''' Carriage returns are dropped, while line feeds and tabs become spaces, so "a" CR LF "b" Tab
    ''' "c" becomes "a b c".
    ''' </summary>
    Private Function RemoveCrLfsAndTabs(ByVal Text As String) As String
        RemoveCrLfsAndTabs = Text.Replace(vbCr, "").Replace(vbLf, " ").Replace(vbTab, " ")
    End Function

    ''' <summary>
    ''' A multiline box uses the editor's own paste and keeps the clipboard's formatting. A
    ''' single-line box inserts only flattened text, trying the Unicode format before the plain Text
    ''' format, and does nothing if the clipboard holds no text.
    ''' </summary>
    Public Sub Paste()
        If txtContents.Multiline Then
            txtContents.Paste()
        Else
            '---Don't allow CrLf in the text of a nonmultiline text box.
            If Clipboard.ContainsText(TextDataFormat.UnicodeText) Then
                Dim sText As String
                sText = Clipboard.GetText(TextDataFormat.UnicodeText)
                txtContents.SelectedText = RemoveCrLfsAndTabs(sText)
            ElseIf Clipboard.ContainsText(TextDataFormat.Text) Then
                Dim sText As String
                sText = Clipboard.GetText(TextDataFormat.Text)
                txtContents.SelectedText = RemoveCrLfsAndTabs(sText)
            End If
        End If
    End Sub

    Private Sub txtContentsText_MouseWheel(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs)
        RaiseEvent MouseWheelMoved(sender, e)
    End Sub

#End Region

#Region " Format Functions "

    ''' <summary>
    ''' In PlainText mode the getter returns Nothing, which comes back as 0 for an Integer, and the
    ''' setter does nothing; RightIndent and HangingIndent follow the same rule.
    ''' </summary>
    Public Property LeftIndent() As Integer
        'for use with RichTextboxes
        Get
            If mContentsBoxType = ContentsBoxTypes.RTF Then Return txtContents.SelectionIndent
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If mContentsBoxType = ContentsBoxTypes.RTF Then txtContents.SelectionIndent = Value
        End Set
    End Property

    Public Property RightIndent() As Integer
        'for use with RichTextboxes
        Get
            If mContentsBoxType = ContentsBoxTypes.RTF Then Return txtContents.SelectionRightIndent
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If mContentsBoxType = ContentsBoxTypes.RTF Then txtContents.SelectionRightIndent = Value
        End Set
    End Property

    Public Property HangingIndent() As Integer
        'for use with RichTextboxes
        Get
            If mContentsBoxType = ContentsBoxTypes.RTF Then Return txtContents.SelectionHangingIndent
            Return Nothing
        End Get
        Set(ByVal Value As Integer)
            If mContentsBoxType = ContentsBoxTypes.RTF Then txtContents.SelectionHangingIndent = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the indent properties, this one reads and writes the alignment in either box type.
    ''' </summary>
    Public Property SelectionAlignment() As HorizontalAlignment
        'for use with RichTextboxes
        Get
            Return txtContents.SelectionAlignment
        End Get
        Set(ByVal Value As HorizontalAlignment)
            txtContents.SelectionAlignment = Value
        End Set
    End Property

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Changing the type does not convert existing text; it only changes how later reads and writes
    ''' are interpreted, and it makes the editor visible.
    ''' </summary>
    Public Property ContentsBoxType() As ContentsBoxTypes
        Get
            Return mContentsBoxType
        End Get
        Set(ByVal Value As ContentsBoxTypes)
            mContentsBoxType = Value
            txtContents.Visible = True
        End Set
    End Property
    Public Property MultiLine() As Boolean
        Get
            Return txtContents.Multiline
        End Get
        Set(ByVal Value As Boolean)
            txtContents.Multiline = Value
        End Set
    End Property
    Public Property SelectionStart() As Integer
        'for use with RichTextboxes
        Get
            Return txtContents.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            txtContents.SelectionStart = Value
        End Set
    End Property
    Public Property SelectionLength() As Integer
        'for use with RichTextboxes
        Get
            Return txtContents.SelectionLength
        End Get
        Set(ByVal Value As Integer)
            txtContents.SelectionLength = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns Nothing in PlainText mode or when the selection mixes fonts. The setter
    ''' changes the whole box's default font and ignores Nothing.
    ''' </summary>
    Public Property SelectionFont() As Font
        'for use with RichTextboxes
        Get
            If mContentsBoxType = ContentsBoxTypes.RTF Then Return txtContents.SelectionFont
            Return Nothing
        End Get
        Set(ByVal Value As Font)
            If Not IsNothing(Value) Then
                Me.Font = Value 'Set the contentsboxes default font to be same as selected font
                ' Called so the border is redrawn after the control's font change.
                ContentsBox_Resize(Me, New System.EventArgs)
                With txtContents
                    Dim tmpSelectionStart As Integer = .SelectionStart
                    Dim tmpSelectionLength As Integer = .SelectionLength
                    Dim mRTF As String = .Rtf
                    .Font = Value
                    .SelectionFont = Value
                    ' The RTF saved before the font change is put back, so the text and its
                    ' formatting are those captured before; the selection is then restored by
                    ' position.
                    .Rtf = FixEnDashAndOther_RE_Problems(WithoutFinalPar(mRTF))
                    .SelectionStart = tmpSelectionStart
                    .SelectionLength = tmpSelectionLength
                End With
            End If
        End Set
    End Property
    Public ReadOnly Property Field() As String
        Get
            Return mFieldName
        End Get
    End Property
    ''' <summary>
    ''' Setting True, once the parent form is visible, goes through txtContents_TextChanged, so
    ''' listeners get ContentsTextChanged unless SetText is loading. Setting False only clears the
    ''' flag.
    ''' </summary>
    Public Property Changed() As Boolean
        Get
            Return mChanged
        End Get
        Set(ByVal Value As Boolean)
            mChanged = Value
            ' The formatting commands set this. Under Mono a change of format alone (a colour, a
            ' style) raises no TextChanged, so it is passed on as one; not from the designers, while
            ' the form is not yet shown.
            If Value AndAlso ParentForm IsNot Nothing AndAlso ParentForm.Visible Then txtContents_TextChanged(txtContents, EventArgs.Empty)
        End Set
    End Property
    Public Property ArticleID() As Integer
        Get
            Return mArticleID
        End Get
        Set(ByVal Value As Integer)
            mArticleID = Value
        End Set
    End Property
    ''' <summary>
    ''' In PlainText mode the getter wraps the selected text in simple RTF and the setter inserts
    ''' the RTF's plain text. In RTF mode the setter inserts the RTF after
    ''' FixEnDashAndOther_RE_Problems.
    ''' </summary>
    Public Property SelectedRtf() As String
        Get
            If mContentsBoxType = ContentsBoxTypes.RTF Then
                Return txtContents.SelectedRtf
            Else
                'if it isn't a RTF content box, then convert plain text to simple RTF
                Return MakeRTF(txtContents.SelectedText)
            End If
        End Get
        Set(ByVal Value As String)
            If mContentsBoxType = ContentsBoxTypes.RTF Then
                txtContents.SelectedRtf = FixEnDashAndOther_RE_Problems(Value)
            Else
                'if it isn't a RTF content box, then convert it to plain text
                txtContents.SelectedText = RTFToPlainText(Value)
            End If
        End Set
    End Property
    Public Property SelectedText() As String
        Get
            Return txtContents.SelectedText
        End Get
        Set(ByVal Value As String)
            txtContents.SelectedText = Value
        End Set
    End Property
    ''' <summary>
    ''' Always False in PlainText mode, whatever the editor reports.
    ''' </summary>
    Public Property SelectionBullet() As Boolean
        'for use with RichTextboxes
        Get
            Return ((mContentsBoxType = ContentsBoxTypes.RTF) AndAlso (txtContents.SelectionBullet))
        End Get
        Set(ByVal Value As Boolean)
            If mContentsBoxType = ContentsBoxTypes.RTF Then txtContents.SelectionBullet = Value
        End Set
    End Property
    ''' <summary>
    ''' Writes straight to the editor, with no RTF handling. Outside SetText this raises TextChanged
    ''' and so marks the box changed.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return txtContents.Text
        End Get
        Set(ByVal Value As String)
            txtContents.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Same conversions as SelectedRtf, applied to the whole text instead of the selection.
    ''' </summary>
    Public Property Rtf() As String
        Get
            If mContentsBoxType = ContentsBoxTypes.RTF Then
                Return txtContents.Rtf
            Else
                '---if box is not rtf, convert the plain text to simple RTF.
                Return MakeRTF(txtContents.Text)
            End If
        End Get
        Set(ByVal Value As String)
            If mContentsBoxType = ContentsBoxTypes.RTF Then
                txtContents.Rtf = FixEnDashAndOther_RE_Problems(Value)
            Else
                txtContents.Text = RTFToPlainText(Value)
            End If
        End Set
    End Property

#End Region

#Region " EventArgs Classes "
    ''' <summary>
    ''' Carries the one command chosen in txtContents_KeyDown.
    ''' </summary>
    Public Class FormatShortcutPressedEventArgs
        Public Command As FormatCommand
        Public Sub New(ByVal cmd As FormatCommand)
            Me.Command = cmd
        End Sub
    End Class

    ''' <summary>
    ''' Holds the article ID and field name as they were when the event was raised; later SetText
    ''' calls do not change an instance already sent.
    ''' </summary>
    Public Class FilerTextboxEventArgs
        Public ArticleID As Integer = 0
        Public FieldName As String = ""
        Public Sub New(ByVal ID As Integer, ByVal FieldName As String)
            Me.ArticleID = ID
            Me.FieldName = FieldName
        End Sub
    End Class
#End Region



End Class
