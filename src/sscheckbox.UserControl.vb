''' <summary>
''' Draws a themed check box by hand on a user control. Load, paint, resize, focus, mouse, text and
''' click events all lead to PaintMe. PaintMe first sizes the control and sets mTextRect through
''' SizeToText, then fills the m*Color fields from GetCtrlColors, draws the rounded 16-pixel box
''' with DrawBorder, then draws the tick through DrawCheck when Checked and the caption through
''' DrawText. mCheckState, mHasFocus and mMouseState hold the state that each repaint reads. A click
''' or the space bar toggles the state and raises CheckStateChanged and CheckedChanged before
''' repainting. Each drawing routine opens and disposes its own Graphics from CreateGraphics.
''' </summary>
Public Class SSCheckBox

    Public Event CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private mCheckState As CheckState = CheckState.Unchecked
    Private mTextRect As New Rectangle
    Private mHasFocus As Boolean = False
    Private mAutoSize As Boolean = True
    Private mMouseState As MouseState = MouseState.Up
    Private mBorderColor As Color = Color.Black
    Private mFaceColor As Color = SystemColors.ButtonFace
    ''' <summary>
    ''' Taken from the control when it is constructed; GetCtrlColors overwrites it on every PaintMe.
    ''' </summary>
    Private mBackColor As Color = Me.BackColor
    Private mTextColor As Color = SystemColors.WindowText

    <System.ComponentModel.Bindable(True), _
     System.ComponentModel.DesignerSerializationVisibility( _
     System.ComponentModel.DesignerSerializationVisibility.Visible), _
     System.ComponentModel.Browsable(True), _
     System.ComponentModel.EditorBrowsable( _
     System.ComponentModel.EditorBrowsableState.Always)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            ' Repainting runs SizeToText again, so with AutoSize the width follows the new caption
            ' and mTextRect moves with it.
            PaintMe()
        End Set
    End Property

    Public Property CheckState() As CheckState

        Get
            CheckState = mCheckState
        End Get
        Set(ByVal Value As CheckState)
            ' Both events fire only on a real change, so setting the current value again is
            ' silent.
            If mCheckState <> Value Then
                mCheckState = Value
                RaiseEvent CheckStateChanged(Me, New EventArgs)
                RaiseEvent CheckedChanged(Me, New EventArgs)
            End If
        End Set

    End Property

    Public Property [Checked]() As Boolean

        Get
            Checked = (mCheckState = CheckState.Checked)
        End Get
        Set(ByVal Value As Boolean)
            ' Writes the field directly, so neither change event is raised; False gives Unchecked
            ' even when the state was Indeterminate.
            If Value Then
                mCheckState = CheckState.Checked
            Else
                mCheckState = CheckState.Unchecked
            End If
            PaintMe()
        End Set

    End Property

    Private Sub DrawText()

        Dim hGraphics As Graphics
        Dim hBrush As SolidBrush
        Dim hFont As Font

        hGraphics = Me.CreateGraphics()

        ' Text background.
        Using hBackBrush As New SolidBrush(BackColor)
            ' Clears the old caption and any old focus rectangle before drawing, because nothing
            ' else erases this area between repaints.
            hGraphics.FillRectangle( _
                hBackBrush, mTextRect)
        End Using

        ' Text color.
        If (Me.Enabled) Then
            hBrush = _
                New SolidBrush(GlobalVars.gThemeColors.TextNormal.Color)
        Else
            hBrush = _
                New SolidBrush(GlobalVars.gThemeColors.TextDisabled.Color)
        End If

        ' Draw the text.
        hGraphics.DrawString(Text.Replace("&", ""), _
            Me.Font, hBrush, mTextRect)

        ' Draw the focus rectangle.
        If mHasFocus Then
            Dim hPen As New Pen(Color.DarkGray)
            hPen.DashStyle = Drawing2D.DashStyle.Dot
            ' The rectangle is shrunk by one in each direction because DrawRectangle covers width
            ' + 1 by height + 1 pixels, and the full size would spill outside mTextRect.
            hGraphics.DrawRectangle(hPen, _
                New Rectangle(mTextRect.Left, _
                    mTextRect.Top, mTextRect.Width - 1, _
                    mTextRect.Height - 1))
            hPen.Dispose()
        End If

        hBrush.Dispose()
        hGraphics.Dispose()

    End Sub

    Private Sub DrawCheck()

        Dim hPen As Pen
        Dim hGraphics As Graphics
        Dim hPoint(2) As Point

        ' First set the pen color.
        If Me.Enabled Then
            hPen = New Pen(Color.Black)
        Else
            hPen = New Pen(GlobalVars.gThemeColors.TextDisabled.Color)
        End If

        hGraphics = CreateGraphics()

        ' Three three-point polylines, each shifted by one pixel, thicken the tick. Their
        ' coordinates are fixed in control space, roughly x 2 to 13 and y 4 to 12, and are not
        ' offset by the box's top.
        hPoint(0).X = 2
        hPoint(0).Y = 8
        hPoint(1).X = 6
        hPoint(1).Y = 12
        hPoint(2).X = 13
        hPoint(2).Y = 5

        hGraphics.DrawLines(hPen, hPoint)

        hPoint(0).X = 3
        hPoint(0).Y = 8
        hPoint(1).X = 6
        hPoint(1).Y = 11
        hPoint(2).X = 12
        hPoint(2).Y = 5

        hGraphics.DrawLines(hPen, hPoint)

        hPoint(0).X = 3
        hPoint(0).Y = 7
        hPoint(1).X = 6
        hPoint(1).Y = 10
        hPoint(2).X = 12
        hPoint(2).Y = 4

        hGraphics.DrawLines(hPen, hPoint)

        hPen.Dispose()
        hGraphics.Dispose()

    End Sub
    Private Sub PaintMe()

        ' Resize the control as needed.
        ResizeCheckBox()

        Dim hPen As Pen
        Dim hGraphics As Graphics
        ' The / gives a Double that is rounded to Integer with halves going to even: Height 21
        ' gives top 2 (from 2.5), and Height 23 gives top 4 (from 3.5).
        Dim hButtonRect As New Rectangle(0, _
            (Me.Height - 16) / 2, 16, 16)
        Dim hIconRect As New Rectangle( _
            hButtonRect.Left + 1, hButtonRect.Top + 1, hButtonRect.Height - 2, _
                hButtonRect.Width - 2)
        Dim hBrush As SolidBrush

        hGraphics = CreateGraphics()

        ' Get the colors for the current state.
        GetCtrlColors( _
            Me, Me.Enabled, mHasFocus, mMouseState, _
            mBackColor, mBorderColor, mTextColor, mFaceColor)
        hPen = _
            New Pen(mBorderColor)
        hBrush = _
            New SolidBrush(mFaceColor)

        ' Set the background color for the control.
        If Me.BackColor <> mBackColor Then
            Me.BackColor = mBackColor
        End If

        DrawBorder(hGraphics, hButtonRect, 2, _
            GraphicsBorderStyle.Rounded, mBackColor, _
            mBorderColor, mFaceColor, True)

        ' Draw the checkmark.
        If mCheckState = CheckState.Checked Then
            DrawCheck()
        End If

        ' Draw the text.
        DrawText()

        hBrush.Dispose()
        hPen.Dispose()
        hGraphics.Dispose()

    End Sub

    Private Sub ResizeCheckBox()
        mTextRect = SizeToText(Me)
    End Sub

    Private Sub SSCheckBox_AutoSizeChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.AutoSizeChanged

        PaintMe()

    End Sub

    Private Sub SSCheckBox_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Click

        If Me.Enabled Then
            ' Any state other than Checked, including Indeterminate, becomes Checked; Checked
            ' becomes Unchecked. A disabled control ignores the click entirely.
            If mCheckState <> CheckState.Checked Then
                mCheckState = CheckState.Checked
            Else
                mCheckState = CheckState.Unchecked
            End If
            ' The events go out before the repaint and carry the caller's sender and args.
            RaiseEvent CheckStateChanged(sender, e)
            RaiseEvent CheckedChanged(sender, e)
            PaintMe()
        End If

    End Sub

    Private Sub SSCheckBox_GotFocus( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.GotFocus

        mHasFocus = True
        PaintMe()

    End Sub

    Private Sub SSCheckBox_KeyPress( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Me.KeyPress

        If e.KeyChar = " "c Then
            ' Routing the space key through the click handler keeps the same enabled check and the
            ' same event order.
            SSCheckBox_Click(sender, New EventArgs)
        End If

    End Sub

    Private Sub SSCheckBox_Load( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles Me.Load

        ' ReSize and set colors.
        PaintMe()

    End Sub

    Private Sub SSCheckBox_LostFocus( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.LostFocus

        mHasFocus = False
        PaintMe()

    End Sub

    Private Sub SSRadioButton_MouseDown( _
        Byval sender As Object, _
        Byval e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseDown

        ' The mouse state chooses the face colour in GetCtrlColors. MouseUp below resets it to Up
        ' even while the pointer is still over the control.
        mMouseState = MouseState.Down
        PaintMe()

    End Sub

    Private Sub SSRadioButton_MouseEnter( _
        Byval sender As Object, _
        Byval e As System.EventArgs) _
        Handles Me.MouseEnter

        mMouseState = MouseState.Over
        PaintMe()

    End Sub

    Private Sub SSRadioButton_MouseLeave( _
        Byval sender As Object, _
        Byval e As System.EventArgs) _
        Handles Me.MouseLeave

        mMouseState = MouseState.Up
        PaintMe()

    End Sub

    Private Sub SSRadioButton_MouseUp( _
        Byval sender As Object, _
        Byval e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseUp

        mMouseState = MouseState.Up
        PaintMe()

    End Sub

    Private Sub SSCheckBox_Paint( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles Me.Paint

        ' ReSize and set colors.
        PaintMe()

    End Sub

    Private Sub SSCheckBox_Resize( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Resize

        PaintMe()

    End Sub

End Class
