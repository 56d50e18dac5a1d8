''' <summary>
''' Font file formats with explicit codes 0 to 5, TheDraw first.
''' </summary>
Public Enum eFontFileTypes
    TheDraw = 0
    Figlet = 1
    FigletZipped = 2
    AnsiFont = 3
    TDFX = 4
    ATEFont = 5
End Enum
