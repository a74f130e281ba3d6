' Custom-drawn button control. OnPaintBackground paints a flat or vertical-gradient face and a
' border, and the Paint handler draws the text. Clicks, double-clicks and renames are reported
' through events that carry the button's text and Index. Color and style setters repaint the
' background at once, while Text and Selected trigger a full Refresh. Height is either fixed
' through SetHeight or derived from the text height on each resize.
Option Explicit On
Public Class TextButton

#Region "Variables"
#Region "Constants Defining Colors"
#End Region

#Region "Event/Delegate Variables"
  ''' <summary>
  ''' Handlers tell buttons apart by the Name and Index in the event args rather than by inspecting
  ''' the control.
  ''' </summary>
  Public Event ButtonClick(ByVal sender As Object, ByVal e As TextButtonEventArgs)
  Public Event ButtonDblClick(ByVal sender As Object, ByVal e As TextButtonEventArgs)
  Public Event ButtonRenamed(ByVal sender As Object, ByVal e As TextButtonEventArgs)
#End Region

#Region "Public Variables"
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Backing store for the shadowed Text property; this is what gets drawn, not the base control
    ''' text.
    ''' </summary>
    Friend mText$ = ""
    ''' <summary>
    ''' Stays -1 when the parameterless constructor is used; it is passed unchanged in every event.
    ''' </summary>
    Public Index% = -1
    Public StrikeOut As Boolean = False
    Friend mSelected As Boolean = False
    ''' <summary>
    ''' Zero means auto-size from the text height; any other value is forced on every resize.
    ''' </summary>
    Private mHeight% = 0
    Private mButtonBorderStyle As TextButtonBorderStyle = TextButtonBorderStyle.BottomOnly
    Private mButtonStyle As TextButtonStyle = TextButtonStyle.Flat
    Private mFaceColor As Color = SystemColors.ButtonFace
    Private mFaceColor2 As Color = Color.LightGray
    Private mSelectedFaceColor As Color = SystemColors.ButtonFace
    Private mSelectedFaceColor2 As Color = Color.DimGray
    Private mBorderLight As Color = SystemColors.ControlLight
    Private mBorderDark As Color = SystemColors.ControlDarkDark
#End Region

#End Region

#Region "Structures/Classes"
    ''' <summary>
    ''' Event payload pairing the button's text with its Index at the moment the event fired.
    ''' </summary>
    Public Class TextButtonEventArgs
        Public Name$
        Public Index%
        Public Sub New(ByVal Name$, ByVal Index%)
            Me.Name = Name
            Me.Index = Index
        End Sub
    End Class
#End Region

#Region "Enumerations"
    Public Enum TextButtonBorderStyle
        None = 0
        Rectangle = 1
        RaisedRectangle = 2
        RoundedRectangle = 3
        RaisedRoundedRectangle = 4
        BottomOnly = 5
        TopOnly = 6
        TopLeftRightOnly = 7
    End Enum
    Public Enum TextButtonStyle
        Flat = 0
        Gradient = 1
    End Enum
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Each appearance setter below stores the value and calls RepaintBackground, which paints the
    ''' background straight away instead of invalidating the control.
    ''' </summary>
    Public Property BorderDark() As Color
        Get
            Return mBorderDark
        End Get
        Set(ByVal value As Color)
            mBorderDark = value
            RepaintBackground()
        End Set
    End Property
    Public Property BorderLight() As Color
        Get
            Return mBorderLight
        End Get
        Set(ByVal value As Color)
            mBorderLight = value
            RepaintBackground()
        End Set
    End Property
    Public Property FaceColor() As Color
        Get
            Return mFaceColor
        End Get
        Set(ByVal value As Color)
            mFaceColor = value
            RepaintBackground()
        End Set
    End Property
    Public Property FaceColor2() As Color
        Get
            Return mFaceColor2
        End Get
        Set(ByVal value As Color)
            mFaceColor2 = value
            RepaintBackground()
        End Set
    End Property
    Public Property SelectedFaceColor() As Color
        Get
            Return mSelectedFaceColor
        End Get
        Set(ByVal value As Color)
            mSelectedFaceColor = value
            RepaintBackground()
        End Set
    End Property
    Public Property SelectedFaceColor2() As Color
        Get
            Return mSelectedFaceColor2
        End Get
        Set(ByVal value As Color)
            mSelectedFaceColor2 = value
            RepaintBackground()
        End Set
    End Property
    Public Property ButtonBorderStyle() As TextButtonBorderStyle
        Get
            Return mButtonBorderStyle
        End Get
        Set(ByVal value As TextButtonBorderStyle)
            mButtonBorderStyle = value
            RepaintBackground()
        End Set
    End Property
    Public Property ButtonStyle() As TextButtonStyle
        Get
            Return mButtonStyle
        End Get
        Set(ByVal value As TextButtonStyle)
            mButtonStyle = value
            RepaintBackground()
        End Set
    End Property
#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Sets text and index after InitializeComponent so the designer defaults do not overwrite them.
  ''' </summary>
  Public Sub New(ByVal Name$, ByVal Index%)
    MyBase.New()
    InitializeComponent()
    mText = Name
    Me.Index = Index
  End Sub

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    mText = "<no name>"
  End Sub

  ''' <summary>
  ''' Shadows the base Text so drawing and events use mText. The setter raises ButtonRenamed even
  ''' when the value is unchanged.
  ''' </summary>
  Public Shadows Property Text() As String
    Get
      Return mText
    End Get
    Set(ByVal value As String)
      mText = value
      Refresh()
      RaiseEvent ButtonRenamed(Me, New TextButtonEventArgs(mText, Index))
    End Set
  End Property

  ''' <summary>
  ''' Selection switches the face to the selected colors and the text to bold on the next paint.
  ''' </summary>
  Public Property Selected() As Boolean
    Get
      Return mSelected
    End Get
    Set(ByVal value As Boolean)
      mSelected = value
      Refresh()
    End Set
  End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Builds a PaintEventArgs on a fresh Graphics for the whole client area and runs the normal
    ''' background painter with it.
    ''' </summary>
    Private Sub RepaintBackground()
        Using g As Graphics = CreateGraphics()
            OnPaintBackground(New System.Windows.Forms.PaintEventArgs(g, ClientRectangle))
        End Using
    End Sub
    Private Sub DrawFlatBackground(ByVal g As Graphics)
        If mSelected Then
            Using b As New SolidBrush(mSelectedFaceColor)
                g.FillRectangle(b, ClientRectangle)
            End Using
        Else
            Using b As New SolidBrush(mFaceColor)
                g.FillRectangle(b, ClientRectangle)
            End Using
        End If
    End Sub
    ''' <summary>
    ''' The gradient runs vertically between the two face colors, using the selected pair while
    ''' mSelected is set.
    ''' </summary>
    Private Sub DrawGradientBackground(ByVal g As Graphics)
        Dim x1% = ClientRectangle.Left
        Dim y1% = ClientRectangle.Top
        Dim x2% = ClientRectangle.Right
        Dim y2% = ClientRectangle.Bottom
        If mSelected Then
            GraphicsSubs.DrawGradient(g, ClientRectangle, GraphicsSubs.GraphicsGradientStyle.Vertical, _
                mSelectedFaceColor, mSelectedFaceColor2, True)
        Else
            GraphicsSubs.DrawGradient(g, ClientRectangle, GraphicsSubs.GraphicsGradientStyle.Vertical, _
                mFaceColor, mFaceColor2, True)
        End If
    End Sub
#End Region

#Region "Event Handlers"
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim r As Rectangle = ClientRectangle

        ' The face is filled first and the border drawn over it, so the border stays visible.
        Select Case mButtonStyle
            Case TextButtonStyle.Flat
                DrawFlatBackground(g)
            Case TextButtonStyle.Gradient
                DrawGradientBackground(g)
        End Select
        Select Case mButtonBorderStyle
            Case TextButtonBorderStyle.None
                ' just don't draw a border
            Case TextButtonBorderStyle.Rectangle
                GraphicsSubs.DrawBorder(g, r, 0, GraphicsSubs.GraphicsBorderStyle.Square, mBorderLight, mBorderDark, mFaceColor, False)
            Case TextButtonBorderStyle.RaisedRectangle
                GraphicsSubs.DrawBorder(g, r, 0, GraphicsSubs.GraphicsBorderStyle.ThinSquareRaised, mBorderLight, mBorderDark, mFaceColor, False)
            Case TextButtonBorderStyle.RoundedRectangle
                GraphicsSubs.DrawBorder(g, r, 4, GraphicsSubs.GraphicsBorderStyle.Rounded, mBorderDark, mBorderLight, mFaceColor, False)
            Case TextButtonBorderStyle.RaisedRoundedRectangle
                GraphicsSubs.DrawBorder(g, r, 4, GraphicsSubs.GraphicsBorderStyle.ThinRoundedRaised, mBorderLight, mBorderDark, mFaceColor, False)
            Case TextButtonBorderStyle.BottomOnly
                ' Bottom is exclusive, so the line sits on the last pixel row: with a height of 25
                ' it is drawn at y = 24.
                g.DrawLine(New Pen(New SolidBrush(mBorderDark), 1), r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
        End Select
    End Sub
    ''' <summary>
    ''' The original sender is forwarded, but the args carry this button's text and index.
    ''' </summary>
    Private Sub TextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent ButtonClick(sender, New TextButtonEventArgs(mText, Index))
    End Sub
  Private Sub TextButton_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
    RaiseEvent ButtonDblClick(sender, New TextButtonEventArgs(mText, Index))
  End Sub
  Private Sub TextButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
      Handles MyBase.Paint
    Dim g As Graphics = e.Graphics
    Dim withFont As Font = Nothing

    ' Selected text is bold and StrikeOut adds a strike line. In the plain case the control's own
    ' Font is reused rather than copied.
    If mSelected Then
      If StrikeOut Then
        withFont = New Font(Font.Name, Font.Size, FontStyle.Bold Or FontStyle.Strikeout)
      Else
        withFont = New Font(Font.Name, Font.Size, FontStyle.Bold)
      End If
    Else
      If StrikeOut Then
        withFont = New Font(Font.Name, Font.Size, FontStyle.Strikeout)
      Else
        withFont = Font
      End If
    End If

    Dim StrSize% = g.MeasureString(mText, withFont).ToSize.Height
    ' Centres the text vertically: a height of 25 and a text height of 13 give top = 6. The text
    ' always starts 6 pixels from the left.
    Dim top% = (Height - StrSize) / 2

    If Enabled Then
      Using b As New SolidBrush(Color.Black)
        g.DrawString(mText, withFont, b, New PointF(6, top))
      End Using
    Else
      ' Disabled buttons draw their text in dark gray instead of black.
      Using b As New SolidBrush(Color.FromArgb(70, 70, 70))
        g.DrawString(mText, withFont, b, New PointF(6, top))
      End Using
    End If
    ' Only fonts created above are disposed; the control's own Font must not be.
    If withFont IsNot Font Then withFont.Dispose()

  End Sub
  Private Sub TextButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' Without a fixed height, the button is 12 pixels taller than its text, so a text height of 13
    ' gives 25. Setting Height here raises Resize again, but it computes the same value, so it
    ' settles.
    If mHeight <> 0 Then
      Height = mHeight
    Else
      Using g As Graphics = CreateGraphics()
        Dim StrSize% = GlobalVars.MeasureStringHeight(g, mText, Font)
        Height = StrSize + 12
      End Using
    End If
  End Sub

  ''' <summary>
  ''' Negative values are ignored and zero restores auto-sizing. The resize handler is called
  ''' directly so the new height applies at once.
  ''' </summary>
  Public Sub SetHeight(ByVal NewHeight As Integer)
    If NewHeight >= 0 Then
      mHeight = NewHeight
      TextButton_Resize(Me, New EventArgs)
    End If
  End Sub

#End Region

End Class
