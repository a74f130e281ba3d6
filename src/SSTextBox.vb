''' <summary>
''' Wraps an inner TextBox, txtTextbox, in a user control that draws its own rounded border and
''' recolors the box based on whether it is enabled and has focus. Focus changes, resizes, loading
''' and painting all run PaintMe, which first lays the inner box out inside the border and then
''' draws. Text, selection, MaxLength and Multiline pass straight through to the inner box. The
''' inner box's key, text and focus events are re-raised through shadowing events with the inner box
''' as sender, so handlers attached to this control receive them instead of the UserControl's own
''' events.
''' </summary>
Public Class SSTextBox
    Inherits System.Windows.Forms.UserControl

    Public Shadows Event TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Shadows Event GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Shadows Event LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Shadows Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Shadows Event KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Shadows Event KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    ''' <summary>
    ''' Only the inner box's focus handlers set this flag, and PaintMe reads it to choose between
    ''' focused and unfocused colors.
    ''' </summary>
    Private mHasFocus As Boolean = False

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
    End Sub

    Public Sub SelectAll()
        txtTextbox.SelectAll()
    End Sub

    Public Property MaxLength() As Integer
        Set(ByVal Value As Integer)
            txtTextbox.MaxLength = Value
        End Set
        Get
            MaxLength = txtTextbox.MaxLength
        End Get
    End Property

    Private Sub ResizeTextBox()
        ' Insets the inner box 6 pixels on the left and right and 4 on the top and bottom, leaving
        ' room for the drawn border.
        txtTextbox.SetBounds(6, 4, Me.Width - 12, Me.Height - 8)
        ' A single-line TextBox keeps its own height, so the control is resized to fit it: a
        ' 30-pixel control whose inner box stays 20 high becomes 28. That height change raises
        ' Resize again, which repaints; on that pass the heights agree and nothing changes.
        If txtTextbox.Multiline = False Then If txtTextbox.Height <> Me.Height - 8 Then Me.Height = txtTextbox.Height + 8
    End Sub

    Public Property SelectionStart() As Integer
        Set(ByVal Value As Integer)

            ' Any exception from the inner box is caught and dropped, so an invalid value raises
            ' nothing to the caller.
            Try
                txtTextbox.SelectionStart = Value
            Catch ex As Exception
            End Try
        End Set
        Get
            SelectionStart = txtTextbox.SelectionStart
        End Get
    End Property

    Public Property SelectionLength() As Integer
        Set(ByVal Value As Integer)

            ' As with SelectionStart, any exception from the inner box is swallowed here.
            Try
                txtTextbox.SelectionLength = Value
            Catch ex As Exception
            End Try
        End Set
        Get
            SelectionLength = txtTextbox.SelectionLength
        End Get
    End Property

    Private Sub PaintMe()
        ' Layout runs before drawing so the border is drawn around the inner box's final size.
        ResizeTextBox()

        ' Draws on a Graphics created here rather than the one from the Paint event, so focus and
        ' resize handlers can call this method too; it is disposed at the end.
        Dim Graphics As Graphics = Me.CreateGraphics
        Dim bnds As New Rectangle(0, 0, Me.Width, Me.Height)
        Dim mBorderColor As Color
        Dim mFaceColor As Color
        Dim mFaceColor2 As Color
        Dim mTextColor As Color
        ' Fills the four colors from the enabled and focus state. The face color also becomes the
        ' inner box's background, so the box blends with the inside of the border.
        SSCommon.GetTextBoxColors(Me.Enabled, mHasFocus, mBorderColor, mFaceColor, mFaceColor2, mTextColor)
        ' The colors are assigned only when they differ, so repeated paints do not set them again
        ' each time.
        If txtTextbox.BackColor <> mFaceColor Then txtTextbox.BackColor = mFaceColor
        If txtTextbox.ForeColor <> mTextColor Then txtTextbox.ForeColor = mTextColor

        Dim Border As Integer = 3
        ' Multiline boxes pass a border width of 4 to DrawBorder instead of 3.
        If Me.Multiline Then Border = 4
        GraphicsSubs.DrawBorder(Graphics, bnds, Border, GraphicsSubs.GraphicsBorderStyle.Rounded, mFaceColor2, mBorderColor, mFaceColor, False)
        Graphics.Dispose()
    End Sub

    Private Sub SSTextBox_GotFocus(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles txtTextbox.GotFocus
        ' The flag is set before painting so the focused colors are used.
        mHasFocus = True
        PaintMe()
        RaiseEvent GotFocus(sender, e)
    End Sub

    Private Sub SSTextBox_Load(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lays out and paints the control once when it first loads.
        SSTextBox_Resize(sender, e)
        PaintMe()
    End Sub

    Private Sub txtTextbox_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtTextbox.KeyDown
        RaiseEvent KeyDown(sender, e)
    End Sub

    Private Sub txtTextbox_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTextbox.KeyPress
        RaiseEvent KeyPress(sender, e)
    End Sub

    Private Sub txtTextbox_KeyUp(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTextbox.KeyUp
        RaiseEvent KeyUp(sender, e)
    End Sub

    Private Sub SSTextBox_LostFocus(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles txtTextbox.LostFocus
        mHasFocus = False
        PaintMe()
        RaiseEvent LostFocus(sender, e)
    End Sub

    Private Sub SSTextBox_Paint(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles MyBase.Paint
        PaintMe()
    End Sub

    Private Sub SSTextBox_Resize(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles MyBase.Resize
        PaintMe()
    End Sub

    ''' <summary>
    ''' Overrides Text so the designer shows it, serializes it and allows data binding, while the
    ''' value itself lives in the inner box.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Visible), _
            System.ComponentModel.EditorBrowsable( _
            System.ComponentModel.EditorBrowsableState.Always), _
            System.ComponentModel.Bindable(True)> _
    Public Overrides Property Text() As String
        Get
            Text = Me.txtTextbox.Text
        End Get
        Set(ByVal Value As String)
            Me.txtTextbox.Text = Value
        End Set
    End Property

    Private Sub txtTextbox_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles txtTextbox.TextChanged
        ' Re-raises the inner box's event through the shadowing event, passing the inner box as
        ' sender.
        RaiseEvent TextChanged(sender, e)
    End Sub

    Public Property Multiline() As Boolean
        Set(ByVal Value As Boolean)
            txtTextbox.Multiline = Value
        End Set
        Get
            Multiline = txtTextbox.Multiline
        End Get
    End Property

End Class
