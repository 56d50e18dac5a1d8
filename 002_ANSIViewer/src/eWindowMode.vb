''' <summary>
''' Window is 1 and FullScreen is 2; an unset zero matches neither.
''' </summary>
Public Enum eWindowMode
    Window = 1
    FullScreen = 2
End Enum
