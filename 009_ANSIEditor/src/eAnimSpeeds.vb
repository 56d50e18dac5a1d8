''' <summary>
''' Values run from 0 to 7 without gaps, so they can index an ordered list.
''' </summary>
Public Enum eAnimSpeeds
    s300_BPS = 0
    s1__200_BPS = 1
    s2__400_BPS = 2
    s9__600_BPS = 3
    s14___4K_BPS = 4
    s28___8K_BPS = 5
    s38___4K_BPS = 6
    s54___6K_BPS = 7
    ' The settings' default: the fastest speed.
    Fast = s54___6K_BPS
End Enum
