#Region "BEGIN OPTION BLOCK"
Option Strict On
Option Explicit On
#End Region

''' <summary>
''' Borderless help pop-up whose height follows its text. Any key on the form or the pane, or the X
''' button, closes it.
''' </summary>
Public Class frmHelp

    Public Property HelpText() As String
        Get
            Return infHelp.InfoText
        End Get
        Set(ByVal value As String)
            Me.infHelp.InfoText = value
            Me.DetermineLinesOfText()
        End Set
    End Property

#Region "EVENT PROCEDURES"
    Private Sub frmHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Me.Close()
    End Sub

    Private Sub infHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles infHelp.KeyDown
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
#End Region

#Region "PROCEDURES"
    ''' <summary>
    ''' Adds up the wrapped height of each CRLF-separated line at the inner width of the pane's
    ''' label, plus one spare line. With 16-pixel lines, three lines give 64. With zero padding, a
    ''' 352-high form over a 329-high pane becomes 23 + 64 = 87.
    ''' </summary>
    Private Sub DetermineLinesOfText()
        Dim strHelp As String = Me.HelpText
        Dim lngHeight As Integer = 0
        Dim lngWidth As Integer
        Dim g As Graphics = Me.infHelp.CreateGraphics
        Dim strSplit() As String
        Dim lngIndex As Integer

        ' Empty text leaves the size unchanged.
        If strHelp.Length > 0 Then
            ' Mono scales the form when it is built but leaves the pane (AutoScaleMode.None) at its
            ' designed size, so the pane is fitted below the strip again before it is measured. The
            ' text wraps inside the pane's label, within its inset and padding, so lines are
            ' measured at that width.
            Me.infHelp.Size = New Size(Me.ClientSize.Width, Me.ClientSize.Height - Me.infHelp.Top)
            lngWidth = Me.infHelp.lblLabel.DisplayRectangle.Width - (Me.infHelp.lblLabel.Padding.Left + Me.infHelp.lblLabel.Padding.Right)
            g.PageUnit = GraphicsUnit.Pixel
            strSplit = Split(strHelp, vbCrLf)
            For lngIndex = 0 To strSplit.GetUpperBound(0)
                ' Blank lines are measured as "a" so they still take one line of height.
                If strSplit(lngIndex) = "" Then
                    lngHeight += CType(g.MeasureString("a", Me.infHelp.Font, lngWidth, New StringFormat).Height, Integer)
                Else
                    lngHeight += CType(g.MeasureString(strSplit(lngIndex), Me.infHelp.Font, lngWidth, New StringFormat).Height, Integer)
                End If
            Next lngIndex
            lngHeight += CType(g.MeasureString("a", Me.infHelp.Font, lngWidth, New StringFormat).Height, Integer)
            lngIndex = Me.Height - Me.infHelp.Height
            Me.Height = lngIndex + lngHeight + Me.infHelp.Padding.Top + Me.infHelp.Padding.Bottom
        End If
    End Sub
#End Region

End Class
