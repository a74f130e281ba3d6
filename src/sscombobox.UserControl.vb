' Wraps the child combo box cboCombo in a user control that paints a rounded themed border around
' it. Public properties and events mostly pass straight through to cboCombo. Paintme first fits
' the child with ResizeTextBox, then syncs back colours with the parent and theme, then draws the
' border. When the control is disabled, the child is hidden and the drawn disabled face with a
' grey triangle shows in its place. mHasFocus is updated from the child's focus events, and
' mEnabled gates selection changes.
Option Strict On

Public Class SSComboBox

    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SelectedIndexChanged( _
        ByVal sender As Object, ByVal e As System.EventArgs)

    Private mHasFocus As Boolean = False
    Private mEnabled As Boolean = True

    Public Property Enabled() As Boolean

        Get
            Enabled = mEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Hiding the child while disabled leaves only the painted disabled border and triangle
            ' visible. Enabling restores the theme back colour and shows the child again.
            cboCombo.Enabled = Value
            mEnabled = Value
            If mEnabled Then
                cboCombo.BackColor = GlobalVars.gThemeColors.TextBackColor.Color
                If cboCombo.Visible = False Then
                    cboCombo.Visible = True
                End If
            Else
                cboCombo.Visible = False
            End If
            Paintme()
        End Set

    End Property

    Public ReadOnly Property Items() As System.Windows.Forms.ComboBox.ObjectCollection

        Get
            Items = cboCombo.Items
        End Get

    End Property

    Public Property SelectedIndex() As Integer

        Get
            SelectedIndex = cboCombo.SelectedIndex
        End Get
        Set(ByVal Value As Integer)
            If mEnabled Then
                ' The value is ignored when disabled or out of range. With 3 items, 0 to 2 are
                ' applied, while 3 or -1 leave the selection unchanged, so -1 cannot clear it
                ' here.
                If (Value >= 0) And (Value < cboCombo.Items.Count) Then
                    cboCombo.SelectedIndex = Value
                End If
            End If
        End Set

    End Property

    Public Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            DropDownStyle = cboCombo.DropDownStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.ComboBoxStyle)
            cboCombo.DropDownStyle = Value
            Me.Paintme()
        End Set
    End Property

    Private Sub ResizeTextBox()

        ' Reposition the combobox within the control.
        cboCombo.SetBounds(4, 1, Me.Width - 8, Me.Height - 2)
        ' A combo box can settle on its own height (for example, set by its font), so the control
        ' adapts to it. If the control is 30 high and the child settles at 21, the control becomes
        ' 23. That size change raises Resize and runs Paintme again; on that pass the sizes
        ' already match.
        If cboCombo.Height <> Me.Height - 2 Then
            Me.Height = cboCombo.Height + 2
        End If
        If cboCombo.Width <> Me.Width - 8 Then
            Me.Width = cboCombo.Width + 8
        End If

    End Sub

    Public Property SelectionStart() As Integer

        Get
            SelectionStart = cboCombo.SelectionStart
        End Get
        Set(ByVal Value As Integer)
            Try
                ' Errors such as an out-of-range value are swallowed, so a bad value leaves the
                ' selection as it was.
                cboCombo.SelectionStart = Value
            Catch ex As Exception
            End Try
        End Set

    End Property

    Public Property SelectionLength() As Integer

        Get
            SelectionLength = cboCombo.SelectionLength
        End Get
        Set(ByVal Value As Integer)
            Try
                cboCombo.SelectionLength = Value
            Catch ex As Exception
            End Try
        End Set

    End Property

    Public Property SelectedItem() As Object

        Get
            SelectedItem = cboCombo.SelectedItem
        End Get
        Set(ByVal Value As Object)
            cboCombo.SelectedItem = Value
        End Set

    End Property

    Private Sub DrawTriangle(ByVal Left As Integer, ByVal Top As Integer)

        Dim hGraphics As Graphics = Me.CreateGraphics
        Dim hPen As New Pen(System.Drawing.SystemColors.GrayText)

        ' Three rows, 6, 4 and 2 pixels wide and centred under each other, form a small downward
        ' arrow whose top-left corner is at (Left, Top).
        hGraphics.DrawLine(hPen, Left, Top, Left + 5, Top)
        hGraphics.DrawLine(hPen, Left + 1, Top + 1, Left + 4, Top + 1)
        hGraphics.DrawLine(hPen, Left + 2, Top + 2, Left + 3, Top + 2)
        hPen.Dispose()
        hGraphics.Dispose()

    End Sub

    Private Sub Paintme()

        Dim hRectangle As Rectangle
        Dim hBackBrush As SolidBrush
        Dim hBorderPen As Pen
        Dim hGraphics As Graphics

        ResizeTextBox()

        hGraphics = CreateGraphics()
        hRectangle = New Rectangle(0, 0, Me.Width, Me.Height)

        ' The control takes its parent's back colour so the rounded corners blend in; without a
        ' parent it keeps its own.
        If (Not IsNothing(Me.Parent)) Then
            If Me.BackColor <> Me.Parent.BackColor Then
                Me.BackColor = Me.Parent.BackColor
            End If
        End If

        If cboCombo.BackColor <> GlobalVars.gThemeColors.TextBackColor.Color Then
            cboCombo.BackColor = GlobalVars.gThemeColors.TextBackColor.Color
        End If

        ' Draw the border and set the back color.
        Dim hArcWidth As Integer = 3

        ' The disabled state uses the disabled border and face colours and adds the arrow, because
        ' the hidden child no longer draws one.
        If Not mEnabled Then

            DrawBorder(hGraphics, hRectangle, hArcWidth, _
                GraphicsBorderStyle.Rounded, Me.BackColor, _
                GlobalVars.gThemeColors.BorderDisabled.Color, _
                GlobalVars.gThemeColors.TextBackColorDisabled.Color, True)

            ' The arrow sits 15 pixels from the right edge and is centred vertically. With Height
            ' 23, Top is CInt(20 / 2) = 10; the explicit CInt is needed under Option Strict On.
            DrawTriangle(Me.Width - 15, CInt((Me.Height - 3) / 2))

        Else

            If mHasFocus Then
                DrawBorder(hGraphics, hRectangle, hArcWidth, _
                    GraphicsBorderStyle.Rounded, Me.BackColor, _
                    GlobalVars.gThemeColors.BorderNormal.Color, _
                    GlobalVars.gThemeColors.TextBackColor.Color, False)
            Else
                DrawBorder(hGraphics, hRectangle, hArcWidth, _
                    GraphicsBorderStyle.Rounded, Me.BackColor, _
                    GlobalVars.gThemeColors.BorderNormal.Color, _
                    GlobalVars.gThemeColors.TextBackColor.Color, False)
            End If

        End If

        hGraphics.Dispose()

    End Sub

    Private Sub SSComboBox_GotFocus( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles cboCombo.GotFocus

        ' Focus is tracked from the child, which is what actually receives focus. The event is
        ' re-raised with the child as sender.
        mHasFocus = True
        Paintme()
        RaiseEvent GotFocus(sender, e)

    End Sub

    Private Sub SSComboBox_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load

        ' The Resize handler already calls Paintme, so the control is painted twice on load.
        SSComboBox_Resize(sender, e)
        Paintme()

    End Sub

    Private Sub SSComboBox_LostFocus( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles cboCombo.LostFocus

        mHasFocus = False
        Paintme()
        RaiseEvent LostFocus(sender, e)

    End Sub

    Private Sub SSComboBox_Paint( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles Me.Paint

        Paintme()

    End Sub

    Private Sub SSComboBox_Resize( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Me.Resize

        Paintme()

    End Sub

    <System.ComponentModel.Bindable(True), _
        System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), _
        System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible), _
        System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String

        Get

            ' The text lives only in the child; the base control's Text is neither read nor
            ' written.
            Return cboCombo.Text

        End Get
        Set(ByVal Value As String)

            cboCombo.Text = Value

        End Set

    End Property

    Private Sub cboCombo_SelectedIndexChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles cboCombo.SelectedIndexChanged

        ' The child's own sender and args are passed through unchanged.
        RaiseEvent SelectedIndexChanged(sender, e)

    End Sub

    Private Sub txtTextbox_TextChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles cboCombo.TextChanged

        RaiseEvent TextChanged(sender, e)

    End Sub

End Class
