' Draws control borders and gradient fills onto a caller-supplied Graphics surface using GDI+ pens
' and brushes. DrawBorder is the public entry point. It shrinks the rectangle by one pixel, then
' dispatches on GraphicsBorderStyle either to square one-pixel rings or to the rounded routines.
' In those, DrawRoundedBorder fills the corner quarters, strokes the arcs, hands the straight
' edges to DrawConnectingLines and can add a shaded inner ring through Draw3DBorder. DrawGradient
' routes to a per-scan-line vertical gradient whose row colours come from ScaleColor's linear
' interpolation. The module holds no fields of its own, and the routines create their pens and
' brushes per call.
Option Strict On
Option Explicit On

Module GraphicsSubs
    ''' <summary>
    ''' Shading selector for the rounded routines: Flat skips the inner 3D pass, Lowered gives the
    ''' top/left strokes the stronger alpha, and any other value shades the way Raised does.
    ''' </summary>
    Public Enum FilerBorderStyles
        Flat = 0
        Raised = 1
        Lowered = 2
    End Enum

    ''' <summary>
    ''' Each value has its own Case in DrawBorder; the two-ring square styles draw a second ring one
    ''' pixel inside where their Thin counterparts draw one, and the Thin rounded styles draw only
    ''' the shaded outline.
    ''' </summary>
    Public Enum GraphicsBorderStyle
        Square = 0
        SquareRaised = 1
        SquareLowered = 2
        ThinSquareRaised = 3
        ThinSquareLowered = 4
        Rounded = 5
        RoundedRaised = 6
        RoundedLowered = 7
        ThinRoundedRaised = 8
        ThinRoundedLowered = 9
    End Enum

    Public Enum GraphicsGradientStyle
        Vertical = 0
        Horizontal = 1
        TopLeftToBottomRight = 2
        BottomLeftToTopRight = 3
    End Enum

    ''' <summary>
    ''' Draws a flat rounded border with a fixed corner radius of 4, then strokes PaddingDepth
    ''' concentric one-pixel square rings in PaddingColor just inside it, so the rings sit between
    ''' the outline and the interior.
    ''' </summary>
    Public Sub DrawRoundedRectWithPadding(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal BackColor As System.Drawing.Color, ByVal BorderColor As System.Drawing.Color, ByVal PaddingColor As System.Drawing.Color, ByVal PaddingDepth As Integer, ByVal FillInterior As Boolean)
        Dim Depth As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim W As Integer
        Dim H As Integer

        ' Passing BackColor as both the background and the interior colour makes the corner pies
        ' and inner strips match the surroundings, so only the border stroke and the padding rings
        ' stand out.
        DrawRoundedBorder(g, Rect, 4, BackColor, BackColor, BorderColor, FilerBorderStyles.Flat, FillInterior)

        Dim P As Pen = New Pen(PaddingColor, 1)

        With g
            ' Each pass moves one pixel further in on every side. With a width of 100, depth 0
            ' covers Rect.X + 1 to Rect.X + 98 and depth 1 covers Rect.X + 2 to Rect.X + 97. A
            ' PaddingDepth of zero or less draws no rings.
            For Depth = 0 To PaddingDepth - 1
                X = Depth + 1
                Y = X
                ' W is one more than the two insets because a one-pixel GDI+ outline spans Width +
                ' 1 pixels; X = 1 gives W = 3, which lands the right edge one pixel inside the
                ' rounded border's right edge.
                W = X * 2 + 1
                H = W
                .DrawRectangle(P, Rect.X + X, Rect.Y + Y, Rect.Width - W, Rect.Height - H)
            Next
        End With
        P.Dispose()
    End Sub

    ''' <summary>
    ''' Paints a rounded box in layers whose order matters: optional interior fill, then BackColor
    ''' squares over the corners to erase what lies outside each curve, then interior-coloured
    ''' quarter pies to restore the inside of the curve. After that come the corner arcs, the
    ''' straight edges with their inner strips, and finally an optional shaded ring one pixel
    ''' inside.
    ''' </summary>
    Private Sub DrawRoundedBorder(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal CornerRadius As Integer, _
    ByVal BackColor As System.Drawing.Color, ByVal InteriorColor As System.Drawing.Color, ByVal BorderColor As System.Drawing.Color, ByVal Style As FilerBorderStyles, ByVal FillInterior As Boolean)
        Dim X1 As Integer
        Dim Y1 As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim P As Pen = New Pen(BorderColor)
        Dim BackBrush As SolidBrush = New SolidBrush(BackColor)
        Dim InteriorBrush As SolidBrush = New SolidBrush(InteriorColor)
        Dim CornerDiameter As Integer
        Dim TopLeftCornerLeft As Rectangle
        Dim TopRightCornerLeft As Rectangle
        Dim BottomLeftCornerLeft As Rectangle
        Dim BottomRightCornerLeft As Rectangle
        Dim TopLeftCornerRight As Rectangle
        Dim TopRightCornerRight As Rectangle
        Dim BottomLeftCornerRight As Rectangle
        Dim BottomRightCornerRight As Rectangle
        Dim Rnd1 As Rectangle

        With g
            X1 = Rect.Left
            Y1 = Rect.Top
            X2 = Rect.Right
            Y2 = Rect.Bottom
            ' Each corner's ellipse box is CornerDiameter square and anchored at its corner of
            ' Rect; a radius of 4 gives 8 by 8 boxes, the top-right one starting at Rect.Right -
            ' 8.
            CornerDiameter = CornerRadius * 2

            TopLeftCornerLeft = New Rectangle(X1, Y1, CornerDiameter, CornerDiameter)
            TopRightCornerLeft = New Rectangle(Rect.Right - CornerDiameter, Y1, CornerDiameter, CornerDiameter)
            BottomLeftCornerLeft = New Rectangle(X1, Rect.Bottom - CornerDiameter, CornerDiameter, CornerDiameter)
            BottomRightCornerLeft = New Rectangle(Rect.Right - CornerDiameter, Rect.Bottom - CornerDiameter, CornerDiameter, CornerDiameter)

            ' These boxes sit one pixel further right and down than the arc boxes, e.g. Rect.Right
            ' - 7 instead of Rect.Right - 8 for radius 4, so the filled squares reach through the
            ' column Rect.Right and the row Rect.Bottom, where the outline is drawn.
            TopLeftCornerRight = New Rectangle(X1, Y1, CornerDiameter, CornerDiameter)
            TopRightCornerRight = New Rectangle(Rect.Right - (CornerDiameter - 1), Y1, CornerDiameter, CornerDiameter)
            BottomLeftCornerRight = New Rectangle(X1, Rect.Bottom - (CornerDiameter - 1), CornerDiameter, CornerDiameter)
            BottomRightCornerRight = New Rectangle(Rect.Right - (CornerDiameter - 1), Rect.Bottom - (CornerDiameter - 1), CornerDiameter, CornerDiameter)


            'Fill the interior when requested...
            If (FillInterior = True) Then
                g.FillRectangle(InteriorBrush, Rect)
            End If

            ' When BackColor equals gDontDrawColor the corner squares are skipped, so whatever is
            ' already on the surface stays visible outside the curves.
            If (BackColor <> gDontDrawColor) Then
                '...Square off the 4 corners
                g.FillRectangle(BackBrush, TopLeftCornerRight)
                g.FillRectangle(BackBrush, TopRightCornerRight)
                g.FillRectangle(BackBrush, BottomLeftCornerRight)
                g.FillRectangle(BackBrush, BottomRightCornerRight)
            End If

            ' GDI+ angles run clockwise from the positive x-axis, so 270 with sweep -90 is the
            ' top-left quadrant, 270 with +90 the top-right, 90 with +90 the bottom-left and 90
            ' with -90 the bottom-right; the arcs below reuse the same boxes and angles so they
            ' trace the pies' curved edges.
            .FillPie(InteriorBrush, TopLeftCornerLeft, 270, -90)
            .FillPie(InteriorBrush, TopRightCornerLeft, 270, 90)
            .FillPie(InteriorBrush, BottomLeftCornerLeft, 90, 90)
            .FillPie(InteriorBrush, BottomRightCornerLeft, 90, -90)

            'Draw the 4 corners of the border...
            .DrawArc(P, TopLeftCornerLeft, 270, -90)
            .DrawArc(P, TopRightCornerLeft, 270, 90)
            .DrawArc(P, BottomLeftCornerLeft, 90, 90)
            .DrawArc(P, BottomRightCornerLeft, 90, -90)

            'Draw the straight lines of the border...
            DrawConnectingLines(g, Rect, CornerRadius, BorderColor, InteriorColor)

            'Draw a second border to give the 3D raised or lowered effect...
            Rnd1 = New Rectangle(Rect.X + 1, Rect.Y + 1, Rect.Width - 2, Rect.Height - 2)
            ' The inner ring is inset one pixel on every side and its radius is one smaller, so
            ' its arcs nest just inside the outer ones; a Flat style leaves the outer border
            ' unshaded.
            If (Style <> FilerBorderStyles.Flat) Then
                Draw3DBorder(g, Rnd1, CornerRadius - 1, InteriorColor, BorderColor, Style)
            End If
        End With
        P.Dispose()
        BackBrush.Dispose()
        InteriorBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Fills and strokes the four corner quarters and then the edges through DrawConnectingLines,
    ''' without the background squaring or inner shading that DrawRoundedBorder adds.
    ''' </summary>
    Private Sub DrawThinRoundedBorder(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal CornerRadius As Integer, ByVal InteriorColor As System.Drawing.Color, ByVal BorderColor As System.Drawing.Color, ByVal Style As FilerBorderStyles)
        Dim P As Pen = New Pen(BorderColor)
        Dim CornerDiameter As Integer
        Dim X1 As Integer
        Dim Y1 As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim TopLeftCorner As Rectangle
        Dim TopRightCorner As Rectangle
        Dim BottomLeftCorner As Rectangle
        Dim BottomRightCorner As Rectangle
        Dim SB As SolidBrush

        With g
            X1 = Rect.Left
            Y1 = Rect.Top
            X2 = Rect.Right
            Y2 = Rect.Bottom
            CornerDiameter = CornerRadius * 2

            'The locations of the 4 corners...
            TopLeftCorner = New Rectangle(0, 0, CornerDiameter, CornerDiameter)
            TopRightCorner = New Rectangle(Rect.Right - CornerDiameter, 0, CornerDiameter, CornerDiameter)
            BottomLeftCorner = New Rectangle(0, Rect.Bottom - CornerDiameter, CornerDiameter, CornerDiameter)
            BottomRightCorner = New Rectangle(Rect.Right - CornerDiameter, Rect.Bottom - CornerDiameter, CornerDiameter, CornerDiameter)

            SB = New SolidBrush(InteriorColor)

            'Fill the corners...
            g.FillPie(SB, TopLeftCorner, 270, -90)
            g.FillPie(SB, TopRightCorner, 270, 90)
            g.FillPie(SB, BottomLeftCorner, 90, 90)
            g.FillPie(SB, BottomRightCorner, 90, -90)

            'Draw the 4 corners with Arc statements...
            .DrawArc(P, TopLeftCorner, 270, -90)
            .DrawArc(P, TopRightCorner, 270, 90)
            .DrawArc(P, BottomLeftCorner, 90, 90)
            .DrawArc(P, BottomRightCorner, 90, -90)

            'Connect the corners with lines...
            DrawConnectingLines(g, Rect, CornerRadius, BorderColor, InteriorColor)

        End With
    End Sub


    ''' <summary>
    ''' Strokes an outline only, split along the diagonal from top-right to bottom-left: the top and
    ''' left lines and the adjoining arc portions take PLight, the rest PDark. Both pens are
    ''' BorderColor with alpha 150 or 20.
    ''' </summary>
    Private Sub Draw3DBorder(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal CornerRadius As Integer, _
    ByVal InteriorColor As System.Drawing.Color, ByVal BorderColor As System.Drawing.Color, ByVal Style As FilerBorderStyles)
        Dim CornerDiameter As Integer
        Dim PLight As Pen
        Dim PDark As Pen

        'Set the Light and Dark pens...
        CornerDiameter = CornerRadius * 2
        ' Lowered gives the top/left pen the stronger alpha of 150 and the bottom/right pen 20;
        ' any other Style, Raised included, reverses the pair.
        If (Style = FilerBorderStyles.Lowered) Then
            PLight = New Pen(Color.FromArgb(150, BorderColor))
            PDark = New Pen(Color.FromArgb(20, BorderColor))
        Else
            PDark = New Pen(Color.FromArgb(150, BorderColor))
            PLight = New Pen(Color.FromArgb(20, BorderColor))
        End If

        Dim X1 As Integer = Rect.Left
        Dim Y1 As Integer = Rect.Top
        Dim X2 As Integer = Rect.Right
        Dim Y2 As Integer = Rect.Bottom
        Dim TopLeft As Rectangle = New Rectangle(X1, Y1, CornerDiameter, CornerDiameter)
        Dim TopRight As Rectangle = New Rectangle(Rect.Right - CornerDiameter, Y1, CornerDiameter, CornerDiameter)
        Dim BottomLeft As Rectangle = New Rectangle(X1, Rect.Bottom - CornerDiameter, CornerDiameter, CornerDiameter)
        Dim BottomRight As Rectangle = New Rectangle(Rect.Right - CornerDiameter, Rect.Bottom - CornerDiameter, CornerDiameter, CornerDiameter)

        With g

            'Draw top and left border in light color...
            .DrawArc(PLight, TopRight, 270, 45)
            .DrawArc(PLight, TopLeft, 270, -90)
            ' The top-right and bottom-left arcs are cut at 315 and 135 degrees, their diagonal
            ' midpoints, and the dark pass below resumes from those same angles so the two halves
            ' meet without gaps or overlap.
            .DrawArc(PLight, BottomLeft, 135, 45)
            ' Straight strokes start and stop CornerRadius in from each corner, where the arcs
            ' end; radius 4 on a rectangle from x = 10 to x = 60 gives a top line from 14 to 56.
            .DrawLine(PLight, X1 + CornerRadius, Y1, X2 - CornerRadius, Y1)
            .DrawLine(PLight, X1, Y1 + CornerRadius, X1, Y2 - CornerRadius)

            'Draw bottom and right border in dark color...
            .DrawArc(PDark, TopRight, 315, 45)
            .DrawArc(PDark, BottomRight, 0, 90)
            .DrawArc(PDark, BottomLeft, 90, 45)
            .DrawLine(PDark, X1 + CornerRadius, Y2, X2 - CornerRadius, Y2)
            .DrawLine(PDark, X2, Y1 + CornerRadius, X2, Y2 - CornerRadius)

        End With
        PLight.Dispose()
        PDark.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the four straight edges between the corner arcs in BorderColor, then paints strips
    ''' CornerDiameter deep just inside each edge in InteriorColor, one pixel line at a time,
    ''' covering the band between the corner pies without touching the outline.
    ''' </summary>
    Private Sub DrawConnectingLines(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal CornerRadius As Integer, ByVal BorderColor As System.Drawing.Color, ByVal InteriorColor As System.Drawing.Color)
        Dim P1 As Pen = New Pen(BorderColor)
        Dim P2 As Pen = New Pen(InteriorColor)
        Dim CornerDiameter As Integer
        Dim X1 As Integer
        Dim Y1 As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        Dim I As Integer

        With g
            CornerDiameter = CornerRadius * 2
            X1 = Rect.Left
            X2 = Rect.Right
            Y1 = Rect.Top
            Y2 = Rect.Bottom

            'Top, left, bottom and right sides...
            .DrawLine(P1, X1 + CornerRadius, Y1, X2 - CornerRadius, Y1)
            .DrawLine(P1, X1, Y1 + CornerRadius, X1, Y2 - CornerRadius)
            .DrawLine(P1, X1 + CornerRadius, Y2, X2 - CornerRadius, Y2)
            .DrawLine(P1, X2, Y1 + CornerRadius, X2, Y2 - CornerRadius)

            'Fill inside the sides with the interior color...
            For I = Y1 + 1 To Y1 + CornerDiameter
                ' Strips start one pixel inside the edge so the border line just drawn survives;
                ' with radius 4 the top strip covers rows Y1 + 1 through Y1 + 8, and a radius of 0
                ' or less makes these loops run zero times.
                .DrawLine(P2, X1 + CornerRadius, I, X2 - CornerRadius, I)
            Next

            ' The bottom and right strips count down from one pixel inside the far edge, e.g. Y2 -
            ' 1 to Y2 - 8 for radius 4.
            For I = Y2 - 1 To Y2 - CornerDiameter Step -1
                .DrawLine(P2, X1 + CornerRadius, I, X2 - CornerRadius, I)
            Next

            For I = X1 + 1 To X1 + CornerDiameter
                .DrawLine(P2, I, Y1 + CornerRadius, I, Y2 - CornerRadius)
            Next

            For I = X2 - 1 To X2 - CornerDiameter Step -1
                .DrawLine(P2, I, Y1 + CornerRadius, I, Y2 - CornerRadius)
            Next

        End With
        P1.Dispose()
        P2.Dispose()

    End Sub


    ''' <summary>
    ''' Draws a one-pixel box whose top and left edges use one pen and whose bottom and right edges
    ''' use the other; with Raised False the two colours trade places, so the same pair reads as
    ''' sunken instead of raised.
    ''' </summary>
    Private Sub DrawSquareBorder(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal LightColor As System.Drawing.Color, ByVal DarkColor As System.Drawing.Color, Optional ByVal Raised As Boolean = False)
        Dim Light As Pen
        Dim Dark As Pen

        'Raised means Light on Left/Top.  Lower means Dark on Left/Top...
        If (Raised = True) Then
            Light = New Pen(LightColor, 1)
            Dark = New Pen(DarkColor, 1)
        Else
            Light = New Pen(DarkColor, 1)
            Dark = New Pen(LightColor, 1)
        End If

        Dim X1 As Integer = Rect.Left
        Dim X2 As Integer = Rect.Right
        Dim Y1 As Integer = Rect.Top
        Dim Y2 As Integer = Rect.Bottom

        With g
            .DrawLine(Light, X1, Y1, X2, Y1)
            .DrawLine(Light, X1, Y1, X1, Y2)

            ' The bottom and right lines start one pixel past the corner so they do not overwrite
            ' the top/left pen's pixels at (X1, Y2) and (X2, Y1).
            .DrawLine(Dark, X1 + 1, Y2, X2, Y2)
            .DrawLine(Dark, X2, Y1 + 1, X2, Y2)
        End With
        Light.Dispose()
        Dark.Dispose()
    End Sub


    ''' <summary>
    ''' Rect is a structure passed by value, so trimming its width and height here does not reach
    ''' the caller. The trim makes GDI+ outlines, which span Width + 1 pixels, end on the
    ''' rectangle's last pixel: a 100-wide Rect is stroked from Left to Left + 99. Square styles use
    ''' fixed system control colours and ignore the colour arguments; rounded styles use
    ''' CornerRadious and the passed colours.
    ''' </summary>
    Public Sub DrawBorder(ByVal g As System.Drawing.Graphics, ByVal Rect As Rectangle, ByVal CornerRadious As Integer, _
    ByVal Style As GraphicsBorderStyle, ByVal BackColor As System.Drawing.Color, ByVal BorderColor As System.Drawing.Color, _
    ByVal InteriorColor As System.Drawing.Color, Optional ByVal FillInterior As Boolean = False)
        Dim SqrLight As System.Drawing.Color = SystemColors.ControlLight
        Dim SqrDark As System.Drawing.Color = SystemColors.ControlDark
        Dim SqrLightDark As System.Drawing.Color = SystemColors.ControlDarkDark
        Dim SqrDarkLight As System.Drawing.Color = SystemColors.ControlLightLight
        Dim SqrDarkDark As System.Drawing.Color = Color.Black

        Rect.Width -= 1
        Rect.Height -= 1

        Select Case Style
            Case GraphicsBorderStyle.Square
                DrawSquareBorder(g, Rect, SqrDarkDark, SqrDarkDark)
            ' Two nested rings: the outer pairs ControlLight with ControlDarkDark and the inner,
            ' one pixel in, pairs ControlLightLight with ControlDark; SquareLowered below swaps
            ' which pair is outer and passes Raised False so the dark colour lands top-left.
            Case GraphicsBorderStyle.SquareRaised
                DrawSquareBorder(g, Rect, SqrLight, SqrLightDark, True)
                Dim Rect1 As Rectangle = New Rectangle(Rect.Left + 1, Rect.Top + 1, Rect.Width - 2, Rect.Height - 2)
                DrawSquareBorder(g, Rect1, SqrDarkLight, SqrDark, True)
            Case GraphicsBorderStyle.SquareLowered
                DrawSquareBorder(g, Rect, SqrDarkLight, SqrDark, False)
                Dim Rect1 As Rectangle = New Rectangle(Rect.Left + 1, Rect.Top + 1, Rect.Width - 2, Rect.Height - 2)
                DrawSquareBorder(g, Rect1, SqrLight, SqrLightDark, False)
            Case GraphicsBorderStyle.ThinSquareRaised
                DrawSquareBorder(g, Rect, SqrLight, SqrLightDark, True)
            Case GraphicsBorderStyle.ThinSquareLowered
                DrawSquareBorder(g, Rect, SqrDarkLight, SqrDark, False)
            Case GraphicsBorderStyle.Rounded
                DrawRoundedBorder(g, Rect, CornerRadious, BackColor, InteriorColor, BorderColor, FilerBorderStyles.Flat, FillInterior)
            Case GraphicsBorderStyle.RoundedRaised
                DrawRoundedBorder(g, Rect, CornerRadious, BackColor, InteriorColor, BorderColor, FilerBorderStyles.Raised, FillInterior)
            Case GraphicsBorderStyle.RoundedLowered
                DrawRoundedBorder(g, Rect, CornerRadious, BackColor, InteriorColor, BorderColor, FilerBorderStyles.Lowered, FillInterior)
            ' Thin rounded styles draw only Draw3DBorder's shaded outline at the given radius,
            ' with no fills, background corners, flat outline or FillInterior handling.
            Case GraphicsBorderStyle.ThinRoundedRaised
                Draw3DBorder(g, Rect, CornerRadious, InteriorColor, BorderColor, FilerBorderStyles.Raised)
            Case GraphicsBorderStyle.ThinRoundedLowered
                Draw3DBorder(g, Rect, CornerRadious, InteriorColor, BorderColor, FilerBorderStyles.Lowered)
        End Select

    End Sub

    Private Sub DrawHorzColorRangeRect(ByVal g As System.Drawing.Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal StartColor As System.Drawing.Color, ByVal EndColor As System.Drawing.Color)

    End Sub

    ''' <summary>
    ''' Turns a Rectangle into edge coordinates for the per-line overload, whose loop is inclusive;
    ''' Top 0 and Height 10 draw rows 0 to 10 (11 lines) as given, and rows 0 to 9 when
    ''' DecrementWidthHeight pulls Bottom and Right in by one.
    ''' </summary>
    Private Sub DrawVertGradientRect(ByVal g As System.Drawing.Graphics, ByVal Rect As System.Drawing.Rectangle, ByVal StartColor As System.Drawing.Color, ByVal EndColor As System.Drawing.Color, Optional ByVal DecrementWidthHeight As Boolean = False)
        If (DecrementWidthHeight = True) Then
            Rect.Width -= 1
            Rect.Height -= 1
        End If
        DrawVertGradientRect(g, Rect.Left, Rect.Top, Rect.Right, Rect.Bottom, StartColor, EndColor)
    End Sub

    ''' <summary>
    ''' Draws one horizontal line per row from y1 to y2 inclusive, coloured by ScaleColor with a
    ''' factor that starts at 0 and grows by 1 / (y2 - y1) each row, so the first row is StartColor
    ''' and the last reaches EndColor. For example, y1 = 0 and y2 = 4 give factors 0, 0.25, 0.5,
    ''' 0.75 and 1.
    ''' </summary>
    Private Sub DrawVertGradientRect(ByVal g As System.Drawing.Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal StartColor As System.Drawing.Color, ByVal EndColor As System.Drawing.Color)
        Dim y As Integer
        Dim SC As System.Drawing.Color
        Dim P As Pen
        Dim Factor2 As Double = CDbl(1) / CDbl(y2 - y1)
        Dim Factor As Double = 0

        For y = y1 To y2
            SC = ScaleColor(StartColor, EndColor, Factor)
            Factor += Factor2
            ' Each row has its own colour, so a pen is created per row and disposed before the
            ' next one.
            P = New Pen(SC)
            g.DrawLine(P, x1, y, x2, y)
            P.Dispose()
        Next
    End Sub


    ''' <summary>
    ''' Dispatches on GradientStyle; Vertical shades Rect from Color1 at the top to Color2 at the
    ''' bottom.
    ''' </summary>
    Public Sub DrawGradient(ByVal g As System.Drawing.Graphics, ByVal Rect As System.Drawing.Rectangle, ByVal GradientStyle As GraphicsGradientStyle, _
    ByVal Color1 As System.Drawing.Color, ByVal Color2 As System.Drawing.Color, Optional ByVal DecrementWidthHeight As Boolean = False)
        Select Case GradientStyle
            Case Is = GraphicsSubs.GraphicsGradientStyle.Horizontal
            Case Is = GraphicsSubs.GraphicsGradientStyle.Vertical
                DrawVertGradientRect(g, Rect, Color1, Color2, DecrementWidthHeight)
        End Select
    End Sub


    ''' <summary>
    ''' Interpolates each RGB channel as start + (end - start) × Factor, rounded by CInt, after
    ''' clamping Factor to 0..1. The clamp keeps every channel between its two endpoints, so
    ''' FromArgb always receives 0 to 255. The result is opaque whatever the inputs' alpha; red 200
    ''' to 100 at 0.25 gives 200 + (-100 × 0.25) = 175.
    ''' </summary>
    Public Function ScaleColor(ByVal StartColor As System.Drawing.Color, ByVal EndColor As System.Drawing.Color, ByVal Factor As Double) As System.Drawing.Color
        Dim SR1 As Integer
        Dim SG1 As Integer
        Dim SB1 As Integer
        Dim ER2 As Integer
        Dim EG2 As Integer
        Dim EB2 As Integer
        Dim RDiff As Integer
        Dim GrDiff As Integer
        Dim BDiff As Integer

        If (Factor < 0) Then Factor = 0
        If (Factor > 1) Then Factor = 1

        SR1 = StartColor.R
        SG1 = StartColor.G
        SB1 = StartColor.B

        ER2 = EndColor.R
        EG2 = EndColor.G
        EB2 = EndColor.B

        RDiff = ER2 - SR1
        GrDiff = EG2 - SG1
        BDiff = EB2 - SB1

        SR1 = CInt(SR1 + RDiff * Factor)
        SG1 = CInt(SG1 + GrDiff * Factor)
        SB1 = CInt(SB1 + BDiff * Factor)

        Return Color.FromArgb(SR1, SG1, SB1)
    End Function

End Module
