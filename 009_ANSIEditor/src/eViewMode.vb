''' <summary>
''' List view styles from 1; Normal is an alias of Details.
''' </summary>
Public Enum eViewMode
    Details = 1
    List = 2
    SmallIcons = 3
    LargeIcons = 4
    Normal = Details
End Enum
