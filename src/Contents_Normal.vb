''' <summary>
''' A composite editor control: a caption label (lblListName) sits on top and an inner text box
''' (txtContents) fills the rest. Most properties and methods pass straight through to the inner
''' box, and each of its events is re-raised here under this control's own event, so containers
''' subscribe only to this control. Layout depends only on the label's height, which the Caption
''' setter computes and which the Resize handler and the ContentsType setter reuse. SetText enables
''' the editor and Clear disables it, so after Clear the user cannot type until SetText is called
''' again. The background colour is copied from the parent on load, on paint and on a theme update.
''' </summary>
Public Class Contents_Normal
    Public Enum ContentsTypes
        Normal
        TemplateRTF
        TemplatePlainText
    End Enum

    Private mHasFocus As Boolean = False
    ''' <summary>
    ''' Holds the ID last given to SetText or to the ArticleID setter; SetText also hands the same
    ''' ID to the inner box.
    ''' </summary>
    Private mArticleID As Integer = 0
    Private mTextboxType As ContentsTypes = ContentsTypes.Normal

    ''' <summary>
    ''' Every handler below re-raises with the inner box's sender and event-args object unchanged,
    ''' so subscribers see the inner control as sender.
    ''' </summary>
    Public Event FormatShortcutPressed(ByVal sender As System.Object, ByVal e As ContentsBox.FormatShortcutPressedEventArgs)
    Public Event ContentsGotFocus(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsLostFocus(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsChanged(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsClicked(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsDoubleClicked(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsSelectionChanged(ByVal sender As System.Object, ByVal e As TextFormatting.SelectionStatusEventArgs)
    Public Event FontSizeSmaller(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event FontSizeLarger(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event ContentsKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    ''' <summary>
    ''' ByRef lets a handler of this event assign a database; it flows back through
    ''' txtContents_QueryDataSource's own ByRef parameter to the inner box that asked.
    ''' </summary>
    Public Event QueryDataSource(ByRef FilerDB As FilerDatabase)

    Public Function Editor() As RichTextBox
        Return txtContents.Editor()
    End Function

    Public Property Changed() As Boolean
        Get
            Return txtContents.Changed
        End Get
        Set(ByVal Value As Boolean)
            txtContents.Changed = Value
        End Set
    End Property

    Public Property ContentsType() As ContentsTypes
        Get
            Return mTextboxType
        End Get
        Set(ByVal Value As ContentsTypes)
            'an option set to ContentsTypes.Template will appear just
            'like a TextType.RTF contemts operator.  The differences
            'in behavior regarding templates are handled in the
            'TextModule class
            mTextboxType = Value
            ' Calls the Resize handler directly to re-seat the editor below the label; the layout
            ' computed there does not vary by type.
            ContentsBox_Resize(Me, New System.EventArgs())
        End Set
    End Property

    Public Function SelectedText() As String
        Return txtContents.SelectedText
    End Function

    Public Sub Copy()
        txtContents.Copy()
    End Sub

    ''' <summary>
    ''' The box text, the current selection and this control all get the same font: the
    ''' report-options font when that preference is on, otherwise the program font. The label always
    ''' gets goLabelFont. The Caption setter measures from Me.Font, so set Caption after this call
    ''' for the label to be sized from the new font.
    ''' </summary>
    Public Sub UpdateFont()
        Dim NewFont As Font

        If Preferences.iUseReportOptionsFont = True Then
            NewFont = New Font(goReportOpts.ContentsOptions.FontName, goReportOpts.ContentsOptions.FontSize)
            txtContents.Font = NewFont
            txtContents.SelectionFont = NewFont
            Me.Font = NewFont
        Else
            txtContents.Font = goProgramFont
            txtContents.SelectionFont = goProgramFont
            Me.Font = goProgramFont
        End If

        lblListName.Font = goLabelFont
    End Sub

    Public Sub SelectAll()
        txtContents.SelectAll()
    End Sub

    Public Sub PressDelete()
        txtContents.PressDelete()
    End Sub

    Public Property TextAlignment() As HorizontalAlignment
        Get
            Return txtContents.SelectionAlignment
        End Get
        Set(ByVal Value As HorizontalAlignment)
            txtContents.SelectionAlignment = Value
        End Set
    End Property

    ''' <summary>
    ''' Enabling the editor here undoes the disabling done by Clear.
    ''' </summary>
    Public Sub SetText(ByVal Text As String, ByVal ID As Integer)
        mArticleID = ID
        Call txtContents.SetText(Text, ID, "", False)
        txtContents.Enabled = True
    End Sub

    Public Function HasFocus() As Boolean
        Return txtContents.HasFocus()
    End Function

    Public Sub Paste()
        txtContents.Paste()
    End Sub

    Public Function GetText() As String
        Return txtContents.GetText()
    End Function

    Public Property Caption() As String
        Get
            Return lblListName.Text
        End Get
        Set(ByVal CapVal As String)
            Dim lNewFont As Font
            ' The temporary font is used only to read its line height, and it is disposed once
            ' measured. The label gets that height plus 6 pixels: a 15-pixel font gives a 21-pixel
            ' label. The editor is then placed flush under it, while the Resize handler leaves a
            ' 3-pixel gap. With Height 200, this setter puts the editor at y=21 with height 179,
            ' and the next resize moves it to y=24 with height 176.
            lNewFont = New Font(Me.Font.Name, Me.Font.Size)
            lblListName.Text = CapVal
            lblListName.Height = lNewFont.Height + 6
            lNewFont.Dispose()
            txtContents.SetBounds(0, lblListName.Height, Me.Width, Me.Height - lblListName.Height)
        End Set
    End Property

    ''' <summary>
    ''' Disabling keeps the empty editor read-only until SetText runs; Refresh repaints it at once
    ''' instead of waiting for the next paint.
    ''' </summary>
    Public Sub Clear()
        txtContents.Clear()
        txtContents.Enabled = False
        txtContents.Refresh()
    End Sub

    Public Property ArticleID() As Integer
        Get
            ArticleID = mArticleID
        End Get
        Set(ByVal Value As Integer)
            mArticleID = Value
        End Set
    End Property

    Private Sub Contents_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Requires the control to have a parent when it loads, since Me.Parent is read without a
        ' check.
        If Me.BackColor <> Me.Parent.BackColor Then
            Me.BackColor = Me.Parent.BackColor
        End If
    End Sub

    Private Sub Contents_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Comparing first avoids reassigning on every paint, because assigning BackColor
        ' invalidates the control and would queue another paint.
        If Me.BackColor <> Me.Parent.BackColor Then
            Me.BackColor = Me.Parent.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Runs the paint handler now with a temporary Graphics, so the parent's new colour is adopted
    ''' at once; Using disposes the Graphics afterwards.
    ''' </summary>
    Public Sub UpdateAfterThemeChange()
        Using lGraphics As Graphics = Me.CreateGraphics()
            Contents_Paint(Me, New System.Windows.Forms.PaintEventArgs(lGraphics, Me.ClientRectangle))
        End Using
    End Sub

    Private Sub ContentsBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The editor starts 3 pixels below the label and takes the remaining height: for Height
        ' 200 and a 21-pixel label, y=24 and height 176.
        txtContents.SetBounds(0, lblListName.Height + 3, Me.Width, Me.Height - (lblListName.Height + 3))
    End Sub

    Private Sub txtContents_LostFocus(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsLostFocus
        'If the control was right-clicked then enable mHasFocus
        mHasFocus = True
        RaiseEvent ContentsLostFocus(sender, e)
    End Sub

    Private Sub txtContents_GotFocus(ByVal sender As System.Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsGotFocus
        'If the control was right-clicked then enable mHasFocus
        mHasFocus = True
        RaiseEvent ContentsGotFocus(sender, e)
    End Sub

    Private Sub txtContents_TextChanged(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsTextChanged
        RaiseEvent ContentsChanged(sender, e)
    End Sub

    Private Sub txtContents_Click(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsClicked
        RaiseEvent ContentsClicked(sender, e)
    End Sub

    Private Sub txtContents_DoublelClick(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsDoubleClicked
        RaiseEvent ContentsDoubleClicked(sender, e)
    End Sub

    Private Sub txtContents_QueryDataSource(ByRef FilerDB As FilerDatabase) Handles txtContents.QueryDataSource
        RaiseEvent QueryDataSource(FilerDB)
    End Sub

    Private Sub txtContents_SelectionChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs) Handles txtContents.SelectionChanged
        ' The check is made on the wrapper's SelectionFont, which for a rich text box is Nothing
        ' when the selection spans more than one font; in that case no event is raised.
        If IsNothing(txtContents.SelectionFont) = False Then
            With txtContents.txtContents
                ' Builds new event args from the innermost rich text box rather than forwarding e.
                ' A nonzero char offset marks super- or subscript, and a negative one marks
                ' subscript: an offset of -3 gives True, True and an offset of 4 gives True,
                ' False.
                RaiseEvent ContentsSelectionChanged(sender, New TextFormatting.SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), .SelectionColor))
            End With
        End If
    End Sub

    ''' <summary>
    ''' The indent, selection-font and bullet properties below read and write the inner box directly
    ''' and keep no copy here.
    ''' </summary>
    Public Property LeftIndent() As Integer
        Get
            LeftIndent = txtContents.LeftIndent
        End Get
        Set(ByVal value As Integer)
            txtContents.LeftIndent = value
        End Set
    End Property

    Public Property RightIndent() As Integer
        Get
            RightIndent = txtContents.RightIndent
        End Get
        Set(ByVal value As Integer)
            txtContents.RightIndent = value
        End Set
    End Property

    Public Property HangingIndent() As Integer
        Get
            HangingIndent = txtContents.HangingIndent
        End Get
        Set(ByVal value As Integer)
            txtContents.HangingIndent = value
        End Set
    End Property

    Public Property SelectionFont() As Font
        Get
            SelectionFont = txtContents.SelectionFont
        End Get
        Set(ByVal value As Font)
            txtContents.SelectionFont = value
        End Set
    End Property

    Public Property SelectionBullet() As Boolean
        Get
            SelectionBullet = txtContents.SelectionBullet
        End Get
        Set(ByVal value As Boolean)
            txtContents.SelectionBullet = value
        End Set
    End Property

    Private Sub txtContents_FontSizeSmaller(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContents.FontSizeSmaller
        RaiseEvent FontSizeSmaller(sender, e)
    End Sub

    Private Sub txtContents_FontSizeLarger(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContents.FontSizeLarger
        RaiseEvent FontSizeLarger(sender, e)
    End Sub

    ''' <summary>
    ''' The same KeyEventArgs object reaches subscribers, so setting Handled or SuppressKeyPress in
    ''' an outer handler is visible to the inner box after the event returns.
    ''' </summary>
    Private Sub txtContents_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContents.ContentsKeyDown
        RaiseEvent ContentsKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Format shortcuts detected by the inner box are passed on unchanged for the container to
    ''' apply.
    ''' </summary>
    Private Sub txtContents_FormatShortcutPressed(ByVal sender As System.Object, ByVal e As ContentsBox.FormatShortcutPressedEventArgs) Handles txtContents.FormatShortcutPressed
        RaiseEvent FormatShortcutPressed(sender, e)
    End Sub

End Class
