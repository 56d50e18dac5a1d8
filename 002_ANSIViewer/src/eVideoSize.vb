''' <summary>
''' Video sizing modes: Auto, the zero default, and Fill.
''' </summary>
Public Enum eVideoSize
    Auto
    Fill
End Enum
