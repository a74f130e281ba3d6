' Keeps a Color together with its hue, saturation and luminance and can be built from either form.
' Setting any of the three HSL properties rebuilds Color, while assigning the public Color field
' leaves the stored HSL values unchanged.
Option Explicit On 
Imports System.Math

Public Class ThemeColor

  Public Color As Color

  Private mHue As Integer
  Private mSat As Integer
  Private mLum As Integer

  Public Sub New(ByVal Color As Color)
    Dim lHue As Integer
    Dim lLum As Integer
    Dim lSat As Integer

    Me.Color = Color
    ' The colour is packed as blue times 65536 plus green times 256 plus red, so red sits in the
    ' low byte; pure red (255, 0, 0) gives 255.
    ColorConversion.RGBToHSL(CInt(Color.B) * 65536 + CInt(Color.G) * 256 + CInt(Color.R), lHue, lSat, lLum)
    mHue = lHue
    mSat = lSat
    mLum = lLum
  End Sub

  Public Sub New(ByVal Hue As Integer, ByVal Sat As Integer, ByVal Lum As Integer)
    mHue = Hue
    mSat = Sat
    mLum = Lum
    Color = ColorConversion.HSLToColor(Hue, Sat, Lum)
  End Sub

  Public Property Hue() As Integer
    Get
      Return mHue
    End Get
    Set(ByVal Value As Integer)
      mHue = Value
      Color = ColorConversion.HSLToColor(mHue, mSat, mLum)
    End Set
  End Property

  Public Property Sat() As Integer
    Get
      Return mSat
    End Get
    Set(ByVal Value As Integer)
      mSat = Value
      Color = ColorConversion.HSLToColor(mHue, mSat, mLum)
    End Set
  End Property

  Public Property Lum() As Integer
    Get
      Return mLum
    End Get
    Set(ByVal Value As Integer)
      mLum = Value
      Color = ColorConversion.HSLToColor(mHue, mSat, mLum)
    End Set
  End Property
End Class
