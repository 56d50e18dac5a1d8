''' <summary>
''' Values are indexes 0 to 7 in speed order, not the bit rates themselves.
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
    '1200-BPS	1.760 sec/char	  2
    '2400-BPS	0.880 sec/char	 40
    '9600-BPS	0.220 sec/char	100
    '14.4K-BPS	0.146 sec/char	150
    '28.8K-BPS  0.073 sec/char	250
    '38.4K-BPS	0.055 sec/char	300
    '57.6K-BPS	0.037 sec/char	500
End Enum
