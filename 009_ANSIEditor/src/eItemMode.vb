''' <summary>
''' Display state of a list item: normal, hover or selected.
''' </summary>
Public Enum eItemMode
    Normal
    Hover
    Selected
End Enum
