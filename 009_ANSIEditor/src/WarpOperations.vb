''' <summary>
''' Codes for warp distortions, with opIdentity as the zero default.
''' </summary>
Public Enum WarpOperations
    opIdentity = 0
    opFishEye = 1
    opTwist = 2
    opWave = 3
    opSmallTop = 4
    opWiggles = 5
    opDoubleWave = 6
End Enum
