' Places and orients a DirectSound 3D listener. Update sets position and velocity, rotates the
' stored front and top vectors by yaw, pitch and roll, and commits everything at once. Dispose
' releases the listener once.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.DirectSound

''' <summary>Summary of SoundListener.</summary>
Friend Class SoundListener
    Implements IDisposable
    Private m_disposed As Boolean
    Private m_listener3d As Listener3D
    Private m_listenerSettings As Listener3DSettings
    ''' <summary>
    ''' Unrotated front and top directions; Update transforms copies of them and never changes these
    ''' fields.
    ''' </summary>
    Private m_front As Vector3
    Private m_top As Vector3

    ''' <summary>Summary of Update.</summary>
    ''' <param name="position">The position.</param>
    ''' <param name="velocity">The velocity.</param>
    ''' <param name="yaw">The yaw.</param>
    ''' <param name="pitch">The pitch.</param>
    ''' <param name="roll">The roll.</param>
    Public Sub Update(ByVal position As Vector3, ByVal velocity As Vector3, ByVal yaw As Single, ByVal pitch As Single, ByVal roll As Single)
        m_listener3d.Position = position
        m_listener3d.Velocity = velocity
        ' Angles are in radians, as Matrix.RotationYawPitchRoll expects.
        Dim m As Matrix = Matrix.RotationYawPitchRoll(yaw, pitch, roll)
        m_listenerSettings.OrientFront = Vector3.TransformCoordinate(m_front, m)
        m_listenerSettings.OrientTop = Vector3.TransformCoordinate(m_top, m)
        ' Front and top go in together so the listener orientation is replaced as one pair.
        m_listener3d.Orientation = New Listener3DOrientation(m_listenerSettings.OrientFront, m_listenerSettings.OrientTop)
        ' Applies the position, velocity and orientation changes set above.
        m_listener3d.CommitDeferredSettings()
    End Sub

    ''' <summary>Summary of Dispose.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>Summary of Dispose.</summary>
    ''' <param name="disposing">The disposing.</param>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls do nothing, and the listener is disposed only when disposing is True.
        If Not m_disposed Then
            If disposing AndAlso m_listener3d IsNot Nothing Then
                m_listener3d.Dispose()
            End If
        End If

        m_disposed = True
    End Sub
End Class
