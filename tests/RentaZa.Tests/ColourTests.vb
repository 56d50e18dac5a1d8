Imports RentaZa.Media

Public Class ColourTests
    <Fact>
    Public Sub ColorRoutines_WorkOnColorRGBFromTheRGBStructure()
        ' An RGB can be assigned to a ColorRGB, and ColorRoutines works on that form.
        Dim c As ColorRGB = New RGB(10, 20, 30)
        Dim inv As ColorRGB = ColorRoutines.ColorInvert(c)
        ' Each channel is inverted as 255 minus itself: 10, 20, 30 become 245, 235, 225.
        Assert.Equal({245, 235, 225}, {inv.R, inv.G, inv.B})
        ' "#FF8000" is read in the order red, green, blue, and the result converts back to RGB.
        Dim back As RGB = CType(ColorRoutines.ColorHexToRGB("#FF8000"), RGB)
        Assert.Equal(New RGB(255, 128, 0).ARGB, back.ARGB)
        ' Without an alpha byte the colour is opaque.
        Assert.Equal(1.0F, ColorRoutines.ColorAlphaFromColorHex("#FF8000"))
        ' VB's RGB() packs blue highest, so the hex text reads BBGGRR.
        Assert.Equal("80FF", ColorRoutines.ColorRGBToHex(ColorRoutines.ColorInput(255, 128, 0)))
        ' Sums are not clamped; subtracting a value is.
        Assert.Equal(300, ColorRoutines.ColorAdd(ColorRoutines.ColorMonochrome(150), ColorRoutines.ColorMonochrome(150)).R)
        ' Red at 10 minus 50 stops at 0.
        Assert.Equal(0, ColorRoutines.ColorSubtract(c, 50).R)
    End Sub

    <Fact>
    Public Sub ColorLongToRGB_ReadsTheLongsOfColorRGBToLongAndColorHexToLong()
        Dim c As ColorRGB = ColorRoutines.ColorLongToRGB(ColorRoutines.ColorRGBToLong(ColorRoutines.ColorInput(255, 128, 0)))
        ' Both Longs decode to the same components, so ColorHexToLong reads "&HFF8000" with its
        ' first pair as red, just as ColorHexToRGB does after "#".
        Assert.Equal({255, 128, 0}, {c.R, c.G, c.B})
        c = ColorRoutines.ColorLongToRGB(ColorRoutines.ColorHexToLong("&HFF8000"))
        Assert.Equal({255, 128, 0}, {c.R, c.G, c.B})
    End Sub

    <Fact>
    Public Sub RGB_ColourModelsAndHelpers()
        Dim red As New RGB(255, 0, 0)
        Assert.Equal(0.0, red.Hue)
        ' Lightness is on a 0 to 100 scale here: pure red gives 50.
        Assert.Equal(50.0, red.Lightness, 3)
        ' Hue is in degrees, and saturation and value run to 100, so 120, 100, 100 is pure green.
        Dim hsv As RGB = RGB.FromHSV(120, 100, 100)
        Assert.Equal(New RGB(0, 255, 0).ARGB, hsv.ARGB)
        ' Differences of 3 and 2 stay inside a tolerance of 5; a difference of 10 in red does not.
        Assert.True(RGB.Similar(New RGB(100, 100, 100), New RGB(103, 98, 100), 5))
        Assert.False(RGB.Similar(New RGB(100, 100, 100), New RGB(110, 100, 100), 5))
        ' Halfway from 0 to 254 is 127 in each channel.
        Assert.Equal(New RGB(127, 127, 127).ARGB, RGB.Interpolate(New RGB(0, 0, 0), New RGB(254, 254, 254), 0.5).ARGB)
    End Sub

    <Fact>
    Public Sub Comparers_OrderColoursOneWay()
        Dim red As New RGB(255, 0, 0), green As New RGB(0, 255, 0)
        ' Red sorts after green, so Compare gives 1 one way round and -1 the other.
        Assert.Equal({1, -1}, {red.Compare(red, green), red.Compare(green, red)})
        Dim l As New List(Of RGB) From {New RGB(9, 9, 9), New RGB(200, 0, 0), New RGB(0, 0, 0), New RGB(0, 0, 90), New RGB(50, 50, 50)}
        l.Sort(New RGB.RGBCompararByAvgAsc())
        ' Sorting by average puts the colours in the same order as their sums, since each average
        ' is its sum over three.
        Assert.Equal({0, 27, 90, 150, 200}, l.Select(Function(c) c.R + c.G + c.B))
    End Sub

    <Fact>
    Public Sub RGBA_ReadsBackTheValueItGives()
        Dim back As New RGB(0, 0, 0)
        back.RGBA = New RGB(255, 128, 0).RGBA
        Assert.Equal({255, 128, 0}, {back.R, back.G, back.B})
    End Sub

    <Fact>
    Public Sub Complement_TurnsTheHueHalfWayRound()
        Dim c As ColorRGB = ColorRoutines.ColorComplement(ColorRoutines.ColorInput(255, 128, 0))
        ' Complementing orange, hue about 30°, gives a hue about 210° with the same saturation and
        ' lightness: the largest and smallest channels trade places and green stays 128.
        Assert.Equal({0, 128, 255}, {c.R, c.G, c.B})
        Assert.Equal(New RGB(0, 128, 255).ARGB, RGB.Complement(New RGB(255, 128, 0)).ARGB)
        Assert.Equal(New RGB(0, 128, 255).ARGB, New RGB(255, 128, 0).Complement().ARGB)
    End Sub

    <Fact>
    Public Sub HSL_ConvertsBothWays()
        Dim h As New HSL(Color.FromArgb(0, 0, 255))
        Assert.Equal(240.0, h.Hue, 3)
        ' HSL keeps saturation on a 0 to 1 scale, unlike the 0 to 100 of RGB's Lightness.
        Assert.Equal(1.0, h.Saturation, 3)
        Dim back As New HSL(h.Hue, h.Saturation, h.Lightness)
        ' Built from hue, saturation and lightness, the colour comes back opaque.
        Assert.Equal(Color.FromArgb(255, 0, 0, 255), back.Color)
    End Sub

    <Fact>
    Public Sub Resize_StretchesAndDisposesTheSource()
        Dim src As New Bitmap(4, 2)
        Using g As Graphics = Graphics.FromImage(src)
            g.Clear(Color.Red)
        End Using
        ' Resize returns a new bitmap of the asked size, and the middle pixel of the red source is
        ' still red in it.
        Using big As Bitmap = src.Resize(8, 6)
            Assert.Equal(New Size(8, 6), big.Size)
            Assert.Equal(Color.Red.ToArgb(), big.GetPixel(4, 3).ToArgb())
        End Using
        ' Resize disposes the source bitmap, so reading its Width afterwards throws.
        Assert.Throws(Of ArgumentException)(Function() src.Width)
    End Sub
End Class
