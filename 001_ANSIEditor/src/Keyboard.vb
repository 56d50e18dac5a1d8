' Wraps a DirectInput keyboard device, which the constructor configures and tries to acquire. Each
' Poll call refreshes State with a snapshot, trying to reacquire the device if it was lost.
' Dispose releases the device once.
Imports Microsoft.DirectX.DirectInput

''' <summary>Summary of Keyboard.</summary>
Friend Class Keyboard
    Implements IDisposable
    Private _disposed As Boolean
    Private _device As Device

    ''' <summary>The constructor.</summary>
    ''' <param name="form">The form.</param>
    Public Sub New(ByVal form As Object)
        _device = New Device(SystemGuid.Keyboard)
        ' Only a Form gets a cooperative level, set to background and non-exclusive, so input is
        ' read even when the form lacks focus.
        If TypeOf form Is Form Then
            _device.SetCooperativeLevel(form, CooperativeLevelFlags.Background Or CooperativeLevelFlags.NonExclusive)
        End If

        _device.SetDataFormat(DeviceDataFormat.Keyboard)
        ' A failed acquire is ignored here because Poll retries it.
        Try
            _device.Acquire()
        Catch e As Microsoft.DirectX.DirectXException
        End Try
    End Sub

    ''' <summary>Summary of Poll.</summary>
    Public Sub Poll()
        Try
            _device.Poll()
            _state = _device.GetCurrentKeyboardState()
        Catch e1 As NotAcquiredException
            Try
                _device.Acquire()
            Catch e2 As InputException
            End Try
        Catch e3 As InputException
        End Try
    End Sub

    ''' <summary>Gets the state.</summary>
    Public ReadOnly Property State() As KeyboardState
        Get
            Return _state
        End Get
    End Property
    Private _state As KeyboardState

    ''' <summary>Summary of Dispose.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>Summary of Dispose.</summary>
    ''' <param name="disposing">The disposing.</param>
    Public Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls do nothing; with disposing False the device is left alone but the object
        ' is still marked disposed.
        If Not _disposed Then
            If disposing AndAlso _device IsNot Nothing Then
                _device.Unacquire()
                _device.Dispose()
            End If
        End If

        _disposed = True
    End Sub
End Class
