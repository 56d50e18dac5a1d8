''' <summary>
''' DOS80x25 is implicitly 0, so it is the default.
''' </summary>
Public Enum eDosFont
    DOS80x25
    DOS80x50
    ' The settings' default display mode: the ANSI code-page font.
    ANSI
End Enum
