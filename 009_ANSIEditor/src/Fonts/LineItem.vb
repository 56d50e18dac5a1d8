Namespace Fonts
''' <summary>
''' Pairs an ID and name with a value of any type; every other constructor chains to the
''' parameterless one first, so fields it leaves unset keep -1, "" and Nothing.
''' </summary>
Public Class LineItem

    Public Property ID As Integer = -1
    Public Property Name As String = ""
    ''' <summary>
    ''' Typed as Object, so readers must cast it back to the type that was stored.
    ''' </summary>
    Public Property Value As Object = Nothing

    Public Sub New()
        ' ID -1 marks an item built without an ID, as by the name/value constructor.
        _ID = -1 : _Name = "" : _Value = Nothing
    End Sub

    ''' <summary>
    ''' Value stays Nothing.
    ''' </summary>
    Public Sub New(ByVal iID As Integer, ByVal sName As String)
        Me.New()
        _ID = iID : _Name = sName
    End Sub

    Public Sub New(ByVal sName As String, ByVal oVal As Object)
        Me.New()
        _Name = sName : _Value = oVal
    End Sub

    Public Sub New(ByVal iID As Integer, ByVal sName As String, ByVal oVal As Object)
        Me.New()
        _ID = iID : _Name = sName : _Value = oVal
    End Sub


End Class
End Namespace
