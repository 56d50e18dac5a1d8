''' <summary>
''' Source formats for text-art fonts, numbered 0 through 5.
''' </summary>
Public Enum eFontFileTypes
    TheDraw = 0
    Figlet = 1
    FigletZipped = 2
    AnsiFont = 3
    TDFX = 4
    ATEFont = 5
End Enum
