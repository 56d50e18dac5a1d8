''' <summary>
''' One colour remapping: the foreground or background colour FromColor becomes ToColor.
''' ColorMapping implements it.
''' </summary>
Public Interface IColorMapping

    Property ColorType As Integer
    Property FromColor As Byte
    Property ToColor As Byte

End Interface
