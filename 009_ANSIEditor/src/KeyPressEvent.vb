''' <summary>
''' One key message of a keyboard device: the device it came from, the key and whether the key
''' went down ("MAKE") or up ("BREAK").
''' </summary>
Public Class KeyPressEvent
    Public Property DeviceName As String = ""
    Public Property DeviceHandle As IntPtr
    Public Property DeviceType As String = ""
    Public Property Name As String = ""
    Public Property Source As String = ""
    Public Property KeyPressState As String = ""
    Public Property Message As Integer
    Public Property VKey As Integer
    Public Property VKeyName As String = ""

    Public Overrides Function ToString() As String
        Return String.Format("{0} {1} {2} ({3})", DeviceName, VKeyName, KeyPressState, VKey)
    End Function
End Class

''' <summary>
''' Names of virtual keys.
''' </summary>
Public Module KeyMapper
    Public Function GetKeyName(vkey As Integer) As String
        Return CType(vkey, Keys).ToString
    End Function
End Module
