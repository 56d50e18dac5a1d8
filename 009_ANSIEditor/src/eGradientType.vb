''' <summary>
''' Gradient shapes; -1 is undetermined and Left2Right aliases Linear (0).
''' </summary>
Public Enum eGradientType
    Undetermined = -1
    Linear = 0
    Radial = 1
    Left2Right = Linear
End Enum
