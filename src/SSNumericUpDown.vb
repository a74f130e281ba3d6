''' <summary>
''' Wraps an inner NumericUpDown, nudControl, inside a themed rounded border and passes its range,
''' precision, step and value through. ResizeMe keeps the outer control 4 pixels taller and 8 pixels
''' wider than the inner one. PaintMe calls ResizeMe, recolours the inner control for the enabled or
''' disabled state, and draws the border. Focus is tracked from the inner control's own GotFocus and
''' LostFocus into mHasFocus, which picks between the two border calls.
''' </summary>
Public Class SSNumericUpDown

    Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Set and cleared by the inner control's focus handlers, not by this control's focus events.
    ''' </summary>
    Dim mHasFocus As Boolean = False

    Public Property Maximum() As Decimal
        Get
            Return nudControl.Maximum
        End Get
        Set(ByVal Value As Decimal)
            nudControl.Maximum = Value
        End Set
    End Property

    Public Property Minimum() As Decimal
        Get
            Return nudControl.Minimum
        End Get
        Set(ByVal Value As Decimal)
            nudControl.Minimum = Value
        End Set
    End Property

    Public Property DecimalPlaces() As Integer
        Get
            Return nudControl.DecimalPlaces
        End Get
        Set(ByVal Value As Integer)
            nudControl.DecimalPlaces = Value
        End Set
    End Property

    Public Property Value() As Decimal
        Get
            Return nudControl.Value
        End Get
        Set(ByVal Value As Decimal)

            ' The value is clamped into the range before it is assigned, because NumericUpDown
            ' rejects out-of-range values. For example, with Minimum 0 and Maximum 10, setting 15
            ' stores 10 and setting -3 stores 0.
            If Value > nudControl.Maximum Then
                Value = nudControl.Maximum
            End If

            If Value < nudControl.Minimum Then
                Value = nudControl.Minimum
            End If

            nudControl.Value = Value
        End Set
    End Property

    Public Property Increment() As Decimal
        Get
            Return nudControl.Increment
        End Get
        Set(ByVal Value As Decimal)
            nudControl.Increment = Value
        End Set
    End Property

    Private Sub SSNumericUpDown_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudControl.GotFocus
        mHasFocus = True
        PaintMe()
    End Sub

    Private Sub SSNumericUpDown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'do nothing
    End Sub

    Private Sub ResizeMe()
        Try
            ' The outer height follows the inner control's height plus 4. Setting it raises
            ' Resize, which calls this method again; the heights then match, so the change stops
            ' after one pass.
            If Me.Height <> nudControl.Height + 4 Then
                Me.Height = nudControl.Height + 4
            End If

            If nudControl.Width <> Me.Width - 8 Then
                nudControl.Width = Me.Width - 8
            End If

            ' The inner control is fixed at (4, 3), which leaves a 4-pixel margin left and right
            ' inside the border.
            nudControl.Top = 3
            nudControl.Left = 4
        Catch ex As Exception
            'just want to catch it.
        End Try
    End Sub

    Private Sub PaintMe()
        Dim Gr As System.Drawing.Graphics = Me.CreateGraphics
        Dim BorderRect As New Rectangle(0, 0, Me.Width, Me.Height)
        Dim BorderColor As Color

        ResizeMe()

        If Me.Enabled Then
            ' Each colour is assigned only when it differs from the current one, so a repaint
            ' whose colours are unchanged sets no inner property.
            If nudControl.BackColor <> gThemeColors.TextBackColor.Color Then
                nudControl.BackColor = gThemeColors.TextBackColor.Color
            End If

            If nudControl.ForeColor <> gThemeColors.TextNormal.Color Then
                nudControl.ForeColor = gThemeColors.TextNormal.Color
            End If

            BorderColor = gThemeColors.BorderNormal.Color
        Else
            If nudControl.BackColor <> gThemeColors.TextBackColorDisabled.Color Then
                nudControl.BackColor = gThemeColors.TextBackColorDisabled.Color
            End If

            If nudControl.ForeColor <> gThemeColors.TextDisabled.Color Then
                nudControl.ForeColor = gThemeColors.TextDisabled.Color
            End If

            BorderColor = gThemeColors.BorderDisabled.Color
        End If

        If mHasFocus Then
            ' Both branches use the same radius and colours and differ only in the final argument.
            GraphicsSubs.DrawBorder(Gr, BorderRect, 3, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, BorderColor, gThemeColors.TextBackColor.Color, False)
        Else
            GraphicsSubs.DrawBorder(Gr, BorderRect, 3, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, BorderColor, gThemeColors.TextBackColor.Color, True)
        End If

        Gr.Dispose()
    End Sub

    Private Sub SSNumericUpDown_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudControl.LostFocus
        mHasFocus = False
        PaintMe()
    End Sub

    Private Sub SSNumericUpDown_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintMe()
    End Sub

    Private Sub SSNumericUpDown_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' PaintMe runs ResizeMe as well, so layout is done twice on each resize.
        ResizeMe()
        PaintMe()
    End Sub

    Private Sub nudControl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudControl.ValueChanged
        RaiseEvent ValueChanged(sender, e)
    End Sub
End Class
