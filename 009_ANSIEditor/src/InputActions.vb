''' <summary>
''' Neither of these action enums has a 0 member, so a default value matches nothing.
''' </summary>
Public Enum KeyboardAction
    Make = 1
    Break = 2
End Enum

Public Enum MouseAction
    Click = 1
    Down = 2
    Up = 3
    Move = 4
    Enter = 5
    Leave = 6
    Hover = 7
End Enum
