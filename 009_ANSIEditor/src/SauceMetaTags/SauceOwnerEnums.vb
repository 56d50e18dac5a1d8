' SAUCE FileType codes, one enum per data type; without explicit values each enum counts from 0 in
' declaration order.
Namespace SauceMetaTags
Public Enum CharacterFileTypes
    'Character
    ASCII
    ANSI
    ANSIMation
    RIP
    PcBoard
    AVATAR
    HTML
    SOURCE
End Enum

Public Enum GraphicsFileType
    'Graphics
    GIF
    PCX
    LBM
    ''' <summary>
    ''' IFF repeats LBM's value 2, and TGA follows the last explicit value, becoming 3.
    ''' </summary>
    IFF = LBM
    TGA
    FLI
    FLC
    BMP
    GL
    DL
    WPG
    PNG
    JPG
    MPG
    AVI
End Enum

Public Enum VectorFileTypes
    'Vector
    DXF
    DWG
    WPG
    _3DS
End Enum

Public Enum SoundFileTypes
    'Sound
    [MOD]
    [_669]
    [STM]
    [S3M]
    [MTM]
    [FAR]
    [ULT]
    [AMF]
    [DMF]
    [OKT]
    [ROL]
    [CMF]
    [MIDI]
    [SADT]
    [VOC]
    [WAV]
    [SMP8]
    [SMP8S]
    [SMP16]
    [SMP16S]
    [PATCH8]
    [PATCH16]
    [XM]
    [HSC]
    [IT]
End Enum

Public Enum ArchiveFileTypes
    'Archive
    [ZIP]
    [ARJ]
    [LZH]
    [ARC]
    [TAR]
    [ZOO]
    [RAR]
    [UC2]
    [PAK]
    [SQZ]
End Enum

End Namespace
