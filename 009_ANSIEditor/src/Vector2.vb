''' <summary>
''' The X and Y setters are private, so operators and methods return new values. Only
''' RotateDegree changes the vector in place.
''' </summary>
Public Structure Vector2
	Private privateX As Double
	Private privateY As Double

	''' <summary>
	'''     Create a new vector from the given components.
	'''     (x, y)
	''' </summary>
	''' <param name="x"> The x component of the new Vector2. </param>
	''' <param name="y"> The y component of the new Vector2 </param>
	Public Sub New(ByVal x As Double, ByVal y As Double)
		' Me.New() zero-fills the structure, which allows the properties to be set inside the
		' constructor.
		Me.New()
		Me.X = x
		Me.Y = y
	End Sub

	''' <summary>
	'''     Create a new Vector2 with integer coordinates.
	'''     (X, Y)
	''' </summary>
	''' <param name="p"> The point specifying the X and Y coordinates. </param>
	Public Sub New(ByVal p As Point)
		Me.New()
		Me.X = p.X
		Me.Y = p.Y
	End Sub

	''' <summary>
	'''     Create a new vector from an angle in degrees.
	'''     The angle should be measured counter clockwise from the X axis.
	'''     (cos(θ), sin(θ))
	''' </summary>
	Public Sub New(ByVal angle As Double)
		Me.New()
		' The angle is in degrees. 90 gives (6.1E-17, 1), so the cosine is not exactly 0.
		X = Math.Cos(Math.PI * angle / 180)
		Y = Math.Sin(Math.PI * angle / 180)
	End Sub

	''' <summary>
	'''     Create a new Vector2 from a PointF.
	''' </summary>
	''' <param name="pt"> The PointF. </param>
	Public Sub New(ByVal pt As PointF)
		Me.New()
		X = pt.X
		Y = pt.Y
	End Sub

	''' <summary>
	'''     Create a new vector from between two PointF.
	'''     (X2 - X, Y2 - Y)
	''' </summary>
	''' <param name="st"> The starting position of the Vector2. </param>
	''' <param name="end"> The ending position of the Vector2. </param>
	Public Sub New(ByVal st As PointF, ByVal [end] As PointF)
		Me.New()
		' Points in the direction from st to end: (1,1) to (4,5) gives (3,4).
		X = [end].X - st.X
		Y = [end].Y - st.Y
	End Sub

	''' <summary>
	'''     The left-hand value of the Vector2.
	'''     (X, 0)
	''' </summary>
	Public Property X() As Double
		Get
			Return privateX
		End Get
		Private Set(ByVal value As Double)
			privateX = value
		End Set
	End Property

	''' <summary>
	'''     The right-hand value of the Vector2.
	'''     (0, Y)
	''' </summary>
	Public Property Y() As Double
		Get
			Return privateY
		End Get
		Private Set(ByVal value As Double)
			privateY = value
		End Set
	End Property

	''' <summary>
	'''     The square of the length of the Vector2.
	'''     X2 + Y2
	''' </summary>
	Public ReadOnly Property LengthSquared() As Double
		Get
			Return X * X + Y * Y
		End Get
	End Property

	''' <summary>
	'''     The length of the Vector2.
	'''     sqrt(x2 + y2)
	''' </summary>
	Public ReadOnly Property Length() As Double
		Get
			' For (3,4): LengthSquared is 25 and Length is 5.
			Return Math.Sqrt(LengthSquared)
		End Get
	End Property

	''' <summary>
	'''     The magnitude of the Vector2
	''' </summary>
	Public ReadOnly Property Magnitude() As Double
		Get
			Return Length
		End Get
	End Property

	''' <summary>
	'''     Return the Vector2 of unit length facing the same direction.
	''' </summary>
	Public ReadOnly Property Normalized() As Vector2
		Get
			Dim l As Double = Length
			' A zero vector returns (0,0) instead of dividing by zero and producing NaN.
			If l <> 0 Then
				Return New Vector2(X / l, Y / l)
			End If
			Return New Vector2()
		End Get
	End Property

	''' <summary>
	'''     Rotate a point about (0, 0) by a given angle in radians.
	''' </summary>
	''' <param name="angle"> Angle in radians. </param>
	''' <returns> The rotated point. </returns>
	Public Function Rotate(ByVal angle As Double) As Vector2
		Dim sa As Double = Math.Sin(angle)
		Dim ca As Double = Math.Cos(angle)
		' Standard rotation matrix. (1,0) rotated by π/2 gives about (0,1): counterclockwise
		' with Y up, clockwise on screen where Y points down.
		Dim rx As Double = X * ca - Y * sa
		Dim ry As Double = X * sa + Y * ca
		Return New Vector2(rx, ry)
	End Function

	''' <summary>
	'''     The cross product is a binary operation on two vectors in three-dimensional space.
	'''     It results in a vector that is perpendicular to both vectors.
	''' </summary>
	''' <param name="v"> </param>
	''' <returns> Returns the magnitude of the vector. </returns>
	Public Function CrossProduct(ByVal v As Vector2) As Double
		' This is the Z part of the 3-D cross product. (1,0) with (0,1) gives 1. A positive
		' result means v lies counterclockwise from this vector.
		Return X * v.Y - v.X * Y
	End Function

	''' <summary>
	'''     The resulting value is a scalar
	''' </summary>
	''' <param name="v"> </param>
	''' <returns> Returns a Double of the result. </returns>
	Public Function DotProduct(ByVal v As Vector2) As Double
		Return X * v.X + Y * v.Y
	End Function

	''' <summary>
	'''     Arbitrary determination of left or right of line.
	''' </summary>
	''' <param name="pt1"> Line start. </param>
	''' <param name="pt2"> Line end. </param>
	''' <param name="pt3"> </param>
	''' <returns> If true the point is Clockwise (Right). </returns>
	Public Shared Function IsClockwise(ByVal pt1 As PointF, ByVal pt2 As PointF, ByVal pt3 As PointF) As Boolean
		' Both vectors start at pt2. For collinear points the product is 0, so IsClockwise and
		' IsCCW both return False.
		Dim v1 As New Vector2(pt2, pt1)
		Dim v2 As New Vector2(pt2, pt3)
		Return v1.CrossProduct(v2) < 0
	End Function

	''' <summary>
	'''     Arbitrary determination of left or right of line.
	''' </summary>
	''' <param name="pt1"> Line start. </param>
	''' <param name="pt2"> Line end. </param>
	''' <param name="pt3"> </param>
	''' <returns> If true the point is Counter Clockwise (Left). </returns>
	Public Shared Function IsCCW(ByVal pt1 As PointF, ByVal pt2 As PointF, ByVal pt3 As PointF) As Boolean
		Dim v1 As New Vector2(pt2, pt1)
		Dim v2 As New Vector2(pt2, pt3)
		Return v1.CrossProduct(v2) > 0
	End Function

	''' <summary>
	'''     Returns the distance from a point to an infinite line.
	''' </summary>
	''' <param name="pt"> The point to test against the line. </param>
	''' <param name="lnA"> A point on the line. </param>
	''' <param name="lnB"> Another point on the line. </param>
	''' <returns> Returns the distance from pt to the line segment. </returns>
	Public Shared Function DistancePointLine(ByVal pt As PointF, ByVal lnA As PointF, ByVal lnB As PointF) As Double
		Dim v1 As New Vector2(lnA, lnB)
		Dim v2 As New Vector2(lnA, pt)
		' If lnA equals lnB, the magnitude is 0 and the result is NaN. Example: pt (0,2) and
		' line (0,0)-(4,0) give v1 (1,0), v2 (0,2), cross -2, distance 2.
		v1 = v1 / v1.Magnitude
		Return Math.Abs(v2.CrossProduct(v1))
	End Function

	''' <summary>
	'''     Rotate a Vector2 about (0, 0) by a given angle in degrees.
	''' </summary>
	''' <param name="Degree"> Angle in degrees. </param>
	Public Sub RotateDegree(ByVal Degree As Integer)
		' Degree is an Integer, so fractional angles cannot be passed.
		Dim Angle As Double = Degree * Math.PI / 180
		Dim sa As Double = Math.Sin(Angle)
		Dim ca As Double = Math.Cos(Angle)
		Dim rx As Double = X * ca - Y * sa
		Dim ry As Double = X * sa + Y * ca
		Me.X = rx
		Me.Y = ry
	End Sub

	''' <summary>
	'''     Returns a PointF from a Vector2.
	''' </summary>
	''' <returns> PointF. </returns>
	Public Function ToPointF() As PointF
		' CSng narrows each value to Single, so precision is lost.
		Dim Pt As New PointF(CSng(X), CSng(Y))
		Return Pt
	End Function

	''' <summary>
	'''     Returns the angle in degrees between the specified vectors.
	'''     One vector is considered the base vector.
	''' </summary>
	''' <param name="v1"> The base vector. </param>
	''' <param name="v2"> The target vector. </param>
	''' <returns> Double - The angle in degrees between the base vector and the target vector. </returns>
	Public Shared Function AngleBetween(ByVal v1 As Vector2, ByVal v2 As Vector2) As Double
		' The result is not normalised and lies between -360 and 360. v1 at 170° and v2 at
		' -170° give -340, not 20.
		Return 180 * (Math.Atan2(v2.Y, v2.X) - Math.Atan2(v1.Y, v1.X)) / Math.PI
	End Function

	Public Shared Operator +(ByVal v1 As Vector2, ByVal v2 As Vector2) As Vector2
		Return New Vector2(v1.X + v2.X, v1.Y + v2.Y)
	End Operator

	Public Shared Operator +(ByVal v As Vector2, ByVal p As Point) As Point
		' CInt rounds half to even: 2.5 becomes 2 and 3.5 becomes 4.
		Return New Point(CInt(v.X + p.X), CInt(v.Y + p.Y))
	End Operator

	Public Shared Operator +(ByVal p As Point, ByVal v As Vector2) As Point
		Return New Point(CInt(v.X + p.X), CInt(v.Y + p.Y))
	End Operator

	Public Shared Operator -(ByVal v1 As Vector2, ByVal v2 As Vector2) As Vector2
		Return New Vector2(v1.X - v2.X, v1.Y - v2.Y)
	End Operator

	Public Shared Operator -(ByVal p As Point, ByVal v As Vector2) As Point
		Return New Point(CInt(p.X - v.X), CInt(p.Y - v.Y))
	End Operator

	Public Shared Operator *(ByVal v As Vector2, ByVal d As Double) As Vector2
		Return New Vector2(d * v.X, d * v.Y)
	End Operator

	Public Shared Operator *(ByVal d As Double, ByVal v As Vector2) As Vector2
		Return New Vector2(d * v.X, d * v.Y)
	End Operator

	Public Shared Operator /(ByVal v As Vector2, ByVal d As Double) As Vector2
		' Dividing by 0 gives Infinity or NaN components and throws no exception.
		Return New Vector2(v.X / d, v.Y / d)
	End Operator

	Public Shared Operator -(ByVal v As Vector2) As Vector2
		Return New Vector2(-v.X, -v.Y)
	End Operator

	''' <summary>
	''' Narrowing conversion, so an explicit CType is needed. It uses the same CInt rounding as
	''' the Point operators.
	''' </summary>
	Public Shared Shadows Narrowing Operator CType(ByVal v As Vector2) As Point
		Return New Point(CInt(v.X), CInt(v.Y))
	End Operator

	''' <summary>
	'''     String representation of the Vector2.
	''' </summary>
	''' <returns> The string representation of this Vector2. </returns>
	Public Overrides Function ToString() As String
		' The numbers are formatted with the current culture's decimal separator.
		Return String.Format("({0} {1})", X, Y)
	End Function
End Structure
