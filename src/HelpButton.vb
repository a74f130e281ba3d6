' Implements a small 18-by-18 help button that hosts a 16-by-16 Icons control and draws a flat,
' raised or sunken frame around it. Mouse events on the icon and on the surrounding control record
' whether the left and right buttons are held. The enter, leave, down and up handlers combine
' those flags with mDisabled to pick mButtonState, and call Refresh only when that state changes.
' The Paint handler draws the frame for the current state, and clicking the icon raises ShowHelp.
Imports VB = Microsoft.VisualBasic
Partial Public Class HelpButton

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Vars"
    Event Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
    Private Structure POINTAPI
        Dim X As Integer
        Dim Y As Integer
    End Structure
    Private Structure RECT
        Dim Left_Renamed As Integer
        Dim Top_Renamed As Integer
        Dim Right_Renamed As Integer
        Dim Bottom_Renamed As Integer
    End Structure
    Event ShowHelp(ByVal sender As Object, ByVal hlpevent As HelpEventArgs)

    ''' <summary>
    ''' Visual state of the button that Paint draws: Normal and Disabled draw no frame, Hot draws a
    ''' raised frame and Down draws a sunken one.
    ''' </summary>
    Enum tbButtonStates
        tbButtonNormal = 0
        tbButtonHot = 1
        tbButtonDown = 2
        tbButtonDisabled = 3
    End Enum

    Enum tbMouseButtonStates
        tbMouseButtonUp = 0
        tbMouseButtonDown = 1
    End Enum

    ''' <summary>
    ''' Changed by the mouse handlers and by the ButtonState property; the handlers compare against
    ''' it so that Refresh runs only on a real change.
    ''' </summary>
    Private mButtonState As tbButtonStates
    Private mLight3DColor As Color
    Private mDark3DColor As Color
    Private mLeftMouseButtonState As tbMouseButtonStates
    Private mRightMouseButtonState As tbMouseButtonStates
    Private mDisabled As Boolean
    Public ContextString As String
#End Region
#Region "====PROPERTIES===="
    Public Property ButtonState() As tbButtonStates
        Get
            ButtonState = mButtonState
        End Get
        Set(ByVal vntState As tbButtonStates)
            mButtonState = vntState
        End Set
    End Property
#End Region
#Region "Private routines" 'ClearState
    Private Sub ClearState()
        Dim I As Short
        For I = 0 To 3
            Icons.Visible = False
        Next
    End Sub
#End Region
#Region "Icon events"
    Private Sub Icons_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Icons.Click
        RaiseEvent ShowHelp(Me, New HelpEventArgs(New Point(0, 0)))
    End Sub

    Private Sub Icons_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Icons.MouseDown
        ' MouseButtons.Left is &H100000 and MouseButtons.Right is &H200000, so integer division
        ' turns them into bit 1 and bit 2, for example &H200000 \ &H100000 = 2 for the right
        ' button.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        If (Button And 1) > 0 Then
            mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonDown
            ' The left press is always recorded, but the button sinks only when it is enabled and
            ' not already down, so repeated presses do not repaint.
            If mDisabled = False AndAlso mButtonState <> tbButtonStates.tbButtonDown Then
                mButtonState = tbButtonStates.tbButtonDown
                Refresh()
            End If
        End If
        If (Button And 2) > 0 Then
            mRightMouseButtonState = tbMouseButtonStates.tbMouseButtonDown
        End If
    End Sub

    Private Sub HelpButton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mButtonState = tbButtonStates.tbButtonNormal
        mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonUp
        mRightMouseButtonState = tbMouseButtonStates.tbMouseButtonUp
        mDisabled = False

        ' Light and dark grey used by Paint for the highlight and shadow edges of the 3D frame.
        mLight3DColor = System.Drawing.Color.FromArgb(192, 192, 192)
        mDark3DColor = System.Drawing.Color.FromArgb(128, 128, 128)

        Icons.Visible = False

        ' The 16-pixel icon is offset by 1 so that a 1-pixel frame fits on each side, giving the
        ' 18-pixel size that Paint enforces.
        Icons.SetBounds(1, 1, 16, 16)
        Icons.Visible = True
    End Sub

    Private Sub Icons_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter, Icons.MouseEnter
        Dim NewState As tbButtonStates

        ' Disabled takes priority over mouse state; a held left button keeps the button sunken
        ' when the pointer comes back over it.
        If mDisabled = True Then
            NewState = tbButtonStates.tbButtonDisabled
        ElseIf mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonUp Then
            NewState = tbButtonStates.tbButtonHot
        ElseIf mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonDown Then
            NewState = tbButtonStates.tbButtonDown
        End If

        If NewState <> mButtonState Then
            mButtonState = NewState
            Refresh()
        End If
    End Sub

    Private Sub Icons_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave, Icons.MouseLeave
        Dim NewState As tbButtonStates

        If mDisabled = True Then
            NewState = tbButtonStates.tbButtonDisabled
        ElseIf mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonUp Then
            NewState = tbButtonStates.tbButtonNormal
        ElseIf mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonDown Then
            ' Leaving while the left button is still held keeps the Down state, so the button
            ' stays sunken during a drag off the icon.
            NewState = tbButtonStates.tbButtonDown
        End If

        If NewState <> mButtonState Then
            mButtonState = NewState
            Refresh()
        End If
    End Sub

    Private Sub Icons_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Icons.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        If (Button And 1) > 0 Then
            mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonUp
            ' Releasing over the icon returns a sunken button to Hot, because the pointer is still
            ' over it.
            If mButtonState = tbButtonStates.tbButtonDown Then
                mButtonState = tbButtonStates.tbButtonHot
                Refresh()
            End If
        End If
        If (Button And 2) > 0 Then
            mRightMouseButtonState = tbMouseButtonStates.tbMouseButtonUp
        End If
    End Sub
#End Region
#Region "Control Events"
    ''' <summary>
    ''' Presses on the 1-pixel border outside the icon only track button state and do not change the
    ''' visual state.
    ''' </summary>
    Private Sub HelpButton_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles MyBase.MouseDown
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        If (Button And 1) > 0 Then
            mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonDown
        End If
        If (Button And 2) > 0 Then
            mRightMouseButtonState = tbMouseButtonStates.tbMouseButtonDown
        End If
    End Sub

    Private Sub HelpButton_MouseUp(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles MyBase.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y

        If (Button And 1) > 0 Then
            mLeftMouseButtonState = tbMouseButtonStates.tbMouseButtonUp
        End If
        If (Button And 2) > 0 Then
            mRightMouseButtonState = tbMouseButtonStates.tbMouseButtonUp
        End If
    End Sub

    Private Sub HelpButton_Paint(ByVal eventSender As Object, ByVal eventArgs As PaintEventArgs) Handles MyBase.Paint
        ' The control always resizes itself to 18 by 18 before drawing, so the frame geometry
        ' below always has the same fixed numbers.
        If Width <> 18 Then
            Width = 18
        End If
        If Height <> 18 Then
            Height = 18
        End If

        ' Draw the frame depending on the
        ' current state of the button.
        Dim grfx As Graphics = eventArgs.Graphics
        Dim rct As Rectangle = ClientRectangle
        Using lightPen As New Pen(mLight3DColor), darkPen As New Pen(mDark3DColor)
        ' Disabled and Normal draw nothing, leaving just the icon with no frame.
        Select Case mButtonState
            Case tbButtonStates.tbButtonDisabled

            ' Sunken look: a dark outline with light right and bottom edges.
            Case tbButtonStates.tbButtonDown
                grfx.DrawRectangle(darkPen, ClientRectangle)
                ' With an 18-pixel client area, rct.Right is 18, so these lines fall on x = 17 and
                ' y = 17, the last visible column and row.
                grfx.DrawLine(lightPen, rct.Right - 1, rct.Top, rct.Right - 1, rct.Bottom)
                grfx.DrawLine(lightPen, rct.Left, rct.Bottom - 1, rct.Right, rct.Bottom - 1)

            ' Raised look: a light outline with dark right and bottom edges, the reverse of the
            ' Down case.
            Case tbButtonStates.tbButtonHot
                grfx.DrawRectangle(lightPen, ClientRectangle)
                grfx.DrawLine(darkPen, rct.Right - 1, rct.Top, rct.Right - 1, rct.Bottom)
                grfx.DrawLine(darkPen, rct.Left, rct.Bottom - 1, rct.Right, rct.Bottom - 1)

            Case tbButtonStates.tbButtonNormal

                ' No frame or 3D effect here
        End Select
        End Using

    End Sub
#End Region
End Class
