Module ColorConversion

    Private Declare Function ColorRGBToHLS Lib "shlwapi.dll" (ByVal clrRGB As Integer, ByRef pwHue As Integer, ByRef pwLuminance As Integer, ByRef pwSaturation As Integer) As Integer

    Private Declare Function ColorHLSToRGB Lib "shlwapi.dll" (ByVal wHue As Integer, ByVal wLuminance As Integer, ByVal wSaturation As Integer) As Integer

    Private Declare Function GetRValue Lib "shlwapi.dll" (ByVal clrRGB As Integer) As Integer

    ' Now here's how to convert from RGB to HSL colour model:

    Public Sub RGBToHSL(ByVal RGBValue As Integer, ByRef Hue As Integer, ByRef Sat As Integer, ByRef Lum As Integer)
        ' The shell API returns hue, luminance and saturation in that order, each on a 0 to 240
        ' scale. Here they are reordered into Hue, Sat and Lum.
        Call ColorRGBToHLS(RGBValue, Hue, Lum, Sat)
    End Sub

    ' Here's a simple function for converting HSL values to a System.Color object that you can work with no problem at all:

    Public Function HSLToColor(ByVal H As Integer, ByVal S As Integer, ByVal L As Integer) As System.Drawing.Color
        Dim RGBValue As Long, hue As Long, lum As Long, sat As Long

        hue = H
        lum = L
        sat = S

        RGBValue = ColorHLSToRGB(hue, lum, sat)
        ' The result is a COLORREF with red in the low byte. For example, 255 gives red 255, green
        ' 0, blue 0.
        Return System.Drawing.Color.FromArgb( _
            RGBValue And 255, _
            (RGBValue And 65280) \ 256, _
            ((RGBValue And 16711680) \ 65536))

    End Function

End Module
