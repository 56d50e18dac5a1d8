''' <summary>
''' Blink state codes: On is 1 and Off is 0.
''' </summary>
Public Enum eBlinkStatus
    [On] = 1
    [Off] = 0
End Enum
