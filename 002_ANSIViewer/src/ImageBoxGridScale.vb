''' <summary>
''' Three grid sizes, Small through Large, implicitly numbered 0 to 2.
''' </summary>
Public Enum ImageBoxGridScale
    Small
    Medium
    Large
End Enum
