''' <summary>
''' Two text modes, DOS80x25 at 0 and DOS80x50 at 1.
''' </summary>
Public Enum eDosFont
    DOS80x25
    DOS80x50
End Enum
