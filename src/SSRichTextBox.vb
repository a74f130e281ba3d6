' Wraps a RichTextBox (txtTextbox) in a themed frame: the inner box sits 4 pixels in from each
' edge, and a rounded border with colours from SSCommon.GetTextBoxColors is drawn around it. Load,
' Resize, Paint, enabled changes and the inner box's focus changes all run PaintMe. PaintMe syncs
' the enabled state, lays out the inner box again, applies colours and redraws the border. Most
' members pass straight through to the inner box. Content and formatting writes are silently
' dropped while it is read-only, and RTF writes first go through FixEnDashAndOther_RE_Problems.
Imports System.ComponentModel

Public Class SSRichTextBox

    ''' <summary>
    ''' Shadows the base TextChanged; raised only when the inner box's text changes, with the inner
    ''' box as sender.
    ''' </summary>
    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' True while the inner box has focus; PaintMe uses it to choose the focused colours.
    ''' </summary>
    Private mHasFocus As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears even when Read_Only is set, unlike the Text setter.
    ''' </summary>
    Public Sub Clear()
        txtTextbox.Clear()
    End Sub

    ''' <summary>
    ''' Places the inner box 4 pixels in from every edge. If the inner box does not take the
    ''' requested height, the control is resized around it; an inner height of 20 makes the control
    ''' 28 high. That Height change raises Resize, which runs PaintMe again with matching sizes.
    ''' </summary>
    Private Sub ResizeTextBox()
        txtTextbox.SetBounds(4, 4, Me.Width - 8, Me.Height - 8)
        If txtTextbox.Height <> Me.Height - 8 Then Me.Height = txtTextbox.Height + 8
    End Sub

    Public Property MaxLength() As Integer
        Get
            Return txtTextbox.MaxLength
        End Get
        Set(ByVal Value As Integer)
            txtTextbox.MaxLength = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the inner box's ReadOnly, which the setters below check to drop writes without error.
    ''' </summary>
    Public Property Read_Only() As Boolean
        Get
            Return txtTextbox.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            txtTextbox.ReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Enabled state and layout are settled first, so the border is drawn to the final Width and
    ''' Height.
    ''' </summary>
    Private Sub PaintMe()

        txtTextbox.Enabled = Me.Enabled
        ResizeTextBox()
        Dim g As Graphics = CreateGraphics()

        Dim BorderRect As New Rectangle(0, 0, Width, Height)

        Dim o_BorderColor As Color
        Dim o_FaceColor As Color
        Dim o_BackColor As Color
        Dim o_TextColor As Color

        SSCommon.GetTextBoxColors(Me.Enabled, mHasFocus, o_FaceColor, o_BackColor, o_BorderColor, o_TextColor)
        ' Colours are assigned only when they differ, so repeated repaints do not keep resetting
        ' the inner box.
        If txtTextbox.BackColor <> o_BackColor Then txtTextbox.BackColor = o_BackColor
        If txtTextbox.ForeColor <> o_TextColor Then txtTextbox.ForeColor = o_TextColor
        Dim i_Corner As Integer = 3
        ' Multiline boxes get corner value 4 instead of 3 for DrawBorder.
        If Multiline Then i_Corner = 4
        DrawBorder(g, BorderRect, i_Corner, _
                          GraphicsBorderStyle.Rounded, _
                          o_BorderColor, o_FaceColor, o_BackColor, False)
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Focus is tracked from the inner box's events, because the handlers are attached to the inner
    ''' box rather than to this control.
    ''' </summary>
    Private Sub SSTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTextbox.GotFocus
        mHasFocus = True
        PaintMe()
    End Sub

    Private Sub SSRichTextBox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        txtTextbox.Enabled = Me.Enabled
        PaintMe()
    End Sub

    Private Sub SSTextBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Resize handler already runs PaintMe, so loading paints twice.
        SSTextBox_Resize(sender, e)
        PaintMe()
    End Sub

    Private Sub SSTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTextbox.LostFocus
        mHasFocus = False
        PaintMe()
    End Sub

    Private Sub SSTextBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintMe()
    End Sub

    Private Sub SSTextBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PaintMe()
    End Sub

    ' New properties


    <Bindable(True), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String

        Get
            Return txtTextbox.Text
        End Get
        Set(ByVal Value As String)
            ' While read-only, assigning Text does nothing and raises no error; the getter still
            ' returns the inner text.
            If Not txtTextbox.ReadOnly Then txtTextbox.Text = Value

        End Set
    End Property

    Public Function Find(ByVal Text As String, ByVal Start As Integer, ByVal Options As System.Windows.Forms.RichTextBoxFinds) As Integer
        ' Returns the inner box's result: the index of the first match, or -1 when there is none.
        Find = txtTextbox.Find(Text, Start, Options)
    End Function

    Private Sub txtTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTextbox.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub
    Public Property Multiline() As Boolean
        Get
            Return txtTextbox.Multiline
        End Get
        Set(ByVal Value As Boolean)
            txtTextbox.Multiline = Value
        End Set
    End Property
    Public Property Rtf() As String
        Get
            Return txtTextbox.Rtf
        End Get
        Set(ByVal Value As String)
            If Not txtTextbox.ReadOnly Then
                ' RTF passes through FixEnDashAndOther_RE_Problems before reaching the inner box;
                ' the getter returns whatever the inner box holds.
                txtTextbox.Rtf = FixEnDashAndOther_RE_Problems(Value)
            End If
        End Set
    End Property
    Public Property SelectedRtf() As String
        Get
            Return txtTextbox.SelectedRtf
        End Get
        Set(ByVal Value As String)
            If Not txtTextbox.ReadOnly Then
                ' Same conversion as Rtf, applied to the RTF replacing the selection.
                txtTextbox.SelectedRtf = FixEnDashAndOther_RE_Problems(Value)
            End If
        End Set
    End Property
    Public Property SelectedText() As String
        Get
            Return txtTextbox.SelectedText
        End Get
        Set(ByVal Value As String)
            If Not txtTextbox.ReadOnly Then
                ' This and each formatting setter below write only when the inner box is not
                ' read-only; otherwise the value is dropped silently.
                txtTextbox.SelectedText = Value
            End If
        End Set
    End Property
    Public Property SelectionAlignment() As System.Windows.Forms.HorizontalAlignment
        Get
            Return txtTextbox.SelectionAlignment
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionAlignment = Value
            End If
        End Set
    End Property
    Public Property SelectionBullet() As Boolean
        Get
            Return txtTextbox.SelectionBullet
        End Get
        Set(ByVal Value As Boolean)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionBullet = Value
            End If
        End Set
    End Property
    Public Property SelectionCharOffset() As Integer
        Get
            Return txtTextbox.SelectionCharOffset
        End Get
        Set(ByVal Value As Integer)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionCharOffset = Value
            End If
        End Set
    End Property
    Public Property SelectionBackColor() As System.Drawing.Color
        Get
            Return txtTextbox.SelectionBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionBackColor = Value
            End If
        End Set
    End Property
    Public Property SelectionColor() As System.Drawing.Color
        Get
            Return txtTextbox.SelectionColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionColor = Value
            End If
        End Set
    End Property
    Public Property SelectionFont() As System.Drawing.Font
        Get
            Return txtTextbox.SelectionFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionFont = Value
            End If
        End Set
    End Property

    Public Property SelectionHangingIndent() As Integer
        Get
            Return txtTextbox.SelectionHangingIndent
        End Get
        Set(ByVal Value As Integer)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionHangingIndent = Value
            End If
        End Set
    End Property
    Public Property SelectionIndent() As Integer
        Get
            Return txtTextbox.SelectionIndent
        End Get
        Set(ByVal Value As Integer)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionIndent = Value
            End If
        End Set
    End Property
    Public Property SelectionProtected() As Boolean
        Get
            Return txtTextbox.SelectionProtected
        End Get
        Set(ByVal Value As Boolean)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionProtected = Value
            End If
        End Set
    End Property
    Public Property SelectionRightIndent() As Integer
        Get
            Return txtTextbox.SelectionRightIndent
        End Get
        Set(ByVal Value As Integer)
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionRightIndent = Value
            End If
        End Set
    End Property
    Public Property SelectionStart() As Integer
        Get
            Return txtTextbox.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            ' Not guarded by read-only. Any exception from the inner box, such as for a negative
            ' value, is swallowed, and the selection stays as it was.
            Try
                txtTextbox.SelectionStart = Value
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property SelectionLength() As Integer
        Get
            Return txtTextbox.SelectionLength
        End Get
        Set(ByVal Value As Integer)
            ' Same as SelectionStart: no read-only guard, and failures are swallowed.
            Try
                txtTextbox.SelectionLength = Value
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property SelectionTabs() As System.Int32()
        Get
            Return txtTextbox.SelectionTabs
        End Get
        Set(ByVal Value As System.Int32())
            If Not txtTextbox.ReadOnly Then
                txtTextbox.SelectionTabs = Value
            End If
        End Set
    End Property
    Public ReadOnly Property SelectionType() As System.Windows.Forms.RichTextBoxSelectionTypes
        Get
            Return txtTextbox.SelectionType
        End Get
    End Property
    Public Sub SelectAll()
        ' Selecting is allowed even when read-only, since it changes no content.
        txtTextbox.SelectAll()

    End Sub
    Public Sub Paste()
        ' Pasting is skipped while read-only, with no error.
        If Not txtTextbox.ReadOnly Then
            txtTextbox.Paste()
        End If
    End Sub
    Public Function CanPaste(ByVal Format As System.Windows.Forms.DataFormats.Format) As Boolean
        CanPaste = txtTextbox.CanPaste(Format)
    End Function
    Public Function CanUndo() As Boolean
        CanUndo = txtTextbox.CanUndo
    End Function

    Public Function CanRedo() As Boolean
        CanRedo = txtTextbox.CanRedo
    End Function
    'to be called to insert into form
    Public Function RTB() As RichTextBox
        ' Hands out the inner control itself so callers can host it or act on it directly; changes
        ' made through it bypass this wrapper's read-only checks and RTF conversion.
        RTB = txtTextbox
    End Function
  
End Class
