Public Class Line

    Private Sub Line_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Draws a 1-pixel black line along the top of the control. Right is exclusive,
        ' hence the -1.
        Dim g As Graphics = e.Graphics
        '
        ' Draw the line
        '
        Using br As New SolidBrush(Color.Black), p As New Pen(br, 1)
            g.DrawLine(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Right - 1, Me.ClientRectangle.Top)
        End Using
    End Sub
End Class
