''' <summary>
''' File kinds in bands: text-art formats from 100 in steps of 5, fonts in the 200s, images 300s,
''' media 400s, then modules, Shockwave, HTML and XML, and the 900s for known-unsupported or
''' unknown. The at… names are aliases, so atText, atASCII and atNFO all equal TEXT, 135.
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
    ' The 16colors browser's names for the kinds FileExtensions gives.
    atAnsi = ANSI
    atCIA = ANSI
    atADF = ARTWORX
    atAVatar = AVATAR
    atBIN = BINARY
    atIDF = ICEDRAW
    atPCB = PCBOARD
    atText = TEXT
    atASCII = TEXT
    atNFO = TEXT
    atTND = TUNDRADRAW
    atXBin = XBINARY
    atGraphic = CLASSICIMG
    atLBM = CLASSICIMG
    atGIF = IMAGE
    atAudio = AUDIOMEDIA
    atMusic = AUDIOMEDIA
    atModule = BASSMOD
    atArchive = KNOWN_UNSUP
    atZip = KNOWN_UNSUP
    atPet = KNOWN_UNSUP
    atPetII = KNOWN_UNSUP
    atOPX = KNOWN_UNSUP
    atTreasure = KNOWN_UNSUP
End Enum
