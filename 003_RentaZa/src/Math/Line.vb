' Models a segment between two integer points, with cached derived values, geometric queries and a
' text form for designers; the System.Math import lets Sqrt be called unqualified. Changes to an
' endpoint through P1, P2, the indexer, the constructors that take points, Rotate and Translate
' all end in Recalc, which refreshes Length, MinV, MaxV, SizeV, CenterOff and Direction together
' so that those read-only values match the endpoints. The nested converter and the string
' constructor share the "X1,Y1/X2,Y2" form that ToString writes. Equality ignores the order of the
' endpoints, and the hash code agrees with it. The shared helpers Dist2, LineTranslate and
' LineRotate do the arithmetic behind the instance methods.
Imports System.Math
Namespace Math
''' <summary>
''' Implementation of Line
''' </summary>
    <System.ComponentModel.TypeConverterAttribute(GetType(Line.LineConverter))> _
    <Serializable()> _
Partial Public Class Line
    Implements System.IEquatable(Of Line), IEnumerable
    ''' <summary>
    ''' Lets a property grid show and edit a Line as text and expand it into its browsable
    ''' properties; conversions that do not involve text go to the base converter.
    ''' </summary>
    Public Class LineConverter
        Inherits System.ComponentModel.ExpandableObjectConverter
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            If destinationType Is GetType(System.String) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        ''' <summary>
        ''' CanConvertFrom to allow convert from String to Line
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(System.String) Then
                Return True
            End If
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function
        ''' <summary>
        '''  ConvertTo
        ''' </summary>
        ''' <returns>Object</returns>
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is GetType(System.String) Then
                ' A missing Line is written as two points at the origin instead of failing.
                If value Is Nothing Then Return "0,0/0,0"
                Return CType(value, Line).ToString()
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function


         ''' <summary>
        ''' ConvertFrom
        ''' </summary>
        ''' <returns>Object</returns>
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                                              ByVal culture As System.Globalization.CultureInfo, _
                                              ByVal value As Object) As Object
            If TypeOf value Is String Then
                ' Spaces are removed before the string constructor parses, so "1, 2 / 3, 4" is
                ' read as "1,2/3,4".
                Return New Line(Replace(CType(value, String), " ", String.Empty))
            Else
                Return MyBase.ConvertFrom(context, culture, value)
            End If
        End Function
    End Class
#Region "Priavate Variables"
    ''' <summary>
    ''' Private Line P1 Variable
    ''' </summary>
    Private _P1 As System.Drawing.Point
    ''' <summary>
    ''' Private Line P2 Variable
    ''' </summary>
    Private _P2 As System.Drawing.Point
    ''' <summary>
    ''' Private Length Variable
    ''' </summary>
    Private _Length As Double = 0
    ''' <summary>
    ''' Private MaxV Variable
    ''' </summary>
    Private _MaxV As System.Drawing.Point
    ''' <summary>
    ''' Private MinV Variable
    ''' </summary>
    Private _MinV As System.Drawing.Point
    ''' <summary>
    ''' Private SizeV Variable
    ''' </summary>
    Private _SizeV As System.Drawing.Point
    ''' <summary>
    ''' Private CenterOff Variable
    ''' </summary>
    Private _CenterOff As System.Drawing.Point
    ''' <summary>
    ''' Private Direction Variable
    ''' </summary>
    Private _Direction As System.Drawing.Point

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The Line P1
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Browsable(True)> _
    <ComponentModel.ParenthesizePropertyName(False)> _
    Public Property P1 As System.Drawing.Point
        Get
            Return _P1
        End Get
        Set(ByVal value As System.Drawing.Point)
            ' Recalc runs only when the point actually changes, so assigning the same point again
            ' does no work.
            If Not _P1.Equals((value)) Then
                _P1 = value
                Recalc()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Line P2
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    <System.ComponentModel.Browsable(True)> _
    <ComponentModel.ParenthesizePropertyName(False)> _
    Public Property P2 As System.Drawing.Point
        Get
            Return _P2
        End Get
        Set(ByVal value As System.Drawing.Point)
            If Not _P2.Equals((value)) Then
                _P2 = value
                Recalc()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access to internal
    ''' </summary>
    ''' <returns>Integer</returns>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Default Public Property Item(ByVal Idx As UInteger) As Integer
        Get
            ' Indexes the four coordinates in the order P1.X, P1.Y, P2.X, P2.Y. Any index above 2
            ' falls to P2.Y instead of raising an error, and the enumerator walks indexes 0 to 3.
            Select Case Idx
                Case 0
                    Return P1.X
                Case 1
                    Return P1.Y
                Case 2
                    Return P2.X
                Case Else
                    Return P2.Y
            End Select
        End Get
        Set(ByVal value As Integer)
            ' Each set builds a new Point and assigns it through the P1 or P2 property, so Recalc
            ' runs when the value changes. As in the getter, any index above 2 writes P2.Y.
            Select Case Idx
                Case 0
                    P1 = New Point(value, P1.Y)
                Case 1
                    P1 = New Point(P1.X, value)
                Case 2
                    P2 = New Point(value, P2.Y)
                Case Else
                    P2 = New Point(P2.X, value)
            End Select


        End Set
    End Property

    ''' <summary>
    ''' The Length delta X,Y
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Length As Double
        Get
            Return _Length
        End Get
    End Property

    ''' <summary>
    ''' The Max point
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property MaxV As System.Drawing.Point
        Get
            Return _MaxV
        End Get
    End Property

    ''' <summary>
    ''' The Min point
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
    System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property MinV As System.Drawing.Point
        Get
            Return _MinV
        End Get
    End Property

    ''' <summary>
    ''' The Max Min point
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SizeV As System.Drawing.Point
        Get
            Return _SizeV
        End Get
    End Property

    ''' <summary>
    ''' The Center Off point
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CenterOff As System.Drawing.Point
        Get
            Return _CenterOff
        End Get
    End Property

    ''' <summary>
    ''' The Direction point
    ''' </summary>
    ''' <returns>Point</returns>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Direction As System.Drawing.Point
        Get
            Return _Direction
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="v">System.Drawing.Point</param>
    ''' <param name="w">System.Drawing.Point</param>
    Public Sub New(ByVal v As System.Drawing.Point, ByVal w As System.Drawing.Point)
        _P1 = v
        _P2 = w
        Recalc()
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="points">Array of two point</param>
    Public Sub New(ByVal points() As System.Drawing.Point)
        ' A shorter array leaves the missing endpoints at the origin, and elements after the
        ' second are ignored; Recalc runs either way.
        If points.Length > 0 Then _P1 = points(0)
        If points.Length > 1 Then _P2 = points(1)
        Recalc()
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        MyClass.New(New System.Drawing.Point(x1, y1), New System.Drawing.Point(x2, y2))
    End Sub
    ''' <summary>
    ''' Constructor from the text form "X1,Y1/X2,Y2" that ToString writes
    ''' </summary>
    Public Sub New(ByVal s As String)
        ' Expects "X1,Y1/X2,Y2": the slash separates the points and each comma separates X from Y.
        ' Text with fewer parts fails with an index error, and CInt converts each part.
        Dim p() As String = s.Split("/"c)
        Dim a() As String = p(0).Split(","c)
        Dim b() As String = p(1).Split(","c)
        _P1 = New System.Drawing.Point(CInt(a(0)), CInt(a(1)))
        _P2 = New System.Drawing.Point(CInt(b(0)), CInt(b(1)))
        Recalc()
    End Sub

    ''' <summary>
    ''' Derives Length, MinV, MaxV, SizeV, CenterOff (the negated centre) and Direction from P1 and P2.
    ''' </summary>
    Private Sub Recalc()
        ' Example for P1 (2,8) and P2 (6,2): Length is the square root of 52, about 7.21; MinV
        ' (2,2); MaxV (6,8); SizeV (4,6); CenterOff (-4,-5); Direction (4,-6). The order of these
        ' steps matters, because SizeV uses MinV and MaxV, and CenterOff uses MinV and SizeV.
        _Length = System.Math.Sqrt(Dist2(_P1, _P2))
        _MinV = New System.Drawing.Point(System.Math.Min(_P1.X, _P2.X), System.Math.Min(_P1.Y, _P2.Y))
        _MaxV = New System.Drawing.Point(System.Math.Max(_P1.X, _P2.X), System.Math.Max(_P1.Y, _P2.Y))
        _SizeV = New System.Drawing.Point(_MaxV.X - _MinV.X, _MaxV.Y - _MinV.Y)
        ' Half the size is taken with integer division, so an odd extent of 5 adds 2. CenterOff is
        ' the negated centre of the bounding box, which LineRotate adds to move that centre to the
        ' origin.
        _CenterOff = New System.Drawing.Point(-(_MinV.X + _SizeV.X \ 2), -(_MinV.Y + _SizeV.Y \ 2))
        _Direction = New System.Drawing.Point(_P2.X - _P1.X, _P2.Y - _P1.Y)
    End Sub

#Region "Operators"
    ''' <summary>
    ''' Compare two lines
    ''' </summary>
    ''' <param name="l1">Line</param>
    ''' <param name="L2">Line</param>
    ''' <returns>Boolean</returns>
    Public Shared Operator =(ByVal l1 As Line, ByVal L2 As Line) As Boolean
        ' Lines match when their endpoints agree in the same order or swapped, so (1,2)-(3,4)
        ' equals (3,4)-(1,2). Both operands are dereferenced, which is why Equals1 checks for
        ' Nothing first.
        Return ((l1.P1.X = L2.P1.X And l1.P1.Y = L2.P1.Y) AndAlso (l1.P2.X = L2.P2.X And l1.P2.Y = L2.P2.Y)) _
        Or ((l1.P1.X = L2.P2.X And l1.P1.Y = L2.P2.Y) AndAlso (l1.P2.X = L2.P1.X And l1.P2.Y = L2.P1.Y))
    End Operator

    ''' <summary>
    ''' Compare two lines
    ''' </summary>
    ''' <param name="l1">Line</param>
    ''' <param name="L2">Line</param>
    ''' <returns>Boolean</returns>
    Public Shared Operator <>(ByVal l1 As Line, ByVal L2 As Line) As Boolean
        Return Not (l1 = L2)
    End Operator

    ''' <summary>
    ''' Convert a line into a Vector2
    ''' </summary>
    ''' <param name="l">The Line to convert</param>
    ''' <returns>Vector2</returns>
    Public Shared Narrowing Operator CType(ByVal l As Line) As Vector2
        ' Passes Direction turned a quarter turn, (-dy, dx), which is perpendicular to the line:
        ' P1 (0,0) and P2 (3,1) give (-1,3), whose dot product with (3,1) is 0.
        Return New Vector2(-(l.P2.Y - l.P1.Y), l.P2.X - l.P1.X)
    End Operator
#End Region

#Region "Public Method"
    ''' <summary>
    ''' Return the relative side of the curent line to a point
    ''' </summary>
    ''' <returns>Integer 1,0,-1</returns>
    Public Function Side(ByVal p As System.Drawing.Point) As Integer
        Dim i As Single
        ' The sign of the cross product of Direction and the vector from P1 to p gives the side of
        ' the infinite line. For P1 (0,0), P2 (4,0) and p (1,3) it is 4*3 - 1*0 = 12, so the
        ' result is 1; any point on the line, even beyond the ends, gives 0.
        i = (P2.X - P1.X) * (p.Y - P1.Y) - (p.X - P1.X) * (P2.Y - P1.Y)
        If i > 0 Then
            Return 1
        ElseIf i < 0 Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Public Function Dist2Point(ByVal p As System.Drawing.Point) As Double
        Dim r As Double = 0
        ' Squared length of the segment. Zero means both ends coincide, so the distance is simply
        ' the distance to P1.
        Dim l2 As Double = Dist2(_P1, _P2)
        If (l2 = 0.0) Then
            r = System.Math.Sqrt(Dist2(p, _P1)) ' v == w case
        Else
            ' t is where p projects onto the line, as a fraction of the segment that is 0 at P1
            ' and 1 at P2: P1 (0,0), P2 (10,0) and p (4,3) give t = 40/100 = 0.4.
            Dim t As Double = ((p.X - _P1.X) * (_P2.X - _P1.X) + (p.Y - _P1.Y) * (_P2.Y - _P1.Y)) / l2
            ' Projections that fall before P1 or after P2 are measured to the nearer endpoint, so
            ' the result is the distance to the segment, not to the infinite line.
            If (t < 0.0) Then
                r = Sqrt(Dist2(p, _P1))       ' Beyond the 'v' end of the segment
            ElseIf (t > 1.0) Then
                r = Sqrt(Dist2(p, _P2))  ' Beyond the 'w' end of the segment
            Else
                ' The foot of the projection is rounded to whole coordinates, so the result can
                ' differ slightly from the exact distance. In the example above q is (4,0) and the
                ' distance is 3.
                Dim q As Drawing.Point = New Point(CInt(_P1.X + t * (_P2.X - _P1.X)), CInt(_P1.Y + t * (_P2.Y - _P1.Y)))
                r = Sqrt(Dist2(p, q))
            End If
        End If

        Return r

    End Function
    ''' <summary>
    ''' Rotate the line
    ''' </summary>
    ''' <param name="Deg">Double</param>
    Public Sub Rotate(ByVal Deg As Double)
        ' LineRotate turns the line about the centre of its bounding box; its endpoints are then
        ' copied back and the cached values refreshed.
        Dim _Nl As Line = LineRotate(Me, Deg)
        _P1 = _Nl.P1
        _P2 = _Nl.P2
        Me.Recalc()
    End Sub

    ''' <summary>
    ''' Translate the Line
    ''' </summary>
    ''' <param name="t">Translation point</param>
    Public Sub Translate(ByVal t As System.Drawing.Point)
        ' Adds t to both endpoints, so Length, SizeV and Direction stay the same while MinV, MaxV
        ' and CenterOff move.
        Dim _Nl As Line = LineTranslate(Me, t)
        _P1 = _Nl.P1
        _P2 = _Nl.P2
        Me.Recalc()
    End Sub
    ''' <summary>
    ''' Convert To Points
    ''' </summary>
    Public Function ToPoints() As System.Drawing.Point()
        ' Returns a new two-element array of copies of the endpoints, so changing the array does
        ' not move the line.
        Dim _out(1) As System.Drawing.Point
        _out(0) = _P1
        _out(1) = _P2
        Return _out
    End Function
    ''' <summary>
    ''' Clone this instance
    ''' </summary>
    ''' <returns>Line</returns>
    Public Function Clone() As Line
        ' Goes through the four-integer constructor, so the clone gets its own freshly calculated
        ' cached values.
        Return New Line(_P1.X, _P1.Y, _P2.X, _P2.Y)
    End Function
    ''' <summary>
    ''' ToString
    ''' </summary>
    ''' <returns>String X1,Y1/X2,Y2</returns>
    Public Overrides Function ToString() As String
        Return String.Format("{0},{1}/{2},{3}", _P1.X, _P1.Y, _P2.X, _P2.Y)
    End Function

    ''' <summary>
    ''' Line Intercept
    ''' </summary>
    ''' <param name="l">Line</param>
    ''' <returns>Point</returns>
    Public Function Intersect(ByVal l As Line) As Drawing.Point
        Dim I As New Drawing.Point
        ' Deno is the determinant of the two direction vectors. It is zero when the lines are
        ' parallel, or when either line has zero length.
        Dim Deno As Double = (_P1.X - _P2.X) * (l.P1.Y - l.P2.Y) - (_P1.Y - _P2.Y) * (l.P1.X - l.P2.X)
        ' Num1 and Num2 are the numerators of the standard formula for where two infinite lines
        ' cross, so the point can lie outside both segments.
        Dim Num1 As Double = (_P2.X - _P1.X) * (l.P1.X * l.P2.Y - l.P2.X * l.P1.Y) - (l.P2.X - l.P1.X) * (_P1.X * _P2.Y - _P2.X * _P1.Y)
        Dim Num2 As Double = (l.P1.Y - l.P2.Y) * (_P1.X * _P2.Y - _P2.X * _P1.Y) - (_P1.Y - _P2.Y) * (l.P1.X * l.P2.Y - l.P2.X * l.P1.Y)
        If Not Deno = 0.0 Then
            ' Example: (0,0)-(4,4) against (0,4)-(4,0) gives Deno -32, Num1 -64 and Num2 -64, so
            ' the point is (2,2). When Deno is zero the empty point (0,0) is returned, and only
            ' DoIntersect tells it apart from a real crossing at the origin.
            I.X = CInt(Num1 / Deno)
            I.Y = CInt(Num2 / Deno)
        End If
        Return I
    End Function

    ''' <summary>
    ''' Compute Line intercept indicator
    ''' </summary>
    ''' <param name="l">Line</param>
    ''' <returns>Boolean</returns>
    Public Function DoIntersect(ByVal l As Line) As Boolean
        Dim Deno As Double = (_P1.X - _P2.X) * (l.P1.Y - l.P2.Y) - (_P1.Y - _P2.Y) * (l.P1.X - l.P2.X)
        ' Uses the same determinant as Intersect, so True only means the infinite lines are not
        ' parallel; the segments themselves may not touch.
        Return Not Deno = 0.0
    End Function

    ''' <summary>
    ''' Compue External angle bettwin two line
    ''' </summary>
    ''' <param name="otherLine">Line</param>
    ''' <returns>Double</returns>
    Public Function GetExteriorAngleDegree(ByVal otherLine As Line) As Double
        Dim angle As Double
        Dim seg1 As Drawing.Point = Direction
        Dim seg2 As Drawing.Point = otherLine.Direction

        ' The difference between the two direction angles measured from the X axis, in radians,
        ' strictly between -2π and 2π.
        angle = System.Math.Atan2(seg2.Y, seg2.X) - System.Math.Atan2(seg1.Y, seg1.X)


        angle *= 180 / System.Math.PI

        ' A negative angle is wrapped once into the range from 0 up to 360: direction (1,0)
        ' against (0,-1) gives -90, returned as 270, while (1,0) against (0,1) gives 90. A
        ' zero-length line has Atan2(0,0) = 0, so it counts as pointing along X.
        If angle < 0 Then angle += 360
        Return angle
    End Function

#End Region

#Region "IEquatable(Of Line) Members"

    Public Overloads Function Equals1(ByVal other As Line) As Boolean Implements System.IEquatable(Of Line).Equals
        ' Checks for Nothing before calling the = operator, which would otherwise dereference the
        ' missing line.
        Return other IsNot Nothing AndAlso Me = other
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' TypeOf is False for Nothing, so a missing argument gives False.
        If TypeOf obj Is Line Then
            If CType(obj, Line) = Me Then
                Return True
            End If
        End If
        Return False
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' XOR does not depend on order, so a line and its reversed copy, which = treats as equal,
        ' get the same hash code.
        Return P1.X.GetHashCode Xor P1.Y.GetHashCode Xor P2.X.GetHashCode Xor P2.Y.GetHashCode
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Enumerating yields the four coordinates in indexer order: P1.X, P1.Y, P2.X, P2.Y.
        Return New LineEnumerator(Me)
    End Function

    <Serializable()> _
    Private Class LineEnumerator
        Implements IEnumerator
        ''' <summary>
        ''' Keeps a reference to the line itself, so endpoint changes made during enumeration show
        ''' in later reads of Current.
        ''' </summary>
        Private _theLine As Line
        Private location As Integer
        Public Sub New(ByVal l As Line)
            _theLine = l
            location = -1
        End Sub
        Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            location += 1
            ' Starts from -1 so the first MoveNext lands on index 0, and returns False once past
            ' index 3.
            Return (location <= 3)
        End Function

        ReadOnly Property Current() As Object Implements IEnumerator.Current
            Get
                ' Current is valid only after a MoveNext that returned True.
                If location < 0 OrElse location > 3 Then Throw New InvalidOperationException("The enumerator is either before the first element or after the last element of the line")
                Return _theLine(CUInt(location))
            End Get
        End Property

        Sub Reset() Implements IEnumerator.Reset
            location = -1
        End Sub
    End Class

#End Region

#Region "Static"
    ''' <summary>
    ''' Convert from Degree to Radian
    ''' </summary>
    ''' <param name="AngleDegree">Double</param>
    ''' <returns>Double Radiant</returns>
    Public Shared Function DegreeToRadian(ByVal AngleDegree As Double) As Double
        Return AngleDegree * System.Math.PI / 180.0
    End Function


    ''' <summary>
    ''' Get the squared distance betwen two points
    ''' </summary>
    ''' <param name="lp1">System.Drawing.Point</param>
    ''' <param name="lp2">System.Drawing.Point</param>
    ''' <returns>Double</returns>
    Public Shared Function Dist2(ByVal lp1 As Drawing.Point, ByVal lp2 As Drawing.Point) As Double
        ' Sum of the squared coordinate differences; Abs does not change a square. Length and
        ' Dist2Point take its square root, and Dist2Point also uses the squared value directly in
        ' its projection.
        Return System.Math.Pow(System.Math.Abs(lp1.X - lp2.X), 2) + System.Math.Pow(System.Math.Abs(lp1.Y - lp2.Y), 2)
    End Function

    ''' <summary>
    ''' Translate Line
    ''' </summary>
    ''' <param name="l">Line to translate</param>
    ''' <param name="t">Translation point</param>
    ''' <returns>Line</returns>
    Public Shared Function LineTranslate(ByVal l As Line, ByVal t As Drawing.Point) As Line
        ' Returns a new Line and leaves the argument unchanged; Translate copies the result's
        ' endpoints back into the instance.
        Return New Line(New Drawing.Point(l.P1.X + t.X, l.P1.Y + t.Y), _
                        New Drawing.Point(l.P2.X + t.X, l.P2.Y + t.Y))
    End Function

    ''' <summary>
    ''' Rotate Line
    ''' </summary>
    ''' <param name="l">Line to rotate</param>
    ''' <param name="Deg">Double</param>
    ''' <returns>Line</returns>
    Public Shared Function LineRotate(ByVal l As Line, ByVal Deg As Double) As Line
        ' Positive degrees turn from the positive X axis toward the positive Y axis.
        Dim Sin As Double = System.Math.Sin(DegreeToRadian(Deg))
        Dim Cos As Double = System.Math.Cos(DegreeToRadian(Deg))
        Dim coff As Drawing.Point = l.CenterOff
        ' Adding CenterOff moves the centre of the bounding box to the origin, so the rotation
        ' happens about that centre; the same offset is subtracted afterwards.
        Dim tp1 As Drawing.Point = New Point(l.P1.X + coff.X, l.P1.Y + coff.Y)
        Dim tp2 As Drawing.Point = New Point(l.P2.X + coff.X, l.P2.Y + coff.Y)
        ' Each rotated coordinate is rounded with CInt. Example: P1 (0,0) and P2 (4,0) at 90
        ' degrees give CenterOff (-2,0), shifted ends (-2,0) and (2,0), rotated ends (0,-2) and
        ' (0,2), and shifted back (2,-2) and (2,2).
        Dim rp1 As Drawing.Point = New Point(CInt(tp1.X * Cos - tp1.Y * Sin), CInt(tp1.Y * Cos + tp1.X * Sin))
        Dim rp2 As Drawing.Point = New Point(CInt(tp2.X * Cos - tp2.Y * Sin), CInt(tp2.Y * Cos + tp2.X * Sin))
        Return New Line(New Drawing.Point(rp1.X - coff.X, rp1.Y - coff.Y), _
                        New Drawing.Point(rp2.X - coff.X, rp2.Y - coff.Y))
    End Function

#End Region

End Class
End Namespace
