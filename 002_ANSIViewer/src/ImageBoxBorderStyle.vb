''' <summary>
''' Border choices for the image box; None is zero, the default value.
''' </summary>
Public Enum ImageBoxBorderStyle
    None
    FixedSingle
    FixedSingleDropShadow
End Enum
