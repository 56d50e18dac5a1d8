''' <summary>
''' It starts at 1, so an unset value of 0 matches no window mode.
''' </summary>
Public Enum eWindowMode
    Window = 1
    FullScreen = 2
    ' The settings' names of the two modes.
    Normal = Window
    Windowed = Window
    Maximized = FullScreen
End Enum
