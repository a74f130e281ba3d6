''' <summary>
''' On every paint, outlines the control's client area with a black one-pixel rectangle set two
''' pixels in from each edge.
''' </summary>
Public Class SSSlider

    Private Sub SSSlider_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub SSSlider_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim rectangleToDraw As Rectangle = Me.ClientRectangle
        Dim formGraphics As Graphics = e.Graphics
        ' The brush and pen are made anew on each paint and disposed when the Using block ends.
        Using brush As New SolidBrush(Color.Black), pen As New Pen(brush)
        ' Inset two pixels from the control bounds. A full 150x25 repaint outlines (2,2) to
        ' (148,23).
        Dim rec As New Rectangle(rectangleToDraw.Left + 2, rectangleToDraw.Top + 2, rectangleToDraw.Width - 4, rectangleToDraw.Height - 4)

        formGraphics.DrawRectangle(pen, rec)
        End Using
    End Sub
End Class
