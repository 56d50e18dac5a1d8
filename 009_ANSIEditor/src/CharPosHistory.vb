''' <summary>
''' Holds one history entry made of a drawing point, a single byte character and an integer
''' position, each exposed as a plain read-write property over its own field. The constructor sets
''' all three fields directly, and an entry built without a position argument stores -1 there.
''' </summary>
Public Class CharPosHistory
    Private _Position As Drawing.Point
    Private _Character As Byte
    Private _CharPosition As Integer
    Public Property Position As Drawing.Point
        Get
            Return _Position
        End Get
        Set(value As Drawing.Point)
            _Position = value
        End Set
    End Property
    Public Property Character As Byte
        Get
            Return _Character
        End Get
        Set(value As Byte)
            _Character = value
        End Set
    End Property
    Public Property CharPosition As Integer
        Get
            Return _CharPosition
        End Get
        Set(value As Integer)
            _CharPosition = value
        End Set
    End Property
    Public Sub New(p As Point, c As Byte, Optional pos As Integer = -1)
        _Position = p
        _Character = c
        _CharPosition = pos
    End Sub
End Class
