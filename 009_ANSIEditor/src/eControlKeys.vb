''' <summary>
''' Special keys numbered from 0 in order; the Key… names alias the first seven, PageUp through
''' Space, adding no codes.
''' </summary>
Public Enum eControlKeys
    PageUp
    PageDown
    Home
    [End]
    Up
    Down
    Space
    [Enter]
    Esc
    Left
    Right
    [Delete]
    [Insert]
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
    KeyPageUp = PageUp
    KeyPageDown = PageDown
    KeyHome = Home
    KeyEnd = [End]
    KeyArrowUp = Up
    KeyArrowDown = Down
    KeySpace = Space
End Enum
