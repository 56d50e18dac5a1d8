' Plain stand-in for Managed DirectX 1.1 (DirectInput keyboard, DirectSound device and 3D listener),
' which exists only on Windows. Devices open nothing: the keyboard reports no key down, sound is silent.
' Vector3 and Matrix do their math.
Namespace Microsoft.DirectX
    Public Class DirectXException
        Inherits Exception
    End Class

    Public Structure Vector3
        Public X As Single, Y As Single, Z As Single
        Public Sub New(ByVal x As Single, ByVal y As Single, ByVal z As Single)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        ''' <summary>Transforms the point by m and projects it back to w = 1.</summary>
        Public Shared Function TransformCoordinate(ByVal v As Vector3, ByVal m As Matrix) As Vector3
            Dim w As Single = v.X * m.M14 + v.Y * m.M24 + v.Z * m.M34 + m.M44
            Return New Vector3((v.X * m.M11 + v.Y * m.M21 + v.Z * m.M31 + m.M41) / w,
                               (v.X * m.M12 + v.Y * m.M22 + v.Z * m.M32 + m.M42) / w,
                               (v.X * m.M13 + v.Y * m.M23 + v.Z * m.M33 + m.M43) / w)
        End Function
    End Structure

    ''' <summary>Row-vector 4x4 matrix, as Direct3D uses it.</summary>
    Public Structure Matrix
        Public M11 As Single, M12 As Single, M13 As Single, M14 As Single
        Public M21 As Single, M22 As Single, M23 As Single, M24 As Single
        Public M31 As Single, M32 As Single, M33 As Single, M34 As Single
        Public M41 As Single, M42 As Single, M43 As Single, M44 As Single
        ''' <summary>Roll about Z, then pitch about X, then yaw about Y.</summary>
        Public Shared Function RotationYawPitchRoll(ByVal yaw As Single, ByVal pitch As Single, ByVal roll As Single) As Matrix
            Dim cy As Single = CSng(Math.Cos(yaw)), sy As Single = CSng(Math.Sin(yaw))
            Dim cp As Single = CSng(Math.Cos(pitch)), sp As Single = CSng(Math.Sin(pitch))
            Dim cr As Single = CSng(Math.Cos(roll)), sr As Single = CSng(Math.Sin(roll))
            Dim m As New Matrix
            m.M11 = cr * cy + sr * sp * sy : m.M12 = sr * cp : m.M13 = sr * sp * cy - cr * sy
            m.M21 = cr * sp * sy - sr * cy : m.M22 = cr * cp : m.M23 = sr * sy + cr * sp * cy
            m.M31 = cp * sy : m.M32 = -sp : m.M33 = cp * cy
            m.M44 = 1
            Return m
        End Function
    End Structure
End Namespace

Namespace Microsoft.DirectX.DirectInput
    Public Enum CooperativeLevelFlags
        NonExclusive = 2
        Background = 8
    End Enum

    Public Enum DeviceDataFormat
        Keyboard
    End Enum

    Public Enum Key
        A = 30 : S = 31 : F4 = 62 : F5 = 63 : M = 50 : N = 49 : O = 24
    End Enum

    Public NotInheritable Class SystemGuid
        Public Shared ReadOnly Keyboard As New Guid("6f1d2b61-d5a0-11cf-bfc7-444553540000")
    End Class

    Public Class InputException
        Inherits DirectXException
    End Class

    Public Class NotAcquiredException
        Inherits InputException
    End Class

    Public Class KeyboardState
        Default Public ReadOnly Property Item(ByVal k As Key) As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    Public Class Device
        Implements IDisposable
        Public Sub New(ByVal deviceGuid As Guid)
        End Sub
        Public Sub SetCooperativeLevel(ByVal parent As Object, ByVal flags As CooperativeLevelFlags)
        End Sub
        Public Sub SetDataFormat(ByVal format As DeviceDataFormat)
        End Sub
        Public Sub Acquire()
        End Sub
        Public Sub Unacquire()
        End Sub
        Public Sub Poll()
        End Sub
        ''' <summary>
        ''' In DirectInput, GetCurrentKeyboardState throws NotAcquiredException when the device is
        ''' not acquired or has lost acquisition. Here Acquire and Unacquire do nothing, and every
        ''' call returns a new state with no key down.
        ''' </summary>
        Public Function GetCurrentKeyboardState() As KeyboardState
            Return New KeyboardState
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace

Namespace Microsoft.DirectX.DirectSound
    Public Enum CooperativeLevel
        Priority = 2
    End Enum

    Public Class Device
        Implements IDisposable
        Public Sub SetCooperativeLevel(ByVal owner As System.Windows.Forms.Control, ByVal level As CooperativeLevel)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Listener3DSettings
        Public OrientFront As Vector3
        Public OrientTop As Vector3
    End Class

    Public Class Listener3DOrientation
        Public Front As Vector3
        Public Top As Vector3
        Public Sub New(ByVal front As Vector3, ByVal top As Vector3)
            Me.Front = front
            Me.Top = top
        End Sub
    End Class

    Public Class Listener3D
        Implements IDisposable
        Public Position As Vector3
        Public Velocity As Vector3
        Public Orientation As Listener3DOrientation
        Public Sub CommitDeferredSettings()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
