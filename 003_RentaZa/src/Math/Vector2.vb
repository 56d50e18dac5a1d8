' Defines a mutable two-component double-precision vector that serves as a point, offset or size.
' It has arithmetic operators, conversions to and from System.Drawing points and sizes, and
' geometric helpers such as dot and cross products, angles, rotation and point-to-line distance.
' The operators and the Shared Vector* functions return new values, while most instance methods of
' the same name (Add, Multiply, Normalize, Rotate and others) overwrite the instance and also
' return the result. Division and normalization by zero give (0, 0) rather than infinities. A
' nested converter maps the type to and from "X, Y" text, and a nested enumerator yields X then Y.
Imports System.ComponentModel
Imports System.Globalization
Imports RentaZa.Math.UnitMatrix
Imports System.Windows
Namespace Math
''' <summary>
''' Serializable copies the two backing fields, and the TypeConverter attribute routes designer and
''' string conversion through the nested Vector2Converter.
''' </summary>
<Serializable>
<TypeConverter(GetType(Vector2.Vector2Converter))>
Public Structure Vector2 : Implements IEquatable(Of Vector2)
    Implements IEnumerable

    ''' <summary>
    ''' Backing fields for X and Y; the constructors write them directly, and the mutating methods
    ''' go through the properties.
    ''' </summary>
    Private _X As Double
    Private _Y As Double

    ''' <summary>
    ''' Gets or sets the vector's x-component.
    ''' </summary>
    Public Property X As Double
        Get
            Return _X
        End Get
        Set(value As Double)
            _X = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the vector's y-component.
    ''' </summary>
    Public Property Y As Double
        Get
            Return _Y
        End Get
        Set(value As Double)
            _Y = value
        End Set
    End Property

    ''' <summary>
    ''' Accesses the vector as an array.
    ''' </summary>
    ''' <param name="Idx">[in] The vector index.</param>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Default Public Property Item(Idx As Integer) As Double
        Get
            ' Only index 0 selects X; every other index, including negative ones, falls to Y, so
            ' Item(5) returns Y instead of throwing.
            Select Case Idx
                Case 0 : Return X
                Case Else : Return Y
            End Select
        End Get
        Set(value As Double)
            Select Case Idx
                Case 0 : X = value
                Case Else : Y = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' A vector with no length (0, 0).
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shared ReadOnly Property Null As Vector2
        Get
            ' Each read builds a new instance, so calling a mutating method on the returned value
            ' cannot change later reads of Null.
            Return New Vector2(0.0, 0.0)
        End Get
    End Property

    ''' <summary>
    ''' A unit vector (1, 1).
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shared ReadOnly Property Unit As Vector2
        Get
            ' Both components are 1, so this vector's length is about 1.414, not 1.
            Return New Vector2(1.0, 1.0)
        End Get
    End Property

    ''' <summary>
    ''' A vector with each of its components randomly chosen on the interval (-1.0, 1.0).
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shared ReadOnly Property Random As Vector2
        Get
            ' Randomize reseeds from the system timer on every read; Rnd returns a value that is
            ' at least 0 and below 1, so each component is at least -1 and below 1.
            Randomize()
            Return New Vector2((2 * Rnd() - 1), (2 * Rnd() - 1))
        End Get
    End Property

    ''' <summary>
    ''' Gets the vector's length.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Modulus As Double
        Get
            ' Euclidean length by raising to the power 0.5; for (3, 4) it gives 5, the same as
            ' Magnitude and VectorModulus.
            Return (X ^ 2 + Y ^ 2) ^ 0.5
        End Get
    End Property

    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property [Mod] As Double
        Get
            Return Modulus
        End Get
    End Property
    ''' <summary>
    ''' Gets the vector's length.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Magnitude As Double
        Get
            Return System.Math.Sqrt(X ^ 2 + Y ^ 2)
        End Get
    End Property

    ''' <summary>
    ''' A vector with no length (0, 0).
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shared ReadOnly Property VectorNull As Vector2
        Get
            Return New Vector2(0.0, 0.0)
        End Get
    End Property

    ''' <summary>
    ''' A unit vector (1, 1).
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Advanced)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shared ReadOnly Property VectorUnit As Vector2
        Get
            Return New Vector2(1.0, 1.0)
        End Get
    End Property

    ''' <summary>
    ''' MyClass.New() runs the structure's default initialization, zeroing both fields before they
    ''' are assigned.
    ''' </summary>
    Public Sub New(XVal As Double, YVal As Double)
        MyClass.New()
        _X = XVal
        _Y = YVal
    End Sub
    ''' <summary>
    ''' Copies only X and Y from the source value; all the single-value constructors below follow
    ''' this pattern.
    ''' </summary>
    Public Sub New(v As Vector4)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    Public Sub New(v As Vector3)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    Public Sub New(v As Vector2)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    Public Sub New(v As Vector)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    Public Sub New(v As Vectrix)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    Public Sub New(v As Drawing.Point)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    Public Sub New(v As Drawing.PointF)
        MyClass.New()
        _X = v.X
        _Y = v.Y
    End Sub
    ''' <summary>
    ''' Builds the offset from st to [end], i.e. end minus start: st (1, 2) and end (4, 6) give (3,
    ''' 4). IsClockwise, IsCCW and DistancePointLine rely on this order.
    ''' </summary>
    Public Sub New(st As Drawing.PointF, [end] As Drawing.PointF)
        MyClass.New()
        Me.X = [end].X - st.X
        Me.Y = [end].Y - st.Y
    End Sub
    ''' <summary>
    ''' Width maps to X and Height to Y.
    ''' </summary>
    Public Sub New(v As Drawing.Size)
        MyClass.New()
        _X = v.Width
        _Y = v.Height
    End Sub
    Public Sub New(v As Drawing.SizeF)
        MyClass.New()
        _X = v.Width
        _Y = v.Height
    End Sub

    ''' <summary>
    ''' Orders lexicographically: X decides first, and Y breaks ties, so (2, 0) &gt; (1, 9) and (1,
    ''' 5) &gt; (1, 3). When neither test passes, the function ends and returns the default False.
    ''' </summary>
    Public Shared Operator >(A As Vector2, B As Vector2) As Boolean
        If A.X > B.X Then Return True
        If A.X = B.X AndAlso A.Y > B.Y Then Return True
    End Operator
    ''' <summary>
    ''' Defined by swapping the operands of &gt;, so both operators keep the same ordering.
    ''' </summary>
    Public Shared Operator <(A As Vector2, B As Vector2) As Boolean
        Return B > A
    End Operator
    ''' <summary>
    ''' Same X-then-Y ordering as &gt;, with equal vectors also counting; falling through returns
    ''' False.
    ''' </summary>
    Public Shared Operator >=(A As Vector2, B As Vector2) As Boolean
        If A.X > B.X Then Return True
        If A.X = B.X AndAlso A.Y >= B.Y Then Return True
    End Operator
    Public Shared Operator <=(A As Vector2, B As Vector2) As Boolean
        If A.X < B.X Then Return True
        If A.X = B.X AndAlso A.Y <= B.Y Then Return True
    End Operator
    ''' <summary>
    ''' Exact component-wise comparison of Doubles, so values that differ only by rounding are
    ''' unequal.
    ''' </summary>
    Public Shared Operator =(A As Vector2, B As Vector2) As Boolean
        If A.X <> B.X OrElse A.Y <> B.Y Then Return False
        Return True
    End Operator
    Public Shared Operator <>(A As Vector2, B As Vector2) As Boolean
        Return Not (A = B)
    End Operator

    Public Shared Operator +(A As Vector2, B As Vector2) As Vector2
        Return New Vector2(A.X + B.X, A.Y + B.Y)
    End Operator
    ''' <summary>
    ''' Adds the scalar to both components: (1, 2) + 3 gives (4, 5).
    ''' </summary>
    Public Shared Operator +(A As Vector2, B As Double) As Vector2
        Return New Vector2(A.X + B, A.Y + B)
    End Operator
    Public Shared Operator -(A As Vector2, B As Vector2) As Vector2
        Return New Vector2(A.X - B.X, A.Y - B.Y)
    End Operator
    Public Shared Operator -(A As Vector2, B As Double) As Vector2
        Return New Vector2(A.X - B, A.Y - B)
    End Operator
    Public Shared Operator -(A As Vector2) As Vector2
        Return New Vector2(-A.X, -A.Y)
    End Operator
    ''' <summary>
    ''' Component-wise product, not a dot product; the dot product is the Or operator.
    ''' </summary>
    Public Shared Operator *(A As Vector2, B As Vector2) As Vector2
        Return New Vector2(A.X * B.X, A.Y * B.Y)
    End Operator
    Public Shared Operator *(A As Vector2, B As Double) As Vector2
        Return New Vector2(A.X * B, A.Y * B)
    End Operator
    ''' <summary>
    ''' Any zero component in the divisor gives (0, 0) instead of an infinity or NaN: (6, 8) / (2,
    ''' 0) gives (0, 0).
    ''' </summary>
    Public Shared Operator /(A As Vector2, B As Vector2) As Vector2
        If (B.X <> 0.0 And B.Y <> 0.0) Then
            Return New Vector2(A.X / B.X, A.Y / B.Y)
        End If
        Return Null
    End Operator
    ''' <summary>
    ''' A zero scalar gives (0, 0); DistancePointLine depends on this when its two line points are
    ''' the same.
    ''' </summary>
    Public Shared Operator /(A As Vector2, B As Double) As Vector2
        If B <> 0.0 Then
            Return New Vector2(A.X / B, A.Y / B)
        End If
        Return Null
    End Operator
    ''' <summary>
    ''' Or is overloaded as the dot product: (1, 2) Or (3, 4) gives 3 + 8 = 11. Dot, DotProduct and
    ''' VectorDotProduct all come here.
    ''' </summary>
    Public Shared Operator Or(A As Vector2, B As Vector2) As Double
        Return A.X * B.X + A.Y * B.Y
    End Operator

    Public Shared Narrowing Operator CType(v As Drawing.Point) As Vector2
        Return New Vector2(v)
    End Operator
    Public Shared Narrowing Operator CType(v As Drawing.PointF) As Vector2
        Return New Vector2(v)
    End Operator
    ''' <summary>
    ''' CInt rounds half to even, so (2.5, 3.5) becomes Point(2, 4), and it throws OverflowException
    ''' when a component is outside the Integer range.
    ''' </summary>
    Public Shared Widening Operator CType(v As Vector2) As Drawing.Point
        Dim result As Drawing.Point
        With result
            .X = CInt(v.X)
            .Y = CInt(v.Y)
        End With

        Return result
    End Operator
    ''' <summary>
    ''' CSng narrows each component to single precision, so large or very precise values lose
    ''' digits.
    ''' </summary>
    Public Shared Widening Operator CType(v As Vector2) As Drawing.PointF
        Dim result As Drawing.PointF
        With result
            .X = CSng(v.X)
            .Y = CSng(v.Y)
        End With
        Return result
    End Operator
    Public Shared Widening Operator CType(v As Vector2) As Drawing.Size
        Dim pt As Drawing.Point
        With pt
            .X = CInt(v.X)
            .Y = CInt(v.Y)
        End With
        Return New Drawing.Size(pt)
    End Operator
    ''' <summary>
    ''' Rounds through an integer Point first, so (1.6, 2.4) becomes SizeF(2, 2) and the fractions
    ''' are dropped.
    ''' </summary>
    Public Shared Widening Operator CType(v As Vector2) As Drawing.SizeF
        Dim pt As Drawing.Point
        With pt
            .X = CInt(v.X)
            .Y = CInt(v.Y)
        End With
        Return New Drawing.SizeF(pt)
    End Operator

    ''' <summary>
    ''' Delegates to the scalar Multiply, so Scale also overwrites this instance.
    ''' </summary>
    Public Function Scale(B As Double) As Vector2
        Return Multiply(B)
    End Function
    ''' <summary>
    ''' When the length is zero, result keeps its default (0, 0) and the instance is set to that.
    ''' Otherwise the scale factor is narrowed to Single before multiplying, so the unit length is
    ''' only near single precision. (3, 4) becomes about (0.6, 0.8).
    ''' </summary>
    Public Function Normalize() As Vector2
        Dim result As Vector2
        If (VectorModulus(Me) <> 0.0) Then result = VectorScale(Me, CSng(1.0 / VectorModulus(Me)))
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function DotProduct(B As Vector2) As Double
        Return Me Or B
    End Function

    Public Function Dot(B As Vector2) As Double
        Return Me Or B
    End Function
    ''' <summary>
    ''' Returns the unsigned angle in radians, from 0 to pi, between the two directions; (1, 0) and
    ''' (0, 1) give about 1.5708. Either vector being (0, 0) returns Nothing, which is 0 for a
    ''' Double. The dot product of the unit vectors is clamped to [-1, 1] because rounding can push
    ''' it slightly past, where Acos gives NaN.
    ''' </summary>
    Public Function Angle(B As Vector2) As Double
        If Me <> Null AndAlso B <> Null Then
            Return (System.Math.Acos(System.Math.Min(1.0, System.Math.Max(-1.0, VectorDotProduct(VectorNormalize(Me), VectorNormalize(B))))))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Linear interpolation toward B that also overwrites this instance: Alpha 0 keeps it, Alpha 1
    ''' gives B, and (0, 0) toward (10, 4) at 0.25 gives (2.5, 1). Alpha outside 0 to 1
    ''' extrapolates.
    ''' </summary>
    Public Function Interpolate(B As Vector2, Alpha As Single) As Vector2
        Dim result As New Vector2(Me.X + Alpha * (B.X - Me.X), Me.Y + Alpha * (B.Y - Me.Y))
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    ''' <summary>
    ''' The instance methods from here down assign the result back through X and Y. Because Vector2
    ''' is a structure, calling one on a copy, such as a value read from a property, changes only
    ''' that copy.
    ''' </summary>
    Public Function Add(B As Vector2) As Vector2
        Dim result As New Vector2(Me.X + B.X, Me.Y + B.Y)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function Add(B As Double) As Vector2
        Dim result As New Vector2(Me.X + B, Me.Y + B)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function Subtract(B As Vector2) As Vector2
        Dim result As New Vector2(Me.X - B.X, Me.Y - B.Y)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function Subtract(B As Double) As Vector2
        Dim result As New Vector2(Me.X - B, Me.Y - B)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function Multiply(B As Vector2) As Vector2
        Dim result As New Vector2(Me.X * B.X, Me.Y * B.Y)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function Multiply(B As Double) As Vector2
        Dim result As New Vector2(Me.X * B, Me.Y * B)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    ''' <summary>
    ''' Any zero component of B sets the instance to (0, 0), the same rule as the / operator.
    ''' </summary>
    Public Function Divide(B As Vector2) As Vector2

        Dim result As Vector2 = If((B.X = 0.0 OrElse B.Y = 0.0), VectorNull, New Vector2(Me.X / B.X, Me.Y / B.Y))
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function Divide(B As Double) As Vector2
        Dim result As Vector2 = If(B = 0.0, VectorNull, New Vector2(Me.X / B, Me.Y / B))
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    ''' <summary>
    ''' Returns the z-component of the 2D cross product. It is positive when v lies counterclockwise
    ''' of this vector in standard axes: (1, 0) cross (0, 1) gives 1.
    ''' </summary>
    Public Function CrossProduct(v As Vector2) As Double
        Return ((Me.X * v.Y) - (v.X * Me.Y))
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' The enumerator receives a copy of this value, so changes made to the instance after this
        ' call do not show up during enumeration.
        Return New Vector2Enumerator(Me)
    End Function

    <Serializable>
    Private Class Vector2Enumerator : Implements IEnumerator
        ''' <summary>
        ''' location starts at -1, before the first element; 0 means X and 1 means Y.
        ''' </summary>
        Private _theVec As Vector2
        Private location As Integer

        Public Sub New(vec As Vector2)
            _theVec = vec
            location = -1
        End Sub

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            ' Increments on every call, so after the end it keeps returning False and Current
            ' keeps throwing until Reset.
            location += 1
            If location <= 1 Then Return True
            Return False
        End Function

        Public ReadOnly Property Current As Object Implements IEnumerator.Current
            Get
                ' Outside 0 and 1 it throws instead of letting Item map the index to Y.
                If location < 0 OrElse location > 1 Then Throw New InvalidOperationException("The enumerator is either before the first element or after the last element of the vector")
                Return _theVec(location)
            End Get
        End Property

        Public Sub Reset() Implements IEnumerator.Reset
            location = -1
        End Sub
    End Class

    Public Shadows Function Negate() As Vector2
        Return Negative()
    End Function
    Public Function Negative() As Vector2
        Dim result As New Vector2(-Me.X, -Me.Y)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    ''' <summary>
    ''' Each nonzero component is replaced by its reciprocal and each zero component stays 0: (2, 0)
    ''' becomes (0.5, 0). The Shared VectorInvert instead returns (0, 0) if either component is
    ''' zero.
    ''' </summary>
    Public Function Invert() As Vector2
        Dim result As New Vector2(If(Me.X <> 0.0, 1.0 / Me.X, 0.0), If(Me.Y <> 0.0, 1.0 / Me.Y, 0.0))
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    ''' <summary>
    ''' Uses WPF's RotateTransform with the angle in degrees about the origin, whose matrix gives (x
    ''' cos - y sin, x sin + y cos). (1, 0) turned by 90 becomes about (0, 1).
    ''' </summary>
    Public Function Rotate(angle As Double) As Vector2
        Dim rotation As New System.Windows.Media.RotateTransform()
        rotation.Angle = angle
        Dim rotatePoint As System.Windows.Point = rotation.Transform(New System.Windows.Point(X, Y))
        Dim result As New Vector2(rotatePoint.X, rotatePoint.Y)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    ''' <summary>
    ''' The same rotation formula computed directly, accepting only whole degrees; 90 on (1, 0)
    ''' gives a tiny nonzero X from cos(pi/2) rounding, plus Y = 1.
    ''' </summary>
    Public Function RotateDegree(Degree As Integer) As Vector2
        Dim rad As Double = Degree * System.Math.PI / 180
        Dim sinA As Double = System.Math.Sin(rad)
        Dim cosA As Double = System.Math.Cos(rad)
        Dim x_qtd As Double = X * cosA - Y * sinA
        Dim y_qtd As Double = X * sinA + Y * cosA
        Dim result As New Vector2(x_qtd, y_qtd)
        Me.X = result.X
        Me.Y = result.Y
        Return result
    End Function
    Public Function ToPointF() As Drawing.PointF
        Return New Drawing.PointF(CSng(X), CSng(Y))
    End Function

    Public Shared Function VectorAdd(A As Vector2, B As Vector2) As Vector2
        Return A + B
    End Function
    Public Shared Function VectorAdd(A As Vector2, B As Double) As Vector2
        Return A + B
    End Function
    ''' <summary>
    ''' Shared form of Angle, with the same clamping, result range and 0 for a zero vector.
    ''' </summary>
    Public Shared Function VectorAngle(A As Vector2, B As Vector2) As Double
        If A <> Null AndAlso B <> Null Then
            Return (System.Math.Acos(System.Math.Min(1.0, System.Math.Max(-1.0, VectorDotProduct(VectorNormalize(A), VectorNormalize(B))))))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Checks for zero components before dividing, though the / operator already returns (0, 0) in
    ''' that case; Nothing here is also (0, 0).
    ''' </summary>
    Public Shared Function VectorDivide(A As Vector2, B As Vector2) As Vector2
        If B.X <> 0.0 AndAlso B.Y <> 0.0 Then
            Return (A / B)
        End If
        Return Nothing
    End Function
    Public Shared Function VectorDivide(A As Vector2, B As Double) As Vector2
        If B <> 0.0 Then
            Return (A / B)
        End If
        Return Nothing
    End Function
    Public Shared Function VectorCrossProduct(A As Vector2, B As Vector2) As Double
        Return ((A.X * B.Y) - (B.X * A.Y))
    End Function
    Public Shared Function VectorDotProduct(A As Vector2, B As Vector2) As Double
        Return A Or B
    End Function
    Public Shared Function VectorInput(XVal As Double, YVal As Double) As Vector2
        Return New Vector2(XVal, YVal)
    End Function
    ''' <summary>
    ''' Same formula as Interpolate but leaves A unchanged.
    ''' </summary>
    Public Shared Function VectorInterpolate(A As Vector2, B As Vector2, Alpha As Single) As Vector2
        Return New Vector2(A.X + Alpha * (B.X - A.X), A.Y + Alpha * (B.Y - A.Y))
    End Function
    Public Shared Function VectorInvert(A As Vector2) As Vector2
        If A.X <> 0.0 AndAlso A.Y <> 0.0 Then
            Return New Vector2(1 / A.X, 1 / A.Y)
        End If
        Return Nothing
    End Function
    Public Shared Function VectorMagnitude(A As Vector2) As Double
        Return System.Math.Sqrt((A.X ^ 2) + (A.Y ^ 2))
    End Function
    Public Shared Function VectorModulus(A As Vector2) As Double
        Return ((A.X ^ 2) + (A.Y ^ 2)) ^ 0.5
    End Function
    Public Shared Function VectorMultiply(A As Vector2, B As Vector2) As Vector2
        Return A * B
    End Function
    Public Shared Function VectorMultiply(A As Vector2, B As Double) As Vector2
        Return A * B
    End Function
    Public Shared Function VectorNegate(A As Vector2) As Vector2
        Return VectorNegative(A)
    End Function
    Public Shared Function VectorNegative(A As Vector2) As Vector2
        Return -A
    End Function
    ''' <summary>
    ''' Zero-length input returns Nothing, i.e. (0, 0). The 1/length factor is passed as Single,
    ''' matching the instance Normalize.
    ''' </summary>
    Public Shared Function VectorNormalize(A As Vector2) As Vector2
        If VectorModulus(A) <> 0.0 Then
            Return VectorScale(A, CSng(1.0 / VectorModulus(A)))
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' B widens back to Double for the scalar * operator.
    ''' </summary>
    Public Shared Function VectorScale(A As Vector2, B As Single) As Vector2
        Return A * B
    End Function
    Public Shared Function VectorSubtract(A As Vector2, B As Vector2) As Vector2
        Return A - B
    End Function
    Public Shared Function VectorSubtract(A As Vector2, B As Double) As Vector2
        Return A - B
    End Function

    ''' <summary>
    ''' Both vectors start at the middle point pt2. With pt1 (1, 0), pt2 (0, 0) and pt3 (0, 1) the
    ''' cross product is 1, so this returns False and IsCCW returns True. Collinear points give 0
    ''' and make both return False.
    ''' </summary>
    Public Shared Function IsClockwise(pt1 As Drawing.PointF, pt2 As Drawing.PointF, pt3 As Drawing.PointF) As Boolean
        Dim vC1 As New Vector2(pt2, pt1)
        Dim vC2 As New Vector2(pt2, pt3)
        Return VectorCrossProduct(vC1, vC2) < 0
    End Function
    Public Shared Function IsCCW(pt1 As Drawing.PointF, pt2 As Drawing.PointF, pt3 As Drawing.PointF) As Boolean
        Dim vC1 As New Vector2(pt2, pt1)
        Dim vC2 As New Vector2(pt2, pt3)
        Return VectorCrossProduct(vC1, vC2) > 0
    End Function

    ''' <summary>
    ''' Divides the line direction by its length to get a unit vector, so the cross product with the
    ''' offset from lnA equals the perpendicular distance to the infinite line through lnA and lnB.
    ''' Example: pt (0, 3) and line (0, 0)-(4, 0) give |0*0 - 1*3| = 3. Equal line points divide by
    ''' zero, give (0, 0) and so return 0.
    ''' </summary>
    Public Shared Function DistancePointLine(pt As Drawing.PointF, lnA As Drawing.PointF, lnB As Drawing.PointF) As Double
        Dim distLn As New Vector2(lnA, lnB)
        Dim distPt As New Vector2(lnA, pt)
        distLn /= distLn.Magnitude
        Return System.Math.Abs(distPt.CrossProduct(distLn))
    End Function
    Public Shared Function VectorAngleBetween(v1 As Vector2, v2 As Vector2) As Double
        ' A signed angle in degrees from v1 to v2, not wrapped to one turn: each Atan2 lies in
        ' (-180, 180], so the result ranges from above -360 to below 360. (1, 0) to (0, 1) gives
        ' 90, and the reverse gives -90.
        Return 180 * (System.Math.Atan2(v2.Y, v2.X) - System.Math.Atan2(v1.Y, v1.X)) / System.Math.PI
    End Function

    Public Overloads Function Equals(other As Vector2) As Boolean Implements IEquatable(Of Vector2).Equals
        Return Me = other
    End Function

    ''' <summary>
    ''' Only a boxed Vector2 can be equal; any other type or Nothing returns False.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Return (TypeOf obj Is Vector2 AndAlso CType(obj, Vector2) = Me)
    End Function

    ''' <summary>
    ''' Equal vectors have equal component hashes, so this matches the = operator used by Equals.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return Me.X.GetHashCode() Xor Me.Y.GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        ' Formats with the current culture, which is why ConvertFrom also tries splitting on
        ' comma-space.
        Return String.Format("{0}, {1}", Me.X, Me.Y)
    End Function

    Public Class Vector2Converter : Inherits Global.System.ComponentModel.ExpandableObjectConverter
        Public Overloads Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            If destinationType Is GetType(String) Then Return True
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            If sourceType Is GetType(String) Then Return True
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        ''' <summary>
        ''' Nothing becomes "0, 0", and any other value is cast to Vector2 and formatted by
        ''' ToString; other destination types go to the base converter.
        ''' </summary>
        Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) Then
                If value Is Nothing Then
                    Return "0, 0"
                Else
                    Return CType(value, Vector2).ToString()
                End If
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        ''' <summary>
        ''' Spaces are removed, and the text must then split on commas into exactly two parts, or
        ''' else the original text must split on comma-space into exactly two parts. Any
        ''' other count, or a part CDbl cannot read in the current culture, gives (0, 0) instead of
        ''' an error. "3, 4" becomes (3, 4).
        ''' </summary>
        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
            If TypeOf value Is String Then
                ' parts is taken from the original text before spaces are stripped, so the
                ' comma-space split still sees the separator that ToString writes.
                Dim parts As String() = Split(CStr(value), ", ")
                value = Replace(CStr(value), " ", "")
                Dim result As String() = Split(CStr(value), ",")
                ' This fallback covers cultures with a comma decimal mark: "1,5, 2,5" without
                ' spaces splits into four parts, but on comma-space it gives "1,5" and "2,5",
                ' which CDbl then reads as 1.5 and 2.5.
                If result.Length <> 2 AndAlso parts.Length = 2 Then result = New String() {Replace(parts(0), " ", ""), Replace(parts(1), " ", "")}
                If result.Length = 2 Then
                    Try
                        Dim x As Double = CDbl(result(0))
                        Dim y As Double = CDbl(result(1))
                        Return New Vector2(x, y)
                    Catch ex As Exception
                        Return Vector2.VectorNull
                    End Try
                Else
                    Return VectorNull
                End If
            Else
                ' Other input types are left to ExpandableObjectConverter, which handles its own
                ' cases.
                Return MyBase.ConvertFrom(context, culture, value)
            End If
        End Function
    End Class
End Structure
End Namespace
