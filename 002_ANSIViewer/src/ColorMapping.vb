''' <summary>One colour replacement of a font re-map: the fore- or background colour FromColor becomes ToColor.</summary>
Public Class ColorMapping
    Public Property ColorType As MainModule.eColorType = MainModule.eColorType.ForeColor
    Public Property FromColor As Byte
    Public Property ToColor As Byte

    Public Sub New()
    End Sub

    Public Sub New(ByVal t As MainModule.eColorType, ByVal fc As Byte, ByVal tc As Byte)
        ColorType = t
        FromColor = fc
        ToColor = tc
    End Sub
End Class
