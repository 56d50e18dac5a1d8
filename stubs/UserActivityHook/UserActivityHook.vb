''' <summary>
''' Plain stand-in for the global mouse and keyboard hook the media control uses to show its
''' controls on user activity. System-wide hooks are a Windows service that is not to be had
''' here; the handlers are kept and never called.
''' </summary>
Public Class UserActivityHook
    Public OnMouseActivity As MouseEventHandler
    Public KeyDown As KeyEventHandler
    Public KeyPress As KeyPressEventHandler
    Public KeyUp As KeyEventHandler
End Class
