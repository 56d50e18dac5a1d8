''' <summary>
''' Holds a rectangular region as two corner points kept in four separate integers, with no rule
''' that the first corner lies above and left of the second. Width, Height and FillSize use absolute
''' differences, so they come out the same whichever corner is larger. toDrawingRectangle turns the
''' pair into a Rectangle anchored at the smaller coordinates.
''' </summary>
Public Class Area
    Private _X1 As Integer
    Private _Y1 As Integer
    Private _X2 As Integer
    Private _Y2 As Integer

#Region "Gets - Sets"
    Public Property TopLeft() As Point
        Get
            ' Builds a fresh Point from the first corner, so changing the returned value does not
            ' move the area.
            Dim oResult As New Point
            oResult.X = _X1
            oResult.Y = _Y1
            Return oResult
        End Get
        Set(ByVal value As Point)
            If value.X <> _X1 Or value.Y <> _Y1 Then
                _X1 = value.X
                _Y1 = value.Y
            End If
        End Set
    End Property
    Public Property BottomRight() As Point
        Get
            Dim oResult As New Point
            oResult.X = _X2
            oResult.Y = _Y2
            Return oResult
        End Get
        Set(ByVal value As Point)
            If value.X <> _X2 Or value.Y <> _Y2 Then
                _X2 = value.X
                _Y2 = value.Y
            End If
        End Set
    End Property
    Public ReadOnly Property Width() As Integer
        Get
            ' Absolute difference, so X1=10 with X2=4 gives a width of 6, the same as X1=4 with
            ' X2=10.
            Return Math.Abs(_X2 - _X1)
        End Get
    End Property
    Public ReadOnly Property Height() As Integer
        Get
            Return Math.Abs(_Y2 - _Y1)
        End Get
    End Property
    Public ReadOnly Property FillSize() As Integer
        Get
            ' Zero whenever both corners share a row or a column.
            Return Height * Width
        End Get
    End Property
    Public Property X1() As Integer
        Get
            Return _X1
        End Get
        Set(ByVal value As Integer)
            If Not value.Equals(_X1) Then
                _X1 = value
            End If
        End Set
    End Property
    Public Property X2() As Integer
        Get
            Return _X2
        End Get
        Set(ByVal value As Integer)
            _X2 = value
        End Set
    End Property
    Public Property Y1() As Integer
        Get
            Return _Y1
        End Get
        Set(ByVal value As Integer)
            _Y1 = value
        End Set
    End Property
    Public Property Y2() As Integer
        Get
            Return _Y2
        End Get
        Set(ByVal value As Integer)
            _Y2 = value
        End Set
    End Property
    Public Function toDrawingRectangle() As Rectangle
        Dim X = _X1
        Dim Y = _Y1
        ' Uses the smaller coordinate of each pair as the origin, so corners (10,8) and (4,2)
        ' yield Rectangle(4,2,6,6).
        If _X1 > _X2 Then
            X = _X2
        End If
        If _Y1 > _Y2 Then
            Y = _Y2
        End If
        Return New Rectangle(X, Y, Width, Height)
    End Function
#End Region

#Region "Constructors"
    Public Sub New()
        ' Gives an empty area at the origin, where Width, Height and FillSize are all zero.
        _X1 = 0
        _Y1 = 0
        _X2 = 0
        _Y2 = 0
    End Sub
    Public Sub New(ByVal tl As Point, ByVal br As Point)
        _X1 = tl.X
        _Y1 = tl.Y
        _X2 = br.X
        _Y2 = br.Y
    End Sub
    Public Sub New(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        _X1 = x1
        _Y1 = y1
        _X2 = x2
        _Y2 = y2
    End Sub
    Public Sub New(ByVal r As Rectangle)
        _X1 = r.X
        _Y1 = r.Y
        ' The second corner is the origin plus the size, so Rectangle(2,3,5,4) gives corners (2,3)
        ' and (7,7), and toDrawingRectangle returns the same rectangle.
        _X2 = r.X + r.Width
        _Y2 = r.Y + r.Height
    End Sub
#End Region

End Class
