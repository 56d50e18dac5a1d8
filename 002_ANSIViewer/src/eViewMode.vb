''' <summary>
''' View styles numbered 1 to 4, so zero matches no style.
''' </summary>
Public Enum eViewMode
    Details = 1
    List = 2
    SmallIcons = 3
    LargeIcons = 4
End Enum
