''' <summary>
''' Rotation origin codes: CENTER is 0, then X1, X2, Y1, Y2.
''' </summary>
Public Enum enumRotateOrigin
     CENTER = 0
     X1 = 1
     X2 = 2
     Y1 = 3
     Y2 = 4
End Enum
