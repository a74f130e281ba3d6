''' <summary>
''' Wraps an inner ListBox, lstList, inside a themed rounded border with a 5-pixel margin, and
''' passes selected list properties and events through. PaintBorder is the single drawing path: it
''' first lays out the list through ResizeTextBox, then draws a single or a doubled border depending
''' on mHasFocus, which the GotFocus and LostFocus handlers set. The re-raised TextChanged and
''' SelectedIndexChanged events pass the inner list box as sender, not this control.
''' </summary>
Public Class SSListBox

    Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Event SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Chooses between the single and the doubled border in PaintBorder.
    ''' </summary>
    Dim mHasFocus As Boolean = False

    Public Property FormattingEnabled() As Boolean
        Get
            Return lstList.FormattingEnabled
        End Get
        Set(ByVal Value As Boolean)
            lstList.FormattingEnabled = Value
        End Set
    End Property

    Private Sub ResizeTextBox()
        ' Insets the list 5 pixels on every side.
        lstList.SetBounds(5, 5, Me.Width - 10, Me.Height - 10)

        ' With IntegralHeight on, the list snaps to a whole number of rows, so the control is
        ' refitted around it. For example, a control 100 tall asks for a list of 90; if that snaps
        ' to 86, the control becomes 96. The resulting Resize runs this method again, and since 86
        ' now equals 96 - 10, the adjustment stops there.
        If lstList.IntegralHeight AndAlso lstList.Height <> Me.Height - 10 Then
            Me.Height = lstList.Height + 10
        End If
    End Sub

    Public Property SelectedIndex() As Integer
        Get
            Return lstList.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            ' An index the ListBox rejects, such as one past the last item, is ignored and leaves
            ' the selection as it was.
            Try
                lstList.SelectedIndex = Value
            Catch ex As Exception
                'do nothing
            End Try

        End Set
    End Property

    Private Sub PaintBorder()
        ResizeTextBox()
        Dim Gr As System.Drawing.Graphics = Me.CreateGraphics
        Dim BorderRect As New Rectangle(0, 0, Me.Width, Me.Height)
        ' Reapplies the theme's text background on every paint, so any list BackColor set
        ' elsewhere is overwritten.
        lstList.BackColor = gThemeColors.TextBackColor.Color

        ' The focus look is two borders: the outer one of radius 4, and a second one inset by 1
        ' pixel with radius 3 that passes gDontDrawColor where the outer passes Me.BackColor.
        If mHasFocus Then
            GraphicsSubs.DrawBorder(Gr, BorderRect, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, gThemeColors.BorderNormal.Color, gThemeColors.TextBackColor.Color, False)
            GraphicsSubs.DrawBorder(Gr, New Rectangle(BorderRect.Left + 1, BorderRect.Top + 1, BorderRect.Width - 2, BorderRect.Height - 2), 3, GraphicsSubs.GraphicsBorderStyle.Rounded, gDontDrawColor, gThemeColors.BorderNormal.Color, gThemeColors.TextBackColor.Color, False)
        Else
            GraphicsSubs.DrawBorder(Gr, BorderRect, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, gThemeColors.BorderNormal.Color, gThemeColors.TextBackColor.Color, True)
        End If
        Gr.Dispose()
    End Sub

    Private Sub SSTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        mHasFocus = True
        PaintBorder()
    End Sub

    Private Sub SSTextBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Goes through the Resize handler, which already paints, so the border is drawn twice on
        ' load.
        SSTextBox_Resize(sender, e)
        PaintBorder()
    End Sub

    Private Sub SSTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        mHasFocus = False
        PaintBorder()
    End Sub

    Private Sub SSTextBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintBorder()
    End Sub

    Private Sub SSTextBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PaintBorder()
    End Sub

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return lstList.Text
        End Get
        Set(ByVal Value As String)
            lstList.Text = Value
        End Set
    End Property

    Private Sub lstList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstList.SelectedIndexChanged
        RaiseEvent SelectedIndexChanged(sender, e)
    End Sub

    Private Sub txtTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstList.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Public Property IntegralHeight() As Boolean
        Get
            Return lstList.IntegralHeight
        End Get
        Set(ByVal Value As Boolean)
            lstList.IntegralHeight = Value
        End Set
    End Property

    Public ReadOnly Property Items() As System.Windows.Forms.ListBox.ObjectCollection
        Get
            Return lstList.Items
        End Get
    End Property

End Class
