''' <summary>
''' Two enums: input source with Mouse 1 and Keyboard 2, so zero names neither, and keys numbered
''' from PageUp at 0.
''' </summary>
Public Enum eControlType
    Mouse = 1
    Keyboard = 2
End Enum

Public Enum eControlKeys
    PageUp
    PageDown
    Home
    [End]
    Up
    Down
    Space
    Enter
    Esc
    Left
    Right

    Delete
    Insert
    Pause
    Print
    Scroll
    Numlock
    Ctrl
    Alt
    Shift
    Capslock
    Tab
    Backspace
End Enum
