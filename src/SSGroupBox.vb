''' <summary>
''' Draws a themed frame with a rounded border and a caption that sits on its top edge, and hands
''' focus to its child controls. All drawing happens in PaintMe, which runs on load, paint, move,
''' resize and when Text is set. PaintMe takes its colours from gThemeColors, choosing the normal or
''' the disabled set from Enabled. PaintMe measures the caption through SetTextRect into the shared
''' mTextRect field, then uses that rectangle to blank the border behind the caption and to place
''' the caption text.
''' </summary>
<System.ComponentModel.Designer("System.Windows.Forms.Design.ParentControlDesigner, System.Design", GetType(System.ComponentModel.Design.IDesigner))> _
Public Class SSGroupBox
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' When True, a GotFocus on the box passes focus on to its child controls.
    ''' </summary>
    Dim mForwardFocus As Boolean = True

    ''' <summary>
    ''' Caption bounds, written by SetTextRect and read right after by PaintMe; it holds no meaning
    ''' before the first paint.
    ''' </summary>
    Private mTextRect As System.Drawing.Rectangle

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            PaintMe()
        End Set
    End Property

    Public Property ForwardFocus() As Boolean
        Get
            Return mForwardFocus
        End Get
        Set(ByVal Value As Boolean)
            mForwardFocus = Value
        End Set
    End Property

    Public ReadOnly Property FaceColor() As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
    End Property

    ''' <summary>
    ''' Paints straight onto a Graphics from CreateGraphics rather than the PaintEventArgs, so any
    ''' error is swallowed and the frame is just left unpainted.
    ''' </summary>
    Private Sub PaintMe()
        Try
            If Not Me.IsDisposed Then
                Using Gr As System.Drawing.Graphics = Me.CreateGraphics, SF As New System.Drawing.StringFormat

                Dim BackColor As System.Drawing.Color
                Dim BorderColor As System.Drawing.Color
                Dim TextColor As System.Drawing.Color

                If Me.Enabled Then
                    BackColor = gThemeColors.GroupBackColor.Color
                    BorderColor = gThemeColors.BorderNormal.Color
                    TextColor = gThemeColors.TextNormal.Color
                Else
                    BackColor = gThemeColors.FaceDisabled.Color
                    BorderColor = gThemeColors.BorderDisabled.Color
                    TextColor = gThemeColors.TextDisabled.Color
                End If

                ' The border's top edge is dropped to half the caption height so it runs through
                ' the caption's middle; the Double from "/" is rounded into an Integer, so a
                ' height of 13 gives 6.5, which rounds to 6.
                Dim TextHeight As Integer = MeasureStringHeight(Gr, Me.Text, Me.Font) / 2

                Dim BorderRect As New System.Drawing.Rectangle(0, TextHeight, Me.Width, Me.Height - TextHeight)

                GraphicsSubs.DrawBorder(Gr, BorderRect, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, BorderColor, BackColor, True)

                ' Must run before the line below, which reads mTextRect.
                SetTextRect()

                ' Redraws the border's top edge in the control's BackColor across the caption's
                ' width, erasing the border behind the text.
                Using LinePen As New System.Drawing.Pen(Me.BackColor)
                Gr.DrawLine(LinePen, _
                        mTextRect.Left, _
                        BorderRect.Top, _
                        mTextRect.Right, _
                        BorderRect.Top)
                End Using

                Using BrushOne As New System.Drawing.SolidBrush(TextColor)

                ' Ampersands are stripped so the drawn text matches the width measured by
                ' SetTextRect; the extra 5 pixels of width give the caption room so it is not cut
                ' short.
                Gr.DrawString(Me.Text.Replace("&", ""), Me.Font, BrushOne, New System.Drawing.Rectangle(mTextRect.Left, mTextRect.Top, mTextRect.Width + 5, mTextRect.Height), SF)
                End Using
                End Using

            End If
        Catch ex As Exception
            'just want to eat this error
        End Try
    End Sub

    ''' <summary>
    ''' The caption sits 8 pixels in from the left edge, on top of the border.
    ''' </summary>
    Private Sub SetTextRect()
        Dim Gr As System.Drawing.Graphics = Me.CreateGraphics
        ' Strips ampersands in the same way as PaintMe, so the measured width fits the drawn
        ' string.
        Dim Caption As String = Me.Text.Replace("&", "")
        mTextRect = New System.Drawing.Rectangle(8, 0, MeasureStringWidth(Gr, Caption, Me.Font), MeasureStringHeight(Gr, Caption, Me.Font))
    End Sub

    Private Sub SSGroupBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If mForwardFocus Then
            ' Calls Focus on each child that has TabStop set, in Controls order, so the last one
            ' to take focus keeps it.
            For Each cntrl As Control In Me.Controls
                If cntrl.TabStop Then
                    cntrl.Focus()
                End If
            Next
        End If
    End Sub

    Private Sub SSGroupBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PaintMe()
    End Sub

    Private Sub SSGroupBox_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        PaintMe()
    End Sub

    Private Sub SSGroupBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintMe()
    End Sub

    Private Sub SSGroupBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PaintMe()
    End Sub

End Class
