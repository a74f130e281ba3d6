''' <summary>
''' Draws a section heading: the caption text with a one-pixel line in the theme's border colour
''' along the bottom. PaintMe first calls ResizeMe, which sizes the control to the caption height
''' plus 7 pixels, and then draws onto a Graphics from CreateGraphics. Load, paint, resize and
''' setting Text all go through PaintMe.
''' </summary>
Public Class SSPreferencesSection

    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
            PaintMe()
        End Set
    End Property

    Private Sub ResizeMe()
        Dim Gr As System.Drawing.Graphics = Me.CreateGraphics
        Dim Height As Integer = MeasureStringHeight(Gr, Me.Text, Me.Font)
        Gr.Dispose()

        ' For example, a caption 15 pixels high gives a height of 22; the change raises Resize,
        ' PaintMe runs again, and the heights now match, so no further resize follows.
        If Me.Height <> Height + 7 Then
            Me.Height = Height + 7
        End If
    End Sub

    Private Sub PaintMe()
        ResizeMe()

        Dim Gr As System.Drawing.Graphics = Me.CreateGraphics
        Dim Height As Integer = MeasureStringHeight(Gr, Me.Text, Me.Font)
        Dim OpaqueBack As New Pen(gThemeColors.BorderNormal.Color)
        ' The line sits on the bottom pixel row, at Height - 1.
        Gr.DrawLine(OpaqueBack, 0, Me.Height - 1, Me.Width, Me.Height - 1)
        Dim BrushOne As Brush = New SolidBrush(SystemColors.WindowText)
        ' The text begins at y = 5 in the system WindowText colour, not a theme colour, so with a
        ' 15-pixel caption it fills rows 5 to 19 and clears the line at row 21.
        Gr.DrawString(Me.Text, Me.Font, BrushOne, New Rectangle(0, 5, Me.Width, Height))
        BrushOne.Dispose()
        OpaqueBack.Dispose()
        Gr.Dispose()
    End Sub

    Private Sub SSPreferencesSection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PaintMe()
    End Sub

    Private Sub SSPreferencesSection_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintMe()
    End Sub

    Private Sub SSPreferencesSection_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PaintMe()
    End Sub
End Class
