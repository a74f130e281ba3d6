''' <summary>
''' Draws a custom rounded button and redraws it at once whenever focus, mouse, enabled, default or
''' text state changes. Every event handler updates a state field and then calls PaintButton.
''' PaintButton draws on a Graphics from CreateGraphics rather than the Paint event's Graphics. It
''' passes the enabled, focus and mouse state to GetCtrlColors together with the color fields, draws
''' the border, draws an inner border for a default button, and then draws the text. Any exception
''' raised while painting is caught and dropped, so a failed draw leaves the control as it was.
''' </summary>
Public Class SSButton

    Private mTextRect As Rectangle
    Private mHasFocus As Boolean = False
    Private mMouseState As MouseState = MouseState.Up
    Private mIsDefault As Boolean = False
    Private mBorderColor As Color = Color.Black
    Private mFaceColor As Color = SystemColors.ButtonFace
    Private mBackColor As Color = Me.BackColor
    Private mTextColor As Color = SystemColors.WindowText

    Public Property IsDefault() As Boolean
        Get
            Return mIsDefault
        End Get
        Set(ByVal value As Boolean)
            ' Setting the property redraws straight away, so the inner default border appears or
            ' goes without waiting for a Paint event.
            mIsDefault = value
            PaintButton()
        End Set
    End Property

    'Handles EnabledChanged
    Private Sub SSButton_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

        PaintButton()

    End Sub

    'Handles Load
    Private Sub SSButton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The Resize handler is reused so that the button is drawn once when it loads.
        SSButton_Resize(Me, e)

    End Sub

    'Handles MyBase.GotFocus
    Private Sub SSButton_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        mHasFocus = True
        PaintButton()

    End Sub

    'Handles MyBase.LostFocus
    Private Sub SSButton_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

        mHasFocus = False
        PaintButton()

    End Sub

    'Handles MyBase.MouseDown
    Private Sub SSButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        mMouseState = MouseState.Down
        PaintButton()

    End Sub

    'Handles MyBase.MouseEnter
    Private Sub SSButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

        mMouseState = MouseState.Over
        PaintButton()

    End Sub

    'Handles MyBase.MouseLeave
    Private Sub SSButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        mMouseState = MouseState.Up
        PaintButton()

    End Sub

    'Handles MyBase.MouseUp
    Private Sub SSButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        ' If the pointer left while the button was held, MouseLeave has already set Up, and
        ' releasing keeps Up. A press and release inside the button returns to Over.
        If mMouseState <> MouseState.Up Then
            'The mouse should still be over the button
            mMouseState = MouseState.Over
        End If
        PaintButton()

    End Sub

    'Handles MyBase.Paint
    Private Sub SSButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        PaintButton()

    End Sub

    'Handles MyBase.Resize
    Private Sub SSButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        PaintButton()

    End Sub

    Private Sub DrawText(ByVal g As Graphics)

        ' Centering both ways places the text in the middle of mTextRect.
        Dim sf As New StringFormat()

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        SetTextRect()

        'Draw text
        If Me.Enabled = True Then
            ' Every ampersand is removed rather than used as a mnemonic, so "&Save" draws as
            ' "Save" and "A && B" draws as "A  B".
            g.DrawString(MyBase.Text.Replace("&", ""), Me.Font, New SolidBrush(GlobalVars.gThemeColors.TextNormal.Color), mTextRect, sf)
        Else
            g.DrawString(MyBase.Text.Replace("&", ""), Me.Font, New SolidBrush(GlobalVars.gThemeColors.TextDisabled.Color), mTextRect, sf)
        End If

        ' The dotted focus outline follows mTextRect, so it sits inside the rounded border.
        If mHasFocus = True Then
            Dim p As New Pen(New SolidBrush(Color.DarkGray))
            p.DashStyle = Drawing2D.DashStyle.Dot
            g.DrawRectangle(p, mTextRect)
        End If

    End Sub

    ''' <summary>
    ''' The text and its focus outline sit inside the rounded border, 4 pixels in on each side.
    ''' </summary>
    Private Sub SetTextRect()
        ' For a 100 by 30 client area the rectangle is (4, 4, 91, 21). DrawRectangle draws one
        ' pixel past the width, so the outline covers x 4 to 95 and leaves four pixels on each
        ' side.
        mTextRect = New Rectangle(4, 4, Me.ClientSize.Width - 9, Me.ClientSize.Height - 9)
    End Sub

    Private Sub PaintButton()

        Dim p As Pen
        Dim g As Graphics
        Dim b As System.Drawing.SolidBrush

        Try
            If Me.IsDisposed Then
                Exit Sub
            End If

            ' This Graphics is separate from the one the Paint event supplies and is disposed at
            ' the end of the Try block.
            g = Me.CreateGraphics()

            GetCtrlColors(Me, Me.Enabled, mHasFocus, mMouseState, mBackColor, mBorderColor, mTextColor, mFaceColor)

            p = New Pen(New SolidBrush(mBorderColor))
            b = New SolidBrush(mFaceColor)

            ' BackColor is assigned only when the color differs, so a redraw that finds no change
            ' does not set it again.
            If Me.BackColor <> mBackColor Then
                Me.BackColor = mBackColor
            End If

            DrawBorder(g, Me.ClientRectangle, 4, GraphicsBorderStyle.Rounded, mBackColor, mBorderColor, mFaceColor, True)

            If Me.IsDefault And Me.Enabled Then
                ' The default border is inset one pixel and uses a radius of 3 instead of 4, so it
                ' runs just inside the outer rounded border.
                Dim r As New Rectangle(Me.ClientRectangle.Left + 1, Me.ClientRectangle.Top + 1, _
                            Me.ClientRectangle.Width - 2, Me.ClientRectangle.Height - 2)
                DrawBorder(g, r, 3, GraphicsBorderStyle.Rounded, gDontDrawColor, mBorderColor, mFaceColor, False)
            End If

            DrawText(g)
            g.Dispose() : p.Dispose() : b.Dispose()
        Catch ex As System.Exception

        End Try

    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Bindable(True), _
        System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal textValue As String)
            ' The button repaints as soon as its text changes, with the text centered again by
            ' DrawText.
            MyBase.Text = textValue
            PaintButton()
        End Set
    End Property

End Class
