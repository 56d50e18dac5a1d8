' Holds an integer rectangle as four absolute edges (left, top, right, bottom) and derives width
' and height on demand. It also carries per-corner radii and a rounded flag, which GetPath turns
' into a GDI+ outline. Conversion operators move it to and from System.Drawing rectangles and
' four-point corner arrays. The overlap methods test points, corners and rectangles against it,
' with edges counted as inside. Many properties are aliases onto the same fields, so writing Left,
' X or l changes the same edge. Because only edges are stored, moving one edge resizes the
' rectangle instead of shifting it.
Option Explicit On
Option Compare Binary

Imports System.Drawing.Drawing2D
Imports System.Drawing

Namespace Math
Public Structure Rect
    ''' <summary>
    ''' Set only by Intersection, to the width of the last computed overlap, and read back through
    ''' x_over; because Rect is a structure, calling Intersection on a copy leaves this variable's
    ''' value untouched.
    ''' </summary>
    Private x_overlap As Int32
    Private y_overlap As Int32
    Private _Radius As Radius
    Private _X As Int32
    Private _Y As Int32
    ''' <summary>
    ''' Right and bottom are kept as edges, not sizes, so Width is Right − X: with X = 10 and Right
    ''' = 50, Width is 40, and setting X to 20 makes it 30 rather than moving the whole rectangle.
    ''' </summary>
    Private _Right As Int32
    Private _Bottom As Int32
    Private _isRounded As Boolean
#Region "Properties"
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property X As Int32
        Get
            Return _X
        End Get
        Set(value As Int32)
            _X = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Y As Int32
        Get
            Return _Y
        End Get
        Set(value As Int32)
            _Y = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Top As Int32
        Get
            Return _Y
        End Get
        Set(value As Int32)
            _Y = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Left As Int32
        Get
            Return _X
        End Get
        Set(value As Int32)
            _X = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Width As Int32
        Get
            Return _Right - _X
        End Get
        Set(value As Int32)
            ' Keeps the left edge fixed and moves the right edge; a negative value puts Right to
            ' the left of X.
            _Right = _X + value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Height As Int32
        Get
            Return _Bottom - _Y
        End Get
        Set(value As Int32)
            _Bottom = _Y + value
        End Set
    End Property
    <System.ComponentModel.Browsable(True), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)>
    Public Property Location As Point
        Get
            Return New Point(_X, _Y)
        End Get
        Set(value As Point)
            ' Moves only the top-left corner; Right and Bottom stay put, so the size changes by
            ' the distance moved.
            _X = value.X
            _Y = value.Y
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)>
    Public Property Size As Size
        Get
            Dim out As Point = New Point(_Right - _X, _Bottom - _Y)
            Return out
        End Get
        Set(value As Size)
            ' Resizes from the current top-left corner and leaves the location unchanged.
            _Right = _X + value.Width
            _Bottom = _Y + value.Height
        End Set
    End Property
    <System.ComponentModel.Browsable(True), System.ComponentModel.NotifyParentProperty(True), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)>
    Public Property Radius As Radius
        Get
            Return _Radius
        End Get
        Set(value As Radius)
            _Radius = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Right As Int32
        Get
            Return _Right
        End Get
        Set(value As Int32)
            _Right = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Bottom As Int32
        Get
            Return _Bottom
        End Get
        Set(value As Int32)
            _Bottom = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property t As Int32
        Get
            Return Top
        End Get
        Set(value As Int32)
            Top = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property b As Int32
        Get
            Return Bottom
        End Get
        Set(value As Int32)
            Bottom = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property l As Int32
        Get
            Return Left
        End Get
        Set(value As Int32)
            Left = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property r As Int32
        Get
            Return Right
        End Get
        Set(value As Int32)
            Right = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property w As Int32
        Get
            Return Width
        End Get
        Set(value As Int32)
            Width = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property h As Int32
        Get
            Return Height
        End Get
        Set(value As Int32)
            Height = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property x_over As Int32
        Get
            Return x_overlap
        End Get
    End Property
    Public Property isRounded As Boolean
        Get
            Return _isRounded
        End Get
        Set(value As Boolean)
            _isRounded = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_TopLeft As Int32
        Get
            Return _Radius.TopLeft
        End Get
        Set(value As Int32)
            ' The clamp runs only when the value differs from the stored one, and ValidateRadius
            ' limits it to between 0 and half the smaller side.
            If Not _Radius.TopLeft.Equals(value) Then
                _Radius.TopLeft = ValidateRadius(value)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_TopRight As Int32
        Get
            Return _Radius.TopRight
        End Get
        Set(value As Int32)
            If Not _Radius.TopRight.Equals(value) Then
                _Radius.TopRight = ValidateRadius(value)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_BottomRight As Int32
        Get
            Return _Radius.BottomRight
        End Get
        Set(value As Int32)
            If Not _Radius.BottomRight.Equals(value) Then
                _Radius.BottomRight = ValidateRadius(value)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_BottomLeft As Int32
        Get
            Return _Radius.BottomLeft
        End Get
        Set(value As Int32)
            If Not _Radius.BottomLeft.Equals(value) Then
                _Radius.BottomLeft = ValidateRadius(value)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_LowerRight As Int32
        Get
            Return _Radius.BottomRight
        End Get
        Set(value As Int32)
            _Radius.BottomRight = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_LowerLeft As Int32
        Get
            Return _Radius.BottomLeft
        End Get
        Set(value As Int32)
            _Radius.BottomLeft = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_UpperRight As Int32
        Get
            Return _Radius.TopRight
        End Get
        Set(value As Int32)
            _Radius.TopRight = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Radius_UpperLeft As Int32
        Get
            Return _Radius.TopLeft
        End Get
        Set(value As Int32)
            _Radius.TopLeft = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property RadiusAll As Int32
        Get
            Return _Radius.All
        End Get
        Set(value As Int32)
            _Radius.All = value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Like the other size-taking constructors, this stores the right and bottom edges as location
    ''' plus size; the four-Int32 overload takes the edges themselves instead.
    ''' </summary>
    Public Sub New(ByVal loc As Point, ByVal sz As Size)
        _X = loc.X
        _Y = loc.Y
        _Right = loc.X + sz.Width
        _Bottom = loc.Y + sz.Height
    End Sub
    Public Sub New(ByVal x As Int32, ByVal y As Int32, ByVal sz As Size)
        _X = x
        _Y = y
        _Right = x + sz.Width
        _Bottom = y + sz.Height
    End Sub
    Public Sub New(ByVal loc As Point, ByVal w As Int32, ByVal h As Int32)
        _X = loc.X
        _Y = loc.Y
        _Right = loc.X + w
        _Bottom = loc.Y + h
    End Sub
    Public Sub New(ByVal l As Int32, ByVal t As Int32, ByVal r As Int32, ByVal b As Int32)
        _X = l
        _Y = t
        _Right = r
        _Bottom = b
    End Sub
    Public Sub New(ByVal rec As Rectangle)
        _X = rec.X
        _Y = rec.Y
        _Right = rec.X + rec.Width
        _Bottom = rec.Y + rec.Height
    End Sub
    Public Sub New(ByVal rec As RectangleF)
        ' X, Y, Width and Height are rounded separately before the edges are summed, using
        ' Math.Round's default round-half-to-even: X = 0.5 and Width = 0.5 round to 0 and 0,
        ' giving Right = 0 although the float right edge is 1.
        _X = CInt(System.Math.Round(rec.X, 0))
        _Y = CInt(System.Math.Round(rec.Y, 0))
        _Right = CInt(System.Math.Round(rec.X, 0) + System.Math.Round(rec.Width, 0))
        _Bottom = CInt(System.Math.Round(rec.Y, 0) + System.Math.Round(rec.Height, 0))
    End Sub
#End Region

#Region "Conversion Operators"
    ''' <summary>
    ''' Reads left from point 0, top from point 1, right from point 2 and bottom from point 3. That
    ''' is the order the widening operators below write, so a round trip returns the same edges;
    ''' fewer than four points throws IndexOutOfRangeException.
    ''' </summary>
    Public Overloads Shared Narrowing Operator CType(ByVal pnts As PointF()) As Rect
        Return New Rect(CInt(System.Math.Round(pnts(0).X, 0)), CInt(System.Math.Round(pnts(1).Y, 0)), CInt(System.Math.Round(pnts(2).X, 0)), CInt(System.Math.Round(pnts(3).Y, 0)))
    End Operator
    Public Overloads Shared Narrowing Operator CType(ByVal pnts As Point()) As Rect
        Return New Rect(pnts(0).X, pnts(1).Y, pnts(2).X, pnts(3).Y)
    End Operator
    Public Overloads Shared Narrowing Operator CType(ByVal r As Rectangle) As Rect
        Return New Rect(r)
    End Operator
    Public Overloads Shared Narrowing Operator CType(ByVal r As RectangleF) As Rect
        Return New Rect(r)
    End Operator
    Public Overloads Shared Widening Operator CType(ByVal r As Rect) As Point()
        ' Corners go top-left, top-right, bottom-right, bottom-left, the order the narrowing
        ' operators read back.
        Dim out() As Point = New Point(3) {}
        out(0) = New Point(r.X, r.Y)
        out(1) = New Point(r.r, r.Y)
        out(2) = New Point(r.r, r.b)
        out(3) = New Point(r.X, r.b)
        Return out
    End Operator
    Public Overloads Shared Widening Operator CType(ByVal r As Rect) As PointF()
        Dim out(3) As PointF
        out(0) = New PointF(r.X, r.Y)
        out(1) = New PointF(r.r, r.Y)
        out(2) = New PointF(r.r, r.b)
        out(3) = New PointF(r.X, r.b)
        Return out
    End Operator
    Public Overloads Shared Widening Operator CType(ByVal r As Rect) As Rectangle
        Return New Rectangle(r.Location, r.Size)
    End Operator
    Public Overloads Shared Widening Operator CType(ByVal r As Rect) As RectangleF
        Dim pnt As PointF = New PointF(r.X, r.Y)
        ' Width and height travel through a PointF only to feed the SizeF(PointF) constructor.
        Dim res As PointF = New PointF(r.Width, r.Height)
        Return New RectangleF(pnt, New SizeF(res))
    End Operator
#End Region

#Region "Overlap"
    Public Function Intersection(ByVal r As Rect) As Rect
        ' Touching rectangles pass Intersects, since it uses strict comparisons, so they return a
        ' zero-width or zero-height rectangle on the shared edge instead of the all-zero result.
        If Not Intersects(r) Then Return New Rect(0, 0, 0, 0)
        Dim xs(3) As Int32
        xs(0) = l
        xs(1) = Me.r
        xs(2) = r.l
        xs(3) = r.r
        Dim ys(3) As Int32
        ys(0) = t
        ys(1) = b
        ys(2) = r.t
        ys(3) = r.b
        ' Once the two spans are known to overlap, the middle two of the four sorted edges bound
        ' the overlap: this rectangle's 0..10 and the other's 5..20 sort to 0, 5, 10, 20, giving
        ' 5..10.
        System.Array.Sort(xs)
        System.Array.Sort(ys)
        ' Inside this method r is the parameter, so the rectangle's own right edge must be written
        ' Me.r; for the example above x_overlap becomes min(10, 20) − max(0, 5) = 5.
        x_overlap = System.Math.Max(0, System.Math.Min(Me.r, r.r) - System.Math.Max(l, r.l))
        y_overlap = System.Math.Max(0, System.Math.Min(b, r.b) - System.Math.Max(t, r.t))
        Return New Rect(xs(1), ys(1), xs(2), ys(2))
    End Function

    Public Function RectOverlap(ByVal r As Rect) As Boolean
        Dim xOverlap As Boolean = True
        Dim yOverlap As Boolean = True
        ' The x spans count as separate only when one rectangle lies wholly left of the other.
        ' Strict < means shared edges count as overlap, and equal left edges never fail this test.
        ' And/Or do not short-circuit, so every comparison runs.
        If ((Me.Left < r.Left And Me.Right < r.Left) Or (Me.Left > r.Left And r.Right < Me.Left)) Then
            xOverlap = False
        End If
        If ((Me.Top < r.Top And Me.Bottom < r.Top) Or (Me.Top > r.Top And r.Bottom < Me.Top)) Then
            yOverlap = False
        End If
        Return (xOverlap And yOverlap)
    End Function
    Public Function RectInRect(ByVal r As Rect) As Int32
        ' Counts how many of r's four corners lie inside this rectangle, edges included: 4 means r
        ' is contained, but 0 does not rule out overlap, as a cross-shaped pair shows.
        Dim num As Int32 = 0
        If Me.PointInRect(New Point(r.X, r.Y)) Then
            num += 1
        End If
        If Me.PointInRect(New Point(r.X, r.Y + r.Height)) Then
            num += 1
        End If
        If Me.PointInRect(New Point(r.X + r.Width, r.Y + r.Height)) Then
            num += 1
        End If
        If Me.PointInRect(New Point(r.X + r.Width, r.Y)) Then
            num += 1
        End If
        Return num
    End Function
    Public Function PointInRect(ByVal p As Point) As Boolean
        ' Both edges are inclusive, so a point on Right or Bottom counts as inside.
        If ((((p.X >= Me.Left) And (p.X <= Me.Right)) And (p.Y >= Me.Top)) And (p.Y <= Me.Bottom)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same test as RectOverlap with both rectangles passed in; swapping the arguments swaps the
    ''' two terms of each Or, so the result does not depend on their order.
    ''' </summary>
    Public Overloads Shared Function RectanglesOverlap(ByVal r1 As Rect, ByVal r2 As Rect) As Boolean
        Dim xOverlap As Boolean = True
        Dim yOverlap As Boolean = True
        If ((r1.Left < r2.Left And r1.Right < r2.Left) Or (r1.Left > r2.Left And r2.Right < r1.Left)) Then
            xOverlap = False
        End If
        If ((r1.Top < r2.Top And r1.Bottom < r2.Top) Or (r1.Top > r2.Top And r2.Bottom < r1.Top)) Then
            yOverlap = False
        End If
        Return (xOverlap And yOverlap)
    End Function
    Public Overloads Shared Function RectangleInRectangle(ByVal rec1 As Rect, ByVal rec2 As Rect) As Int32
        ' Unlike the instance RectInRect, this tests the corners of the first argument against the
        ' second.
        Dim num As Int32 = 0
        If PointInRectangle(New Point(rec1.X, rec1.Y), rec2) Then
            num += 1
        End If
        If PointInRectangle(New Point(rec1.X, rec1.Y + rec1.Height), rec2) Then
            num += 1
        End If
        If PointInRectangle(New Point(rec1.X + rec1.Width, rec1.Y + rec1.Height), rec2) Then
            num += 1
        End If
        If PointInRectangle(New Point(rec1.X + rec1.Width, rec1.Y), rec2) Then
            num += 1
        End If
        Return num
    End Function
    Public Overloads Shared Function PointInRectangle(ByVal p As Point, ByVal r As Rect) As Boolean
        If ((((p.X >= r.Left) And (p.X <= r.Right)) And (p.Y >= r.Top)) And (p.Y <= r.Bottom)) Then
            Return True
        End If
        Return False
    End Function
#End Region

#Region "Utility"
    Public Function Area() As Int32
        ' Int32 product of width and height; under VB's default checked arithmetic a result beyond
        ' Int32.MaxValue throws OverflowException.
        Return (Me.w * Me.h)
    End Function
    Public Function Intersects(ByVal r As Rect) As Boolean
        ' Here r is the parameter and Me.r the rectangle's own right edge; the tests are strict,
        ' so rectangles sharing only an edge or a corner count as intersecting.
        Return Not (l > r.r Or r.l > Me.r Or t > r.b Or r.t > b)
    End Function
    Public Overrides Function ToString() As String
        ' With X = 10, Y = 20 and edges 40 and 60 this gives "10,20 width:30, height:40".
        Return String.Format("{0},{1} width:{2}, height:{3}", Me.X, Me.Y, Me.w, Me.h)
    End Function
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Equality is by the four edges only; Radius and isRounded are not compared, so a rounded
        ' and a plain rectangle with the same edges are equal.
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is Rect Then Return False
        If Not Me.X = CType(obj, Rect).X Then Return False
        If Not Me.Y = CType(obj, Rect).Y Then Return False
        If Not Me.r = CType(obj, Rect).r Then Return False
        If Not Me.b = CType(obj, Rect).b Then Return False
        Return True
    End Function
    Public Function toRectangle() As Rectangle
        Return New Rectangle(Me.Location, Me.Size)
    End Function
    Public Sub Offset(ByVal X As Integer, ByVal Y As Integer)
        Me.X += X
        Me.Y += Y
        Me.Width += X
        Me.Height += Y
    End Sub
    Public Function GetPath() As GraphicsPath
        Dim rec As RectangleF
        ' Corners are added clockwise from the top-left. Consecutive segments in one GraphicsPath
        ' figure are joined by straight lines, so only corner arcs or corner lines need adding,
        ' and CloseFigure supplies the last side.
        Dim path As New GraphicsPath()

        Dim allRadius As Int32 = RadiusAll

        ' No rounding, so add an ordinary four sides rectangle
        If Not isRounded Then
            path.AddRectangle(Me.toRectangle)
        Else

            ' All sides have equal radius, add a roundRec
            If Not allRadius = -1 Then
                ' One square of side 2 × radius is moved from corner to corner: for a 100 × 50
                ' rectangle at 0,0 with radius 10 it sits at 0,0, then X = 80, then Y = 30, then X
                ' = 0, each step changing one coordinate.
                rec = New RectangleF(CType(Me.Location, PointF), New SizeF(allRadius * 2.0, allRadius * 2.0))

                ' topLeft
                path.AddArc(rec, 180, 90)

                ' topRight
                rec.X = Me.Right - allRadius * 2.0
                path.AddArc(rec, 270, 90)

                ' bottomRight
                rec.Y = Me.Bottom - allRadius * 2.0
                path.AddArc(rec, 0, 90)

                ' bottomLeft
                rec.X = Me.Left
                path.AddArc(rec, 90, 90)

            Else
                ' TopLeft
                If _Radius.TopLeft = 0 Then
                    ' A zero-radius corner becomes a zero-length line at the corner point, so the
                    ' figure still starts there.
                    path.AddLine(Me.X, Me.Y, Me.X, Me.Y) ' Add an extra point
                Else
                    rec = New RectangleF(Location, New SizeF(_Radius.TopLeft * 2.0, _Radius.TopLeft * 2.0))
                    path.AddArc(rec, 180, 90)
                End If

                ' TopRight
                If _Radius.TopRight = 0 Then
                    ' With a square top-right corner, this line runs along the top edge to the
                    ' corner itself, since TopRight is 0 here.
                    path.AddLine(Me.X + _Radius.TopLeft, Me.Y, Me.Right - _Radius.TopRight, Me.Top)
                Else
                    ' Each arc square is rebuilt at Location and then shifted to its corner, so
                    ' only the coordinates that differ from the top-left need changing.
                    rec = New RectangleF(Me.Location, New SizeF(_Radius.TopRight * 2.0, _Radius.TopRight * 2.0))
                    rec.X = Me.Right - _Radius.TopRight * 2.0
                    path.AddArc(rec, 270, 90)
                End If

                ' BottomRight
                If _Radius.BottomRight = 0 Then
                    ' For a square bottom-right corner, the line runs down the right edge from
                    ' below the top-right radius to the corner.
                    path.AddLine(Me.Right, Me.Top + _Radius.TopRight, Me.Right, Me.Bottom - _Radius.BottomRight)
                Else
                    rec = New RectangleF(Me.Location, New SizeF(_Radius.BottomRight * 2.0, _Radius.BottomRight * 2.0))
                    rec.Y = Me.Bottom - _Radius.BottomRight * 2.0
                    rec.X = Me.Right - _Radius.BottomRight * 2.0
                    path.AddArc(rec, 0, 90)
                End If

                ' BottomLeft
                If _Radius.BottomLeft = 0 Then
                    path.AddLine(Me.Right - _Radius.BottomRight, Me.Bottom, Me.X - _Radius.BottomLeft, Me.Bottom)
                Else
                    rec = New RectangleF(Me.Location, New SizeF(_Radius.BottomLeft * 2.0, _Radius.BottomLeft * 2.0))
                    rec.Y = Me.Bottom - _Radius.BottomLeft * 2.0
                    path.AddArc(rec, 90, 90)
                End If
            End If
        End If

        path.CloseFigure()
        ' Each call returns a new GraphicsPath, which is disposable and is owned by the caller.
        Return path
    End Function

    Private Function ValidateRadius(ByVal r As Int32) As Int32
        ' Clamps to 0 and then to half of Width and Height. Because / is floating division, odd
        ' sides are floored: width 25 gives 12.5, so a request of 13 becomes 12 while 12 passes.
        ' With width 30 and height 10, a request of 12 becomes 5.
        Dim newVal As Int32 = r
        If newVal < 0 Then
            newVal = 0
        End If
        If newVal > Me.Width / 2 Then
            newVal = DoubleToInt(Me.Width / 2)
        End If
        If newVal > Me.Height / 2 Then
            newVal = DoubleToInt(Me.Height / 2)
        End If
        Return newVal
    End Function

    Private Function DoubleToInt(ByVal value As Double) As Int32
        ' Rounds toward negative infinity by formatting the Double as text, parsing it as Decimal
        ' and flooring it, so 12.5 becomes 12.
        Return Decimal.ToInt32(Decimal.Floor(Decimal.Parse(value.ToString)))
    End Function
#End Region
End Structure
End Namespace
