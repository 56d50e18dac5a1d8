Imports System.Drawing
Imports RentaZa.Math


Namespace Media
Public Module ColorRoutines

    ' ******************************************** RESOURCES
    ' http://www.easyrgb.com/index.php?X=MATH&H=21#text21 - HSV->RGB standard formula
    ' ****************************************************
#Region "Base Color Functions"
    Public Function ColorInput(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer) As ColorRGB
        ' return a color from Red, Green and Blue values
        With ColorInput
            .R = R
            .G = G
            .B = B
        End With
    End Function

    Public Function ColorNull() As ColorRGB
        ' returns a neutral color(that blends w/ everything)
        With ColorNull
            .R = 0
            .G = 0
            .B = 0
        End With
    End Function

    Public Function ColorRandom() As ColorRGB
        ' return a random RGB color
        Randomize()
        With ColorRandom
            ' Rnd is in [0,1) and CInt rounds, so 0 and 255 each come up about half as often as
            ' other values.
            .R = CInt(255 * Rnd())
            .G = CInt(255 * Rnd())
            .B = CInt(255 * Rnd())
        End With
    End Function

    Public Function ColorMonochrome(ByVal A As Integer) As ColorRGB
        ' return an RGB monochrome color from values
        With ColorMonochrome
            .R = A
            .G = A
            .B = A
        End With
    End Function

    Public Function ColorAdd(ByVal A As ColorRGB, ByVal B As ColorRGB) As ColorRGB
        ' add one color to another
        With ColorAdd
            ' Channels are not clamped and can leave 0..255.
            .R = A.R + B.R
            .G = A.G + B.G
            .B = A.B + B.B
        End With
    End Function

    Public Function ColorMultiply(ByVal A As ColorRGB, ByVal B As Single) As ColorRGB
        ' multiply one color by a scalar
        ColorMultiply = ColorScale(A, B)
    End Function

    Public Function ColorScale(ByVal A As ColorRGB, ByVal B As Single) As ColorRGB
        ' scale one color by another
        With ColorScale
            ' CInt rounds half to even: 101 * 0.5 = 50.5 gives 50.
            .R = CInt(A.R * B)
            .G = CInt(A.G * B)
            .B = CInt(A.B * B)
        End With
    End Function

    Public Function ColorSubtract(ByVal A As ColorRGB, ByVal B As ColorRGB) As ColorRGB
        ' subtract one color from another
        With ColorSubtract
            .R = A.R - B.R
            .G = A.G - B.G
            .B = A.B - B.B
        End With
    End Function

    Public Function ColorSubtract(ByVal C As ColorRGB, ByVal V As Integer) As ColorRGB
        ' subtract a value from a color channel
        With ColorSubtract
            ' Unlike the other overload, this one clamps each channel to 0..255.
            .R = VerifyColor(C.R - V)
            .G = VerifyColor(C.G - V)
            .B = VerifyColor(C.B - V)
        End With
    End Function

    Public Function ColorSubtractToVector(ByVal A As ColorRGB, ByVal B As ColorRGB) As RentaZa.Math.Vector
        ' subtract one color from another to a result vector
        With ColorSubtractToVector
            ' Differences are signed and may be negative.
            .X = A.R - B.R
            .Y = A.G - B.G
            .Z = A.B - B.B
        End With
    End Function

    Public Function ColorAverage(ByVal A As ColorRGB) As ColorRGB
        ' get the average value of this color and make it mono
        Dim M As Integer = (A.R + A.G + A.B) / 3
        ColorAverage = ColorMonochrome(M)
    End Function

    Public Function ColorAverage(ByVal A As ColorRGB, ByVal B As ColorRGB) As ColorRGB
        ' get the average value of these colors
        With ColorAverage
            ' Math.Round rounds half to even: (1 + 2) / 2 gives 2, and (2 + 3) / 2 also gives 2.
            .R = System.Math.Round((A.R + B.R) / 2, 0)
            .G = System.Math.Round((A.G + B.G) / 2, 0)
            .B = System.Math.Round((A.B + B.B) / 2, 0)
        End With
    End Function

    Public Function ColorInterpolate(ByVal A As ColorRGB, ByVal B As ColorRGB, ByVal Alpha As Single) As ColorRGB
        ' get interpolation between these colors - 0.0-1.0 colors
        With ColorInterpolate
            ' Alpha 0 returns A and 1 returns B; other values extrapolate and are not clamped.
            .R = A.R + (Alpha * (B.R - A.R))
            .G = A.G + (Alpha * (B.G - A.G))
            .B = A.B + (Alpha * (B.B - A.B))
        End With
    End Function

    Public Function ColorInvert(ByVal A As ColorRGB) As ColorRGB
        ' get the inverse RGB tuple for three variables
        With ColorInvert
            .R = 255 - A.R
            .G = 255 - A.G
            .B = 255 - A.B
        End With
    End Function

    Public Function ColorUnion(ByVal A As ColorRGB, ByVal B As ColorRGB) As ColorRGB
        ' return a light color union
        ColorUnion = A

        ' Channels are taken independently, so the result may match neither input: (255,0,0) and
        ' (0,0,255) give (255,0,255).
        If (B.R > ColorUnion.R) Then
            ColorUnion.R = B.R
        End If
        If (B.G > ColorUnion.G) Then
            ColorUnion.G = B.G
        End If
        If (B.B > ColorUnion.B) Then
            ColorUnion.B = B.B
        End If
    End Function

    Public Function ColorIntersection(ByVal A As ColorRGB, ByVal B As ColorRGB) As ColorRGB
        ' return a dark color union
        ColorIntersection = A

        ' Per-channel minimum: (255,0,0) and (0,0,255) give (0,0,0).
        If (B.R < ColorIntersection.R) Then
            ColorIntersection.R = B.R
        End If
        If (B.G < ColorIntersection.G) Then
            ColorIntersection.G = B.G
        End If
        If (B.B < ColorIntersection.B) Then
            ColorIntersection.B = B.B
        End If
    End Function

    Public Function ColorCompare(ByVal A As ColorRGB, ByVal B As ColorRGB) As Boolean
        ' compare two colors and return True if the same color
        If (A.R = B.R) And (A.G = B.G) And (A.B = B.B) Then
            ' Any difference falls through to the default return of False.
            Return True
        End If
    End Function

#End Region

#Region "Conversion"
    Public Function ColorHexToLong(ByVal A As String) As Long
        ' return a color long from a color hex
        ColorHexToLong = Information.RGB((CLng(A) And &HFF0000) / 65536, (CLng(A) And &HFF00&) / 256, CLng(A) And &HFF&)
    End Function

    Public Function ColorAlphaFromColorHex(ByVal A As String) As Single
        ' return an alpha 0-1 from a color hex
        ' first make sure it is a verifiable hex color
        If (A.Substring(0, 1) = "#") Then
            ' remove first byte to reveal true hex value
            A = A.Substring(1)
        End If
        ' For AARRGGBB only the alpha byte is kept: "#80FF0000" gives &H80 = 128, and 128 / 255 is
        ' about 0.502. RRGGBB has no alpha byte and is opaque, giving 1.
        If A.Length = 8 Then
            ' there are 4 channels in this color, remove the RGB bits
            A = A.Substring(0, 2)
        ElseIf A.Length = 6 Then
            A = "FF"
        End If

        If (A.Substring(0, 2).ToUpper() <> "&H") Then
            ' add op code to string
            A = "&H" + A
        End If
        ColorAlphaFromColorHex = CSng(A) / 255
    End Function

    Public Function ColorLongToHex(ByVal A As Long) As String
        ' return a hex color from a color long
        ColorLongToHex = Hex(A)
    End Function

    Public Function ColorHexToRGB(ByVal A As String) As ColorRGB
        ' return an RGB value from a hex string
        ' first make sure it is a verifiable hex color
        If (A.Substring(0, 1) = "#") Then
            ' remove first byte to reveal true hex value
            A = A.Substring(1)
        End If
        ' ARGB input drops its leading alpha byte so only RRGGBB is unpacked: "#FF8000" gives
        ' R=255, G=128, B=0.
        If (A.Length = 8) Then
            ' this is ARGB hex
            A = A.Substring(2)
        End If
        ' The "&H" prefix makes CSng parse the text as hex rather than decimal.
        If (A.Substring(0, 2).ToUpper() <> "&H") Then
            ' add op code to string
            A = "&H" + A
        End If
        With ColorHexToRGB
            .B = CLng(CSng(A)) And &HFF&
            .G = (CLng(CSng(A)) And &HFF00&) / 256
            .R = (CLng(CSng(A)) And &HFF0000) / 65536
        End With
    End Function

    Public Function ColorLongToRGB(ByVal A As Long) As ColorRGB
        ' convert a long color to RGB
        With ColorLongToRGB
            ' Reads the long as RGB() packs it in ColorRGBToLong and ColorHexToLong, BBGGRR, with
            ' red in the low byte and blue in bits 16-23.
            .R = A And &HFF&
            .G = (A And &HFF00&) / 256
            .B = (A And &HFF0000) / 65536
        End With
    End Function

    Public Function DrawingColorToRGB(ByVal A As System.Drawing.Color) As ColorRGB
        ' convert a drawing.color to RGB
        Return ColorInput(A.R, A.G, A.B)
    End Function

    Public Function ColorRGBToHex(ByVal A As ColorRGB) As String
        ' return the equivalent hex value
        ColorRGBToHex = Hex(Information.RGB(A.R, A.G, A.B))
    End Function

    Public Function ColorRGBToLong(ByVal A As ColorRGB) As Long
        ' returns the color as a long
        ColorRGBToLong = Information.RGB(A.R, A.G, A.B)
    End Function

    Public Function ColorRGBToDrawingColor(ByVal A As ColorRGB) As System.Drawing.Color
        ' convert RGB to a Drawing Color value
        Return System.Drawing.Color.FromArgb(255, A.R, A.G, A.B)
    End Function

    Public Function ColorPrint(ByVal A As ColorRGB) As String
        ' return color as a string of numbers
        ColorPrint = "R: " & A.R & ", G: " & A.G & ", B: " & A.B
    End Function

    Public Function ColorPrint(ByVal A As System.Drawing.Color) As String
        ' return color as a string of numbers
        ColorPrint = "R: " & A.R & ", G: " & A.G & ", B: " & A.B
    End Function

    Public Function ColorTestColorCloser(ByVal Color1 As ColorRGB, ByVal CurrNearCol As ColorRGB, ByVal CompColor As ColorRGB) As Boolean
        ' Distance between two colors equals:
        ' sqrt( (r1 - r2)2 + (g1 - g2)2 + (b1 - b2)2 )

        ' If distance to Color1 < distance to Color2
        ' then Color1 is "closer" to ColorSwatch and set acceptable output to True.
        ' Otherwise, it's not.

        Dim DistanceToColor1 As Double
        Dim DistanceToCurrent As Double

        DistanceToCurrent = ((CurrNearCol.R - CompColor.R) ^ 2) + ((CurrNearCol.G - CompColor.G) ^ 2) + ((CurrNearCol.B - CompColor.B) ^ 2)
        DistanceToColor1 = ((Color1.R - CompColor.R) ^ 2) + ((Color1.G - CompColor.G) ^ 2) + ((Color1.B - CompColor.B) ^ 2)

        ' Squared distances are compared because the square root keeps the order. A tie returns
        ' True.
        If (DistanceToColor1 <= DistanceToCurrent) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Text Color"
    Public Function BlackText(ByVal c As RentaZa.Media.ColorRGB) As Boolean
        ' returns True if black text
        Dim lum As Double = ColorLuminosity(c)
        ' Threshold is on the 0..1 luminosity scale, so grey 128 (about 0.216) gets False.
        Return lum > 0.5
    End Function

    Public Function DetermineTextColor(ByVal c As ColorRGB) As ColorRGB

        ' Only green is tested, so pure red (255,0,0) gets light text and pure green (0,255,0)
        ' dark text.
        If c.G > 102 Then
            Return DarkColor()
        Else
            Return LightColor()
        End If
    End Function

    Public Function LightColor() As ColorRGB
        ' Returns light text using the D7 officemix dialog as the basis
        ' #FEFEFE
        With LightColor
            .R = 254
            .G = 254
            .B = 254
        End With
    End Function

    Public Function DarkColor() As ColorRGB
        ' As above
        With DarkColor
            .R = 1
            .G = 1
            .B = 1
        End With
    End Function
#End Region

#Region "Color Complement"

    Public Function ColorLuminosity(ByVal C As ColorRGB) As Single

        Dim blue As Double
        Dim green As Double

        ' Convert reg value, green value, and blue value, 
        ' also converted to values between 0.00 and 1.00 (by dividing by 255):
        Dim red As Double = C.R / 255
        green = C.G / 255
        blue = C.B / 255

        ' Separate values into lighter and darker values
        ' (For the denominator of 1.055, I tested the difference
        '  between 1.055 and 1.099 and found an absolutely
        '  almost  negligable difference between the two ratios...
        '  so I went with the smaller denominator.)

        Dim lighter1 As Double = IIf(red <= 0.03928, red / 12.92, _
                                  ((red + 0.055) / 1.055) ^ 2.4)

        Dim lighter2 As Double = IIf(green <= 0.03928, green / 12.92, _
                                 ((green + 0.055) / 1.055) ^ 2.4)

        Dim lighter3 As Double = IIf(blue <= 0.03928, blue / 12.92, _
                                 ((blue + 0.055) / 1.055) ^ 2.4)

        ' Apply weighted values based on the human eye's sensitivity 
        ' to certain light.
        ColorLuminosity = 0.2126 * lighter1 + 0.7152 * lighter2 + 0.0722 * lighter3
    End Function

    Public Function ColorComplement(ByVal C As ColorRGB) As ColorRGB
        ' Converts to HSV then extracts hue, adds/subtracts 180,
        ' then puts the end value back in as the hue
        Dim NewH As Double = IIf(ColorHue(C) >= 180, _
                              ColorHue(C) - 180, _
                              ColorHue(C) + 180)

        Dim NewS As Double
        Dim NewV As Double

        NewV = ColorValue(C) * (ColorHSVSaturation(C) / 100 - 1) + 100
        NewS = ColorValue(C) * ColorHSVSaturation(C) / NewV

        ColorComplement = ColorFromHSV(NewH, NewS, NewV)
    End Function

    ' HUE
    Public Function ColorHue(ByVal C As ColorRGB) As Double
        ' checks relationship between max and min colors in this c

        Const MaxHue As Single = 255.0F
        Dim red As Double = C.R / MaxHue
        Dim green As Double = C.G / MaxHue
        Dim blue As Double = C.B / MaxHue

        Dim max As Double = ColorMax(C) / MaxHue
        Dim min As Double = ColorMin(C) / MaxHue
        Dim C60 As Double = max - min

        Dim hue As Double

        ' Greys have no hue and return 0, which also avoids dividing by a zero C60.
        If (max = min) Then
            hue = 0.0
        ElseIf (red = max) Then
            ' VB Mod keeps the sign, so a negative sector survives here and is fixed by the +360
            ' below: R=255, G=0, B=255 gives -1, then -60, then 300.
            hue = ((green - blue) / C60) Mod 6.0
        ElseIf (green = max) Then
            hue = (blue - red) / C60 + 2.0
        Else
            hue = (red - green) / C60 + 4.0
        End If

        hue *= 60.0
        If (hue < 0.0) Then hue += 360.0

        ' Rounding can return 360 as well as 0: R=255, G=0, B=1 gives 359.76, which rounds to 360.
        Return System.Math.Round(hue, 0)
    End Function

    ' SATURATION
    Public Function ColorHSVSaturation(ByVal C As ColorRGB) As Double
        ' return satuation for a c
        Dim Ch As Double
        ' find the delta c
        Dim max As Double = ColorMax(C) / CSng(255)
        Dim min As Double = ColorMin(C) / CSng(255)
        Ch = max - min

        Dim s As Double
        ' Black has no saturation and returns 0, which also avoids dividing by zero. The result is
        ' a percentage: (255,128,0) gives 100.
        If (max = 0.0) Then
            s = 0.0
        Else
            s = Ch / max
        End If

        s *= CSng(100)

        Return System.Math.Round(s, 1)
    End Function
    Public Function ColorHSLSaturation(ByVal C As ColorRGB) As Double
        ' return satuation for a c
        Dim Bigger As Double
        Dim Littler As Double
        Dim l As Double
        Dim d As Double
        Dim s As Double

        Bigger = ColorMax(C) / CSng(255)
        Littler = ColorMin(C) / CSng(255)

        l = (Bigger + Littler) / 2
        d = Bigger - Littler

        If d = 0 Then
            s = 0
        Else
            ' When d is not 0, lightness lies strictly between 0 and 1, so the denominator is
            ' never 0. (255,0,0) gives l=0.5 and s=100.
            s = d / (1 - System.Math.Abs(2 * l - 1))
        End If
        s = s * 100
        Return System.Math.Round(s, 1)
    End Function

    ' LIGHTNESS
    Public Function ColorLightness(ByVal C As ColorRGB) As Double

        ' Percentage with one decimal: (255,0,0) gives 50.0.
        Dim L As Double = ((ColorMin(C) / CSng(255)) + (ColorMax(C) / CSng(255))) / CSng(2) * CSng(100)
        Return System.Math.Round(L, 1)

    End Function

    ' VALUE
    Public Function ColorValue(ByVal C As ColorRGB) As Double
        ' return value
        Dim V As Double = ColorMax(C) / 255 * 100
        Return System.Math.Round(V, 1)

    End Function

    ' MAX
    Public Function ColorMax(ByVal C As RentaZa.Media.ColorRGB) As Integer
        ' returns the highest color
        Return System.Math.Max(System.Math.Max(C.R, C.G), C.B)
    End Function

    ' MIN
    Public Function ColorMin(ByVal C As RentaZa.Media.ColorRGB) As Integer
        ' returns the lowest color
        Return System.Math.Min(System.Math.Min(C.R, C.G), C.B)
    End Function

    ' DELTA
    Public Function ColorDelta(ByVal C As ColorRGB) As Integer

        ' Ranges 0..255 when the channels are in 0..255.
        Return ColorMax(C) - ColorMin(C)
    End Function

#End Region

#Region "Color Moods"

    ' FROM HSV
    Public Function ColorFromHSV(ByVal h As Double, ByVal s As Double, ByVal v As Double) As ColorRGB
        'reads hue, then saturation, then value to create a color standard code
        Dim hx As Double
        Dim f As Double
        Dim ss As Double
        Dim vv As Double
        Dim pp As Double
        Dim qq As Double
        Dim tt As Double

        Dim r As Double
        Dim g As Double
        Dim b As Double

        ' all numbers need to be verified to be certain values
        Dim hh As Double
        ' hue between 0 & 360
        hh = (If(h >= 360, 359.99, If(h < 0, 0, h)))
        ' saturation & value between 0 & 100
        ss = (If(s > 100, 100, If(s < 0, 0, s)))
        vv = (If(v > 100, 100, If(v < 0, 0, v)))

        ' then we need to convert these values to percents for ease of use
        ss /= 100
        vv /= 100

        ' this is where the math takes place
        pp = vv * ss
        hx = hh / 60
        tt = pp * (1 - System.Math.Abs(hx Mod 2 - 1))
        qq = vv - pp
        r = 0
        g = 0
        b = 0
        ' hx = 0 falls through to the Else branch, where tt is 0 and so matches the first sector.
        ' Example: h=120, s=100, v=100 gives pp=1, tt=0, so (0,255,0).
        If (hx > 0 And hx < 1) Then
            r = pp : g = tt
        ElseIf (hx >= 1 And hx < 2) Then
            r = tt : g = pp
        ElseIf (hx >= 2 And hx < 3) Then
            g = pp : b = tt
        ElseIf (hx >= 3 And hx < 4) Then
            g = tt : b = pp
        ElseIf (hx >= 4 And hx < 5) Then
            r = tt : b = pp
        Else
            r = pp : b = tt
        End If

        ' boost with the q component
        r += qq
        g += qq
        b += qq

        'convert final values to color values
        With ColorFromHSV
            .R = CInt(r * 255)
            .G = CInt(g * 255)
            .B = CInt(b * 255)
        End With
    End Function

    ' GET COMPONENTS FROM Color STRING
    Public Function ColorStringToRGB(ByVal Col As String) As ColorRGB
        ' Converts a strings to three integers to return a color object
        Dim RGBValues = Split(Col, ",")
        ' Expects four comma-separated "name=value" parts as in "Color [A=255, R=10, G=20, B=30]".
        ' The first part is skipped, and fewer than four parts throws IndexOutOfRangeException.
        Dim LastNum = Split(RGBValues(3), "=")
        Dim GreenNum = Split(RGBValues(2), "=")
        Dim RedNum = Split(RGBValues(1), "=")

        Dim BlueText = LastNum(1)
        Dim GreenText = GreenNum(1)
        Dim RedText = RedNum(1)
        ' Drops the last character of the blue part, the closing "]" in the form above.
        Dim BlueTextTrimmed = Left(BlueText, BlueText.length() - 1)

        With ColorStringToRGB
            .R = RedText
            .G = GreenText
            .B = BlueTextTrimmed
        End With
    End Function
#End Region

#Region "Verify Color"

    ' COLOR
    Public Function VerifyColor(ByVal C As Integer) As Byte
        ' Returns corrrect range for amount
        VerifyColor = System.Math.Max(0, System.Math.Min(255, C))
    End Function

    ' SHADOW
    Public Function VerifyShadow(ByVal S As Integer) As Byte
        ' Returns correct shadow for range
        VerifyShadow = System.Math.Max(0, System.Math.Min(100, S))
    End Function

    ' ALPHA
    Public Function VerifyAlpha(ByVal A As Integer) As Byte
        ' Returns correct alpha value
        VerifyAlpha = System.Math.Max(10, System.Math.Min(255, A))
    End Function


#End Region

End Module
#Region "MOODS"

#Region "HSB"

'' HSB STRUCTURE - Hue, saturation, brightness
'' a tertiary color has a hue which offsets the hue by 60 degrees, between two primary colors.
'' complementary colors have slightly higher brightness than shadows, at higher intensities.
'' brightness = the amount of light given off by an object.
Public Structure HSB
    Public hue As Integer
    Public sat As Integer
    Public bri As Integer

    Public Sub New(ByVal h As Integer, ByVal s As Integer, ByVal b As Integer)
        hue = h
        sat = s
        bri = b
    End Sub
End Structure

#End Region
#End Region

#Region "HSL"
Public Structure HSL
    ' hue as a value in the range 0.0f - 360.0f(0degrees to 360degrees color wheels)
    Private _Hue As Double
    ' saturation as a value in the range 0.0f - 1.0f
    Private _Saturation As Double
    ' lightness as a value in the range 0.0f - 1.0f
    Private _Lightness As Double
    ' underlying Drawing.Color
    Private _Color As Color

    ' hue as a value in the range 0.0f - 360.0f(0degrees to 360degrees color wheels)
    Public Property Hue() As Double
        Get
            Return _Hue
        End Get
        Set(ByVal value As Double)
            ' Setters do not recompute Color, and setting Color does not recompute hue, saturation
            ' or lightness.
            _Hue = value
        End Set
    End Property
    ' saturation as a value in the range 0.0f - 1.0f
    Public Property Saturation() As Double
        Get
            Return _Saturation
        End Get
        Set(ByVal value As Double)
            _Saturation = value
        End Set
    End Property
    ' lightness as a value in the range 0.0f - 1.0f
    Public Property Lightness() As Double
        Get
            Return _Lightness
        End Get
        Set(ByVal value As Double)
            _Lightness = value
        End Set
    End Property
    ' underlying Drawing.Color
    Public Property Color() As Color
        Get
            Return _Color
        End Get
        Set(ByVal value As Color)
            _Color = value
        End Set
    End Property

    ' hue and saturd in the range[0,255] and luminosity in [0,255]
    Public Sub New(ByVal hue As Byte, ByVal saturation As Byte, ByVal lightness As Byte)
        ' Maps 0..255 to 0..360 degrees and 0..1: a hue of 128 gives about 180.7.
        Me.New(360 * CInt(hue) / 255, saturation / 255, lightness / 255)
    End Sub

    ' hue as a value in the range 0.0f - 360.0f(0degrees to 360degrees color wheels)
    ' saturation as a value in the range 0.0f - 1.0f
    ' luminosity as a value in the range 0.0f - 1.0f
    Public Sub New(ByVal hue As Double, ByVal saturation As Double, ByVal lightness As Double)
        _Hue = hue
        _Saturation = saturation
        _Lightness = lightness

        ' C is the chroma, X the second-largest component, and m the offset added to all three
        ' channels. Hue 0, saturation 1, lightness 0.5 gives (255,0,0).
        Dim C As Double = (1 - System.Math.Abs(2 * lightness - 1)) * saturation
        Dim X As Double = C * (1 - System.Math.Abs(hue / 60 Mod 2 - 1))
        Dim r1 As Double, g1 As Double, b1 As Double
        ' range checking of r,g,b?
        r1 = 0
        g1 = 0
        b1 = 0
        If hue < 60 Then
            r1 = C
            g1 = X
        ElseIf hue < 120 Then
            r1 = X
            g1 = C
        ElseIf hue < 180 Then
            g1 = C
            b1 = X
        ElseIf hue < 240 Then
            g1 = X
            b1 = C
        ElseIf hue < 300 Then
            r1 = X
            b1 = C
        Else
            r1 = C
            b1 = X
        End If
        Dim m As Double = lightness - C / 2

        ' Saturation or lightness outside 0..1 can push a channel past 255, where CByte throws
        ' OverflowException: lightness 2 with saturation 0 gives 510.
        _Color = Color.FromArgb(255, CByte(255 * (r1 + m)), CByte(255 * (g1 + m)), CByte(255 * (b1 + m)))
    End Sub

    Public Sub New(ByVal color As Color)
        Me._Color = color
        Dim red As Double = CDbl(color.R) / 255
        Dim green As Double = CDbl(color.G) / 255
        Dim blue As Double = CDbl(color.B) / 255

        Dim v As Double = System.Math.Max(red, System.Math.Max(green, blue))
        Dim m As Double = System.Math.Min(red, System.Math.Min(green, blue))
        Dim C As Double = v - m

        _Lightness = (v + m) / 2
        ' Greys keep hue and saturation at their default of 0.
        If C <> 0 Then
            If red = v Then
                _Hue = 60 * (green - blue) / C
            ElseIf green = v Then
                _Hue = 120 + 60 * (blue - red) / C
            Else
                _Hue = 240 + 60 * (red - green) / C
            End If
            ' The red branch can be negative, so adding 360 before Mod keeps the hue in 0..360.
            _Hue = (_Hue + 360.0) Mod 360.0

            ' Both branches divide by a nonzero value, since C <> 0 puts lightness strictly
            ' between 0 and 1. (255,128,0) gives hue 30.1 and saturation 1.
            If _Lightness < 0.5 Then
                _Saturation = C / (2 * _Lightness)
            Else
                _Saturation = C / (2 - 2 * _Lightness)
            End If
        End If
    End Sub
End Structure

#End Region

#Region "WarpCore Lists"

Public Class listWarpOperations
    Inherits Dictionary(Of WarpOperations, String)

    Public Sub New()
        ' Dictionary.Add throws ArgumentException on a repeated key, so each operation can appear
        ' only once.
        Add(WarpOperations.opIdentity, "Identity")
        Add(WarpOperations.opFishEye, "Fish Eye")
        Add(WarpOperations.opTwist, "Twist")
        Add(WarpOperations.opWave, "Wave")
        Add(WarpOperations.opSmallTop, "Small Top")
        Add(WarpOperations.opWiggles, "Wiggles")
        Add(WarpOperations.opDoubleWave, "Double Wave")
    End Sub
End Class
#End Region
End Namespace
