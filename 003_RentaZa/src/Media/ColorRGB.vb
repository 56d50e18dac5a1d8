Namespace Media
''' <summary>
''' Plain 24 bit colour of the ColorRoutines functions. The channels are Integer and not clamped,
''' so sums and differences may leave 0..255 (VerifyColor clamps where a routine asks for it).
''' </summary>
Public Structure ColorRGB
    Public R As Integer
    Public G As Integer
    Public B As Integer
End Structure
End Namespace
