''' <summary>
''' Serializable font kinds; FT_ANSIFONT aliases AnsiFont, so both equal 1.
''' </summary>
<Serializable()> _
Public Enum eAnsiFontTypes
    AnsiFont = 1
    AsciiFont = 2
    FT_ANSIFONT = AnsiFont
    FT_ANSIIMAGE = 3
End Enum
