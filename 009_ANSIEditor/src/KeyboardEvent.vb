''' <summary>
''' Carries the data for one keyboard event in public fields: virtual key, character, repeat count,
''' combined and left/right modifier states, and lock-key toggles. The defaults give type Keyboard,
''' step 256, an empty character and no modifiers.
''' </summary>
Public Class KeyboardEvent
    Public EventType As eControlType = eControlType.Keyboard
    Public EventStep As Integer = 256
    Public VKey As Integer
    Public KeyChar As String = ""
    Public RepeatCount As Int64 = 0 '  0-15 
    Public ShiftDown As Boolean = False
    Public LShiftDown As Boolean = False
    Public RShiftDown As Boolean = False
    Public AltDown As Boolean = False
    Public LAltDown As Boolean = False
    Public RAltDown As Boolean = False
    Public CtrlDown As Boolean = False
    Public LCtrlDown As Boolean = False
    Public RCtrlDown As Boolean = False
    Public CapsLockOn As Boolean = False
    Public InsertOn As Boolean = False
    Public NumLockOn As Boolean = False
    Public ScrollLockOn As Boolean = False

End Class
