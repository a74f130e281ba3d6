' Draws a custom round radio button by hand. Each state change (check, focus, mouse, resize,
' paint, load) stores the new state in a field and calls PaintMe. PaintMe recomputes the caption
' area, fetches colours from SSCommon, draws the 16-pixel circle, adds the dot when checked and
' then draws the caption. All drawing goes through CreateGraphics rather than the Paint event's
' Graphics, so every handler redraws at once. Clicking or pressing Space toggles the check, clears
' every other SSRadioButton under the same parent, then raises CheckedChanged.
Imports System.ComponentModel

Public Class SSRadioButton

    ''' <summary>
    ''' Check state; flipped directly by the click handler, and cleared through Checked when a
    ''' sibling in the same parent gets checked.
    ''' </summary>
    Private mChecked As Boolean = False
    ''' <summary>
    ''' Caption area, recomputed by SizeToText at the start of every PaintMe; DrawText erases and
    ''' writes only inside it.
    ''' </summary>
    Private mTextRect As New Rectangle
    Private mHasFocus As Boolean = False
    Private mAutoSize As Boolean = True
    Private mMouseState As SSCommon.MouseState = SSCommon.MouseState.Up
    ''' <summary>
    ''' These colour fields are passed to SSCommon.GetCtrlColors on every repaint along with
    ''' enabled, focus and mouse state. They are then used for the circle's border, its fill and the
    ''' control's back colour.
    ''' </summary>
    Private mBorderColor As Color = Color.Black
    Private mFaceColor As Color = SystemColors.ButtonFace
    Private mBackColor As Color = Me.BackColor
    Private mTextColor As Color = SystemColors.WindowText

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Raised on every click or Space press on an enabled button, after the toggle and sibling
    ''' clearing, whether the button ended checked or unchecked.
    ''' </summary>
    Public Event CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    <Bindable(True), Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            PaintMe()
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return mChecked
        End Get
        Set(ByVal Value As Boolean)
            ' Setting Checked repaints but raises no CheckedChanged; the click handler relies on
            ' this to clear siblings quietly.
            mChecked = Value
            PaintMe()
        End Set
    End Property

    ''' <summary>
    ''' Fills the caption rectangle with the back colour first, so a shorter caption leaves no old
    ''' pixels, then draws the text in the theme's normal or disabled colour.
    ''' </summary>
    Private Sub DrawText()
        Dim g As Graphics = CreateGraphics()
        Dim BgBr As New SolidBrush(Me.BackColor)
        g.FillRectangle(BgBr, mTextRect)
        BgBr.Dispose()
        Dim FgBr As SolidBrush
        If Me.Enabled Then
            FgBr = New SolidBrush(GlobalVars.gThemeColors.TextNormal.Color)
        Else
            FgBr = New SolidBrush(GlobalVars.gThemeColors.TextDisabled.Color)
        End If
        ' Every ampersand is stripped, so mnemonic markers are not drawn, and a doubled &&
        ' vanishes too.
        g.DrawString(MyBase.Text.Replace("&", ""), Font, FgBr, mTextRect)
        If mHasFocus = True Then
            Dim P As New Pen(Color.DarkGray)
            P.DashStyle = Drawing2D.DashStyle.Dot
            ' Width and height are reduced by one because DrawRectangle covers one pixel past the
            ' right and bottom; otherwise the dotted frame would spill outside mTextRect.
            g.DrawRectangle(P, New Rectangle(mTextRect.Left, mTextRect.Top, mTextRect.Width - 1, mTextRect.Height - 1))
            P.Dispose()
        End If
        FgBr.Dispose()
        g.Dispose()
    End Sub

    Private Sub DrawPixel(ByVal g As Graphics, ByVal p As Brush, ByVal x As Integer, ByVal y As Integer)
        g.FillRectangle(p, x, y, 1, 1)
    End Sub

    ''' <summary>
    ''' Draws a filled 7x7 dot with its top-left at (x, y), one line per row, with row widths 3, 5,
    ''' 7, 7, 7, 5, 3.
    ''' </summary>
    Private Sub DrawCheck(ByVal x As Integer, ByVal y As Integer)
        Dim g As Graphics = CreateGraphics()

        ' Light grey for the eight pixels just outside the row ends, which soften the dot's
        ' stepped corners.
        Dim SmoothPen3 As Brush = New SolidBrush(Color.FromArgb(220, 220, 220))
        Dim FgPen As Pen
        If Me.Enabled Then
            FgPen = New Pen(Color.Black)
        Else
            FgPen = New Pen(GlobalVars.gThemeColors.TextDisabled.Color)
        End If

        'Row=0
        g.DrawLine(FgPen, x + 2, y + 0, x + 4, y + 0)
        'Row=1
        g.DrawLine(FgPen, x + 1, y + 1, x + 5, y + 1)
        'Row=2
        g.DrawLine(FgPen, x + 0, y + 2, x + 6, y + 2)
        'Row=3
        g.DrawLine(FgPen, x + 0, y + 3, x + 6, y + 3)
        'Row=4
        g.DrawLine(FgPen, x + 0, y + 4, x + 6, y + 4)
        'Row=5
        g.DrawLine(FgPen, x + 1, y + 5, x + 5, y + 5)
        'Row=6
        g.DrawLine(FgPen, x + 2, y + 6, x + 4, y + 6)
        '
        'Smooth Pixels
        DrawPixel(g, SmoothPen3, x + 1, y + 0)
        DrawPixel(g, SmoothPen3, x + 0, y + 1)
        DrawPixel(g, SmoothPen3, x + 5, y + 0)
        DrawPixel(g, SmoothPen3, x + 6, y + 1)
        DrawPixel(g, SmoothPen3, x + 0, y + 5)
        DrawPixel(g, SmoothPen3, x + 1, y + 6)
        DrawPixel(g, SmoothPen3, x + 6, y + 5)
        DrawPixel(g, SmoothPen3, x + 5, y + 6)

        SmoothPen3.Dispose()
        FgPen.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Redraws the control in a fixed order: caption area, colours, circle border and fill, dot,
    ''' caption. DrawCheck and DrawText each open their own Graphics, so the circle's Graphics is
    ''' disposed first.
    ''' </summary>
    Private Sub PaintMe()

        ResizeCheckBox()

        ' Places a 16x16 circle at the left edge, vertically centred; height 24 gives top
        ' (24-16)/2 = 4. The Double result is rounded to Integer, so height 21 gives 2.5, which
        ' becomes 2.
        Dim o_rect As New Rectangle(0, (Me.Height - 16) / 2, 16, 16)

        ' Fill area inset one pixel on each side so the border ellipse stays visible around the
        ' face.
        Dim fRect As Rectangle = New Rectangle(o_rect.Left + 1, o_rect.Top + 1, o_rect.Height - 2, o_rect.Width - 2)
        Dim g As Graphics = CreateGraphics()

        SSCommon.GetCtrlColors(Me, Me.Enabled, mHasFocus, mMouseState, mBackColor, mBorderColor, mTextColor, mFaceColor)

        Dim FgPen As New Pen(mBorderColor)
        Dim FaceBrush As New SolidBrush(mFaceColor)

        ' Assigned only on change, because setting BackColor makes the control repaint; since
        ' Paint calls PaintMe, an unconditional assignment would queue a repaint on every pass.
        If Not BackColor = mBackColor Then BackColor = mBackColor

        g.DrawEllipse(FgPen, o_rect)
        g.FillEllipse(FaceBrush, fRect)
        FgPen.Dispose()
        FaceBrush.Dispose()
        g.Dispose()

        If mChecked = True Then
            ' Offset 5 centres the 7-pixel dot in the circle: with top 4 the circle spans 4 to 20
            ' and the dot spans 9 to 15, both centred on 12.
            DrawCheck(o_rect.Left + 5, o_rect.Top + 5)
        End If

        DrawText()

    End Sub

    Private Sub ResizeCheckBox()
        mTextRect = SizeToText(Me)
    End Sub

    Private Sub SSRadioButton_AutoSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AutoSizeChanged
        PaintMe()
    End Sub

    Private Sub SSRadioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' A disabled button ignores clicks and Space and raises no event.
        If Not Me.Enabled Then Exit Sub
        ' Toggles rather than sets, so clicking a checked button unchecks it and leaves the group
        ' with none checked.
        mChecked = Not mChecked
        'deselect other radio buttons
        If mChecked And Not IsNothing(Me.Parent) Then
            Dim C As Control
            For Each C In Me.Parent.Controls
                If TypeOf (C) Is SSRadioButton Then
                    If Not DirectCast(C, SSRadioButton) Is Me Then
                        DirectCast(C, SSRadioButton).Checked = False

                    End If
                End If
            Next
        End If
        RaiseEvent CheckedChanged(sender, e)
        PaintMe()
    End Sub


    Private Sub SSRadioButton_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        mHasFocus = True
        PaintMe()
    End Sub

    Private Sub SSRadioButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Space acts as a click, running the same toggle, group clearing and event with a fresh
        ' EventArgs.
        If e.KeyChar = " "c Then
            SSRadioButton_Click(sender, New System.EventArgs)
        End If
    End Sub

    Private Sub SSRadioButton_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PaintMe()
    End Sub

    Private Sub SSRadioButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        mHasFocus = False
        PaintMe()
    End Sub

    Private Sub SSRadioButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        mMouseState = SSCommon.MouseState.Down
        PaintMe()
    End Sub

    Private Sub SSRadioButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        mMouseState = SSCommon.MouseState.Over
        PaintMe()
    End Sub

    Private Sub SSRadioButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        mMouseState = SSCommon.MouseState.Up
        PaintMe()
    End Sub

    Private Sub SSRadioButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ' MouseUp and MouseLeave both return to Up, so the colours fall back to the resting look.
        mMouseState = SSCommon.MouseState.Up
        PaintMe()
    End Sub

    Private Sub SSRadioButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintMe()
    End Sub

    Private Sub SSRadioButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PaintMe()
    End Sub
End Class
