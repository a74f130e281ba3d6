''' <summary>
''' Shows text in a label inset two pixels inside a rounded, black-bordered pane whose fill follows
''' the label's back colour. Setting the text or the face colour, and every paint or resize of the
''' pane or label, leads into one routine that lays out the label again and redraws the border on a
''' newly created Graphics.
''' </summary>
Public Class InfoPane
    Private mFaceColor As Color = SystemColors.Info

    Public Property InfoText As String
        Get
            InfoText = lblLabel.Text
        End Get
        Set(value As String)
            lblLabel.Text = value
            InfoPane_Resize(Me, New EventArgs())
        End Set
    End Property

    Public Property FaceColor As Color
        Get
            FaceColor = mFaceColor
        End Get
        Set(ByVal Value As Color)
            ' PaintInfoPane reads the fill from the label's back colour, so this must be set
            ' before the repaint below.
            lblLabel.BackColor = Value
            mFaceColor = Value
            Using g As Graphics = Me.CreateGraphics
                InfoPane_Paint(Me, New PaintEventArgs(g, Me.ClientRectangle))
            End Using
        End Set
    End Property

    Private Sub PaintInfoPane()
        lblLabel.SetBounds(2, 2, Width - 4, Height - 4)
        Using g As Graphics = Me.CreateGraphics
            DrawBorder(g, Me.ClientRectangle, 4, GraphicsBorderStyle.Rounded, Me.BackColor, Color.Black, lblLabel.BackColor, False)
        End Using
    End Sub

    Private Sub InfoPane_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintInfoPane()
    End Sub

    Private Sub InfoPane_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        lblLabel_Resize(sender, e)
    End Sub

    Private Sub lblLabel_Resize(sender As Object, e As System.EventArgs) Handles lblLabel.Resize
        PaintInfoPane()
    End Sub

End Class
