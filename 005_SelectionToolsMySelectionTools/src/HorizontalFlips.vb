''' <summary>
''' Lookup table, filled in the constructor, that maps a character byte to the byte FlipHArea writes
''' when mirroring a selection left to right. Flip returns the stored counterpart when the byte is a
''' key. Otherwise it hands the byte back unchanged, so unmapped characters keep their glyph through
''' a flip. Because the class inherits Dictionary, adding a key twice in the constructor would throw
''' ArgumentException on construction.
''' </summary>
Public Class HorizontalFlips
    Inherits Dictionary(Of Byte, Byte)

    Public Sub New()
        Add(221, 222)
        Add(222, 221)
        Add(174, 175)
        Add(175, 174)
        Add(242, 243)
        Add(243, 242)
        Add(195, 180)
        Add(198, 181)
        Add(199, 182)
        Add(204, 185)
        Add(180, 195)
        Add(181, 198)
        Add(182, 199)
        Add(185, 204)
        Add(169, 170)
        Add(170, 169)
        Add(218, 191)
        Add(191, 218)
        Add(192, 217)
        Add(217, 192)
        Add(201, 187)
        Add(187, 201)
        Add(200, 188)
        Add(188, 200)
        Add(213, 184)
        Add(184, 213)
        Add(214, 183)
        Add(183, 214)
        Add(189, 211)
        Add(211, 189)
        Add(190, 212)
        Add(212, 190)
        Add(98, 100)
        Add(100, 98)
        Add(112, 113)
        Add(113, 112)
        Add(96, 39)
        Add(39, 96)
        Add(40, 41)
        Add(41, 40)
        Add(123, 125)
        Add(125, 123)
        Add(91, 93)
        Add(93, 91)
        Add(60, 62)
        Add(62, 60)
        Add(92, 47)
        Add(47, 92)
        Add(80, 89)
        Add(52, 80)
        Add(89, 80)
        Add(111, 110)
        Add(110, 111)
        Add(70, 52)
    End Sub

    Public Function Flip(ByVal b As Byte) As Byte
        If Me.ContainsKey(b) Then Return Me.Item(b)
        Return b
    End Function
End Class
