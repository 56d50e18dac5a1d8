' Plain stand-in for DirectShowLib: DirectShow is Windows COM and cannot run here. Only the
' types and members that the viewer's MediaControl names. Nothing here creates a filter graph,
' so the viewer's DirectShow branch never gets a live object; the MCI branch is the one it uses.

Public Enum OABool
    [False] = 0
    [True] = -1
End Enum

Public NotInheritable Class DsError
    Private Sub New()
    End Sub

    ''' <summary>A failing HRESULT (below zero) becomes an exception, as in DirectShow.</summary>
    Public Shared Sub ThrowExceptionForHR(ByVal hr As Integer)
        If hr < 0 Then Throw New Runtime.InteropServices.COMException("DirectShow call failed", hr)
    End Sub
End Class

Public Interface IGraphBuilder
End Interface

Public Interface IMediaControl
    Function Run() As Integer
    Function Pause() As Integer
    Function [Stop]() As Integer
End Interface

Public Interface IMediaEventEx
    Function SetNotifyWindow(ByVal hwnd As IntPtr, ByVal lMsg As Integer, ByVal lInstanceData As IntPtr) As Integer
End Interface

Public Interface IVideoWindow
    Function get_Visible(ByRef pVisible As OABool) As Integer
    Function put_Visible(ByVal visible As OABool) As Integer
    Function put_Owner(ByVal owner As IntPtr) As Integer
    Function SetWindowPosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
    Function get_MessageDrain(ByRef drain As IntPtr) As Integer
    Function put_MessageDrain(ByVal drain As IntPtr) As Integer
    Function put_FullScreenMode(ByVal fullScreenMode As OABool) As Integer
End Interface

Public Interface IBasicAudio
    Function put_Volume(ByVal lVolume As Integer) As Integer
End Interface

Public Interface IBasicVideo
    Function GetVideoSize(ByRef pWidth As Integer, ByRef pHeight As Integer) As Integer
End Interface

Public Interface IMediaSeeking
End Interface

Public Interface IMediaPosition
    Function get_Duration(ByRef plength As Double) As Integer
    Function get_CurrentPosition(ByRef pllTime As Double) As Integer
    Function put_CurrentPosition(ByVal llTime As Double) As Integer
    Function put_Rate(ByVal dRate As Double) As Integer
End Interface

Public Interface IVideoFrameStep
End Interface
