''' <summary>
''' Gradient kinds; Undetermined is -1, so zero means Linear, not unset.
''' </summary>
Public Enum eGradientType
    [Undetermined] = -1
    [Linear] = 0
    [Radial] = 1
End Enum
