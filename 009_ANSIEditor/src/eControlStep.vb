''' <summary>
''' The step of a key event (KeyboardEvent.EventStep): the key went down or came up; the values
''' are the window messages WM_KEYDOWN and WM_KEYUP.
''' </summary>
Public Enum eControlStep
    Down = 256
    Up = 257
End Enum
