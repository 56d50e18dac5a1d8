''' <summary>
''' Values step by five inside blocks of hundreds, so a member can be inserted without renumbering
''' the others.
''' </summary>
Public Enum eFileTypes
    ANSI = 100
    ANSIANIM = 105
    ARTWORX = 110
    AVATAR = 115
    BINARY = 120
    ICEDRAW = 125
    PCBOARD = 130
    TEXT = 135
    TUNDRADRAW = 140
    WILDCAT2 = 145
    WILDCAT3 = 150
    XBINARY = 155
    THEDRAWFNT = 200
    ATEFONT = 210
    CLASSICIMG = 300
    IMAGE = 310
    AUDIOMEDIA = 400
    VIDEOMEDIA = 410
    BASSMOD = 500
    SHOCKWAVE = 600
    HTML = 700
    XML = 710
    KNOWN_UNSUP = 900
    UNKNOWN = 910
End Enum
