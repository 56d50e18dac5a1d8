''' <summary>
''' No values are given, so Auto is 0 and is the default.
''' </summary>
Public Enum eVideoSize
    Auto
    Fill
    ' Standard definition (480 lines).
    SD
End Enum
