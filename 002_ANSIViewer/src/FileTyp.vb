''' <summary>
''' File categories the viewer distinguishes; Unsuported is the zero value, the one an unset field
''' holds.
''' </summary>
Public Enum FileTyp
    Unsuported
    Bitmap
    AnsiAscii
    BassMusic
    OldBitmap
    TheDrawFont
    ATEFont
    Audio
    Video
    XBIN
End Enum
