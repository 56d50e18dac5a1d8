Namespace Fonts
Public Class FntMgr_Systems
    Inherits Hashtable

    Public Sub AddItem(ByVal ID As Integer, ByVal Name As String, ByVal Img As Image)
        Dim it As New ComputerSystem(Name, Img, ID)
        ' The key is the ID as text, so lookups need "3", not 3. The stored ComputerSystem keeps
        ' the given ID too.
        Me.Add(CStr(ID), it)
    End Sub

End Class

Public Class ComputerSystem

    Public Property ID As Integer = -1
    Public Property Name As String = ""
    Public Property IconImage As Image = Nothing

    Public Sub New()
        _Name = "" : _IconImage = Nothing
    End Sub

    Public Sub New(ByVal Name As String, ByVal Img As Image, Optional sid As Integer = -1)
        _Name = Name : _IconImage = Img : _ID = sid
    End Sub


End Class
End Namespace
