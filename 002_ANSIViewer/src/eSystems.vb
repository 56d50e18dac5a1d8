''' <summary>
''' Source platforms, from PC_DOS at zero through Apple2 at 9.
''' </summary>
Public Enum eSystems
    PC_DOS
    Commodore_Amiga
    Commodore_C64
    Macintosh
    CBM
    Atari_8Bit
    Atari_ST
    ZX_Spectrum
    Amstrad_CPC
    Apple2

End Enum
