''' <summary>
''' Button drawing stages with explicit codes 0 to 6, Disabled first.
''' </summary>
Public Enum enumSpecialButtonDesignStages
    Disabled = 0
    Normal = 1
    Checked = 2
    Focused = 3
    Hover = 4
    Clicked = 5
    None = 6
End Enum
