''' <summary>
''' Maps a character code to its top-bottom mirrored counterpart; codes without an entry mirror to
''' themselves.
''' </summary>
Public Class VerticalFlips
    Inherits Dictionary(Of Byte, Byte)

    ''' <summary>
    ''' Some entries only go one way: 96 maps to 46 but 46 maps to 39.
    ''' </summary>
    Public Sub New()
        Add(220, 223)
        Add(223, 220)
        Add(209, 207)
        Add(207, 209)
        Add(210, 208)
        Add(208, 210)
        Add(202, 203)
        Add(203, 202)
        Add(193, 194)
        Add(194, 193)
        Add(192, 218)
        Add(218, 192)
        Add(191, 217)
        Add(217, 191)
        Add(213, 212)
        Add(212, 213)
        Add(214, 211)
        Add(211, 214)
        Add(201, 200)
        Add(200, 201)
        Add(187, 188)
        Add(188, 187)
        Add(183, 189)
        Add(189, 183)
        Add(184, 190)
        Add(190, 184)
        Add(96, 46)
        Add(253, 111)
        Add(94, 46)
        Add(95, 34)
        Add(47, 92)
        Add(92, 47)
        Add(46, 39)
        Add(39, 46)
        Add(44, 39)
        Add(34, 44)
        Add(80, 98)
        Add(98, 80)
        Add(52, 100)
        Add(89, 100)
        Add(100, 89)
        Add(111, 43)
        Add(110, 43)
        Add(42, 44)
        Add(43, 111)
    End Sub

    ''' <summary>
    ''' Lookup never fails: codes missing from the table come back unchanged.
    ''' </summary>
    Public Function Flip(ByVal b As Byte) As Byte
        If Me.ContainsKey(b) Then Return Me.Item(b)
        Return b
    End Function
End Class
