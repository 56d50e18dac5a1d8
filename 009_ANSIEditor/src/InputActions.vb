''' <summary>
''' Neither of these action enums has a 0 member, so a default value matches nothing.
''' </summary>
Public Enum KeyboardAction
    Make = 1
    Break = 2
    ' The names the editor's keyboard dispatch uses for the same two states:
    KeyDown = Make
    KeyUp = Break
End Enum

Public Enum MouseAction
    Click = 1
    Down = 2
    Up = 3
    Move = 4
    Enter = 5
    Leave = 6
    Hover = 7
    ' The names the edit tools use, joined to the codes the page sends:
    Mousedown = Down
    PRESS = Down
    LeftMouseButtonDown = Down
    RightMouseButtonDown = Down
    Mouseup = Up
    RELEASE = Up
    Mousemove = Move
    Mousedrag = Move
    MouseLeave = Leave
    ' No page sends these:
    DoubleClick = 8
    MouseWheel = 9
    MouseUpOtherElement = 10
End Enum
