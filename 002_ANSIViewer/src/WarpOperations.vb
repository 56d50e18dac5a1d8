''' <summary>
''' Warp effects chosen by value; opIdentity is zero, the default value.
''' </summary>
Public Enum WarpOperations
    opIdentity
    opFishEye
    opTwist
    opWave
    opSmallTop
    opWiggles
    opDoubleWave
End Enum
