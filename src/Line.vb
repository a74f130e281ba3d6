Public Class Line

    Private Sub Line_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draws a 1-pixel black line along the top of the clip rectangle. Right is exclusive,
        ' hence the -1.
        Dim g As Graphics = e.Graphics
        '
        ' Draw the line
        '
        g.DrawLine(New Pen(New SolidBrush(Color.Black), 1), e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Right - 1, e.ClipRectangle.Top)
    End Sub
End Class
