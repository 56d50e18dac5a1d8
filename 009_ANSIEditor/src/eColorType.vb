''' <summary>
''' Colour plane: ForeColor 1, BackColor 0; Foreground and Background are aliases.
''' </summary>
Public Enum eColorType
    ForeColor = 1
    BackColor = 0
    Foreground = ForeColor
    Background = BackColor
End Enum
