''' <summary>
''' Declares gradient kinds, with -1 as undetermined, and three direction values.
''' </summary>
Public Enum eGradientType
    Undetermined = -1
    Linear = 0
    Radial = 1
End Enum
Public Enum eDirection
    Up
    Down
    upAgain
End Enum
