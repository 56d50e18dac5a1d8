''' <summary>
''' Numbering starts at 1, so the default of 0 names no export type.
''' </summary>
Public Enum eExportTypes
    [Image] = 1
    [Unicode] = 2
    [HTML] = 3
    [AVI] = 4
    [AnimatedGIF] = 5
End Enum
