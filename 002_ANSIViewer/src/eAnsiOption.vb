''' <summary>
''' Options for ANSI export; None, the zero value, is toANS's default.
''' </summary>
Public Enum eANSIOption
    None
    Home
    Clear
End Enum
