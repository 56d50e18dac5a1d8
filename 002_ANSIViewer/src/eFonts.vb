''' <summary>
''' Values are implicit and follow declaration order, so inserting a member renumbers every later
''' one. Add new fonts at the end.
''' </summary>
Public Enum eFonts
    [Atari_400__800_8x8]
    [Commodore_64_Set1_8x8]
    [Commodore_64_Set2_8x8]
    [MicroKnight_8x16]
    [MicroKnight_Plus_8x16]
    [Mo_s_Owl_8x16]
    [Podnoodle_8x16]
    [Topaz_1200_Plus_8x16]
    [Topaz_500_Plus_8x16]
    [Topaz_1200_8x16]
    [Topaz_500_8x16]

    ''' <summary>
    ''' Code page fonts are not grouped together: sizes added later sit further down, such as
    ''' CP850_8x14 after PC_8x24.
    ''' </summary>
    CP437_8x8
    CP437_8x14
    CP437_8x16
    CP437_8x19

    CP737_8x8
    CP737_8x16

    CP850_8x8
    CP850_8x16

    CP851_8x8
    CP851_8x16

    CP855_8x8
    CP855_8x16

    CP857_8x8
    CP857_8x16

    CP862_8x8 '8 bit binary files are compatible with this font....
    CP862_8x16


    CP866_8x8
    CP866_8x16

    CP869_8x8
    CP869_8x16

    CBM_8x8
    Inverted_8x14
    Mac_8x08
    Macintosh_8x14
    Macintosh_8x16

    PC_8x24

    CP850_8x14
    CP850_8x19
    CP851_8x14
    CP851_8x19

    ''' <summary>
    ''' Some names pad the height as 8x08 and others write 8x8; use the names as they stand.
    ''' </summary>
    CP852_8x08
    CP852_8x14
    CP852_8x16
    CP852_8x19

    CP853_8x08
    CP853_8x14
    CP853_8x16
    CP853_8x19

    CP860_8x08
    CP860_8x14
    CP860_8x16
    CP860_8x19

    CP861_8x08
    CP861_8x14
    CP861_8x16
    CP861_8x19

    CP862_8x14

    CP863_8x08
    CP863_8x14
    CP863_8x16
    CP863_8x19

    CP864_8x8
    CP864_8x14
    CP864_8x16
    CP864_8x19

    CP865_8x08
    CP865_8x14
    CP865_8x16
    CP865_8x19

    CP866_8x14

    CP880_8x08
    CP880_8x14
    CP880_8x16

    CP881_8x08
    CP881_8x14
    CP881_8x16

    CP882_8x08
    CP882_8x14
    CP882_8x16

    CP883_8x08
    CP883_8x14
    CP883_8x16

    CP884_8x08
    CP884_8x14
    CP884_8x16

    CP885_8x08
    CP885_8x14
    CP885_8x16
    '1) CP437     - French, Romanian (Standard DOS)
    '2) CP737     - Greek
    '3) CP850     - West European (Multilingual DOS)
    '4) CP851     - Greek (Prentas DOS)
    '5) CP852     - Central and East European
    '6) CP853     - Maltese, Esperanto
    '7) CP855     - Cyrillic
    '8) CP857     - Turkish
    '--) CP860  - Portuguese
    '--) CP861  - Islandic
    '*) CP862  - Palestine (Lang: Palestine) (for 8 bit binary data files)
    '--) CP863  - Canadian French
    '--) CP864  - Arabic (Lang: Egypt)
    '--) CP865  - Danish Norwegian
    '9) CP866     - Cyrillic (Russian)
    '10) CP869    - Greek


    'Friends Tower is a good example of the Scandinavian fonts...
    'CP880CP.TXT 0x0004 - Cyrillic (Byelorussian, Bulgarian, Russian, Serbian, Ukranian)
    'CP881CP.TXT 0x0005 - European extensions
    'CP882ASC.TXT 0x0001 - Norwegian, Swedish
    'CP883ASC.TXT 0x0002 - Byelorussian, Ukrainian (Cyrillic)
    'CP884ASC.TXT 0x0003 - Estonian
    'CP885ASC.TXT 0x0004 - Nordic (Danish, Finnish, Norwegian, Swedish)

    'CP865DOS.BDF 0x0008 - Nordic (Danish, Finnish, Norwegian, Swedish)
End Enum
