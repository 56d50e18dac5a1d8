' Creates the DirectSound device for a form with priority cooperation and exposes it through
' AudioDevice. Dispose releases it once.
Imports Microsoft.DirectX.DirectSound

''' <summary>Summary of SoundDevice.</summary>
Public Class SoundDevice
    Implements IDisposable
    Private _disposed As Boolean
    Private m_device As Device

    ''' <summary>The constructor.</summary>
    ''' <param name="parentForm">The parentForm.</param>
    Public Sub New(ByVal parentForm As System.Windows.Forms.Form)
        ' Any failure is swallowed, so AudioDevice can return Nothing or a device whose
        ' cooperative level was never set.
        Try
            m_device = New Device()
            m_device.SetCooperativeLevel(CType(parentForm, System.Windows.Forms.Control), CooperativeLevel.Priority)
        Catch
        End Try
    End Sub

    ''' <summary>Summary of Dispose.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>Summary of Dispose.</summary>
    ''' <param name="disposing">The disposing.</param>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Later calls do nothing; the disposed flag is set even when disposing is False.
        If Not _disposed Then
            If disposing AndAlso m_device IsNot Nothing Then
                m_device.Dispose()
            End If
        End If

        _disposed = True
    End Sub

    ''' <summary>Gets the audioDevice.</summary>
    Public ReadOnly Property AudioDevice() As Device
        Get
            Return m_device
        End Get
    End Property
End Class
