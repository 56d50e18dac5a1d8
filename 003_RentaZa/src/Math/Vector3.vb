Namespace Math
#Region "Vector Structure"
    ''' <summary>
    ''' A basic 3-Dimensional vector class.
    ''' </summary>
    <Serializable, System.ComponentModel.TypeConverterAttribute(GetType(Vector3.Vector3Converter))> Public Structure Vector3
        Implements IEquatable(Of Vector3), System.Collections.IEnumerable

        'Private Variables
        Private _X As Double
        Private _Y As Double
        Private _Z As Double

        ''' <summary>
        ''' The minimum value below which modulus is considered too small to use.
        ''' </summary>
        Public Shared TOLERANCE As Double = 0.000000001

        'Public Properties
        Public Property X As Double
            Get
                Return _X
            End Get
            Set(ByVal value As Double)
                _X = value
            End Set
        End Property

        Public Property Y As Double
            Get
                Return _Y
            End Get
            Set(ByVal value As Double)
                _Y = value
            End Set
        End Property

        Public Property Z As Double
            Get
                Return _Z
            End Get
            Set(ByVal value As Double)
                _Z = value
            End Set
        End Property

#Region "Advanced"
        ''' <summary>
        ''' These attributes hide the aliases and derived values from IntelliSense by default. They
        ''' also keep the designer from writing them into generated code, so only X, Y and Z are
        ''' serialized.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property roll As Double
            Get
                Return X
            End Get
            Set(ByVal value As Double)
                X = value
            End Set
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property pitch As Double
            Get
                Return Y
            End Get
            Set(ByVal value As Double)
                Y = value
            End Set
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property yaw As Double
            Get
                Return Z
            End Get
            Set(ByVal value As Double)
                Z = value
            End Set
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Default Public Property Item(ByVal Idx As UInteger) As Double
            Get
                ' Any index above 1 reads Z, so 2, 3 and larger all map to the third component.
                ' The index is unsigned, so it cannot be negative.
                Select Case Idx
                    Case 0
                        Return X
                    Case 1
                        Return Y
                    Case Else
                        Return Z
                End Select
            End Get
            Set(ByVal value As Double)
                Select Case Idx
                    Case 0
                        X = value
                    Case 1
                        Y = value
                    Case Else
                        Z = value
                End Select
            End Set
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property LongEnough As Double
            Get
                Dim Mod1 As Double = Magnitude
                ' Lengths at or below TOLERANCE, including zero, return -1 rather than the length,
                ' so callers must test for a negative result. TOLERANCE is a shared mutable field,
                ' so changing it affects every vector.
                If Mod1 > TOLERANCE Then
                    Return Mod1
                Else
                    Return -1
                End If
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property [Mod] As Double
            Get
                Return VectorModulus(Me)
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Modulus As Double
            Get
                ' The parentheses are required because ^ binds tighter than Or. This gives the
                ' same value as Magnitude, for example 5 for (3,0,4).
                Return (Me Or Me) ^ 0.5
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Magnitude() As Double
            Get
                Return System.Math.Sqrt(X ^ 2 + Y ^ 2 + Z ^ 2)
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Normal() As Vector3
            Get
                Return VectorNormalize(Me)
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Shared ReadOnly Property VectorForward As Vector3
            Get
                Return New Vector3(0.0, 0.0, 1.0)
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Shared ReadOnly Property VectorLeft As Vector3
            Get
                Return New Vector3(1.0, 0.0, 0.0)
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Shared ReadOnly Property VectorNull As Vector3
            Get
                Return New Vector3(0.0, 0.0, 0.0)
            End Get
        End Property

        ''' <summary>
        ''' All three components are 1, so the length is about 1.732, not 1.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Shared ReadOnly Property VectorUnit As Vector3
            Get
                Return New Vector3(1.0, 1.0, 1.0)
            End Get
        End Property

        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Shared ReadOnly Property VectorUp As Vector3
            Get
                Return New Vector3(0.0, 1.0, 0.0)
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Sets the Vector3 to the same values as the Vector3 v.
        ''' </summary>
        ''' <param name="v">Vector3 to be copied</param>
        Public Sub New(v As Vector3)
            ' The default constructor zeroes every field before the copies below.
            MyClass.New
            _X = v.X
            _Y = v.Y
            _Z = v.Z
        End Sub

        ''' <summary>
        ''' Sets the Vector3 to the same values as the vector v.
        ''' </summary>
        ''' <param name="v">Vector to be copied</param>
        Public Sub New(v As Vector)
            MyClass.New
            _X = v.X
            _Y = v.Y
            _Z = v.Z
        End Sub

        ''' <summary>
        ''' Sets the values in the Vector3 to the values of the first 3 dimensions of the Vector4 v.
        ''' </summary>
        ''' <param name="v">Vector4 to be copied</param>
        Public Sub New(v As Vector4)
            MyClass.New
            _X = v.X
            _Y = v.Y
            _Z = v.Z
        End Sub

        ''' <summary>
        ''' Sets the values of the Vector3 to the copy of the first 3 dimensions of the Vectrix v.
        ''' </summary>
        ''' <param name="v">Vectrix to be copied</param>
        Public Sub New(v As Vectrix)
            MyClass.New
            _X = v.X
            _Y = v.Y
            _Z = v.Z
        End Sub

        ''' <summary>
        ''' Sets the X, Y and Z values of the Vector3 to the given values.
        ''' </summary>
        ''' <param name="xv">X value</param>
        ''' <param name="yv">Y value</param>
        ''' <param name="zv">Z value</param>
        Public Sub New(xv As Double, yv As Double, zv As Double)
            MyClass.New
            Init(xv, yv, zv)
        End Sub

        ''' <summary>
        ''' Sets the X, Y and Z values of the Vector3 to the given values.
        ''' </summary>
        ''' <param name="xv">X value</param>
        ''' <param name="yv">Y value</param>
        ''' <param name="zv">Z value</param>
        Public Sub Init(xv As Double, yv As Double, zv As Double)
            _X = xv
            _Y = yv
            _Z = zv
        End Sub

        ''' <summary>
        ''' Generates a Vector3 based on the given type.
        ''' </summary>
        ''' <param name="t">Vector3 type</param>
        Public Sub New(t As MathSupport.BaseVector)
            MyClass.New
            ' An enum value with no matching case leaves the vector at zero, as set by
            ' MyClass.New.
            Select Case t
                Case MathSupport.BaseVector.Forward
                    Init(0.0, 0.0, 1.0)
                Case MathSupport.BaseVector.Left
                    Init(1.0, 0.0, 0.0)
                Case MathSupport.BaseVector.Null
                    Init(0.0, 0.0, 0.0)
                Case MathSupport.BaseVector.Random
                    Randomize()
                    ' Rnd returns values in [0, 1), so each component falls in [-1, 1). For
                    ' example, 0.25 maps to -0.5. Randomize reseeds from the system timer on every
                    ' call.
                    Init(2 * Rnd() - 1, 2 * Rnd() - 1, 2 * Rnd() - 1)
                Case MathSupport.BaseVector.Unit
                    Init(1.0, 1.0, 1.0)
                Case MathSupport.BaseVector.Up
                    Init(0.0, 1.0, 0.0)
            End Select
        End Sub

        ''' <summary>
        ''' Compares two vectors to see if they contain the same values.
        ''' </summary>
        ''' <param name="other">Vector to equal</param>
        Public Overloads Function Equals(ByVal other As Vector3) As Boolean Implements System.IEquatable(Of RentaZa.Math.Vector3).Equals
            ' Comparison is exact, with no tolerance. A vector containing NaN is never equal to
            ' anything, including itself.
            Return X = other.X AndAlso Y = other.Y AndAlso Z = other.Z
        End Function

        ''' <summary>
        ''' Compares with an object to see if they are equal.
        ''' </summary>
        ''' <param name="obj">Object to compare</param>
        Public Overloads Overrides Function Equals(obj As Object) As Boolean
            If obj IsNot Nothing AndAlso TypeOf obj Is Vector3 AndAlso CType(obj, Vector3) = Me Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Gets the hashcode of the vector.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            ' Equal vectors always hash equally. Because XOR ignores order, vectors whose
            ' components are permutations of each other, such as (1,2,3) and (2,1,3), share a
            ' hash.
            Return X.GetHashCode Xor Y.GetHashCode Xor Z.GetHashCode
        End Function

        ''' <summary>
        ''' Writes the Vector3 as a string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}, {2}", X, Y, Z)
        End Function

#Region "Operator Overloads"
        ''' <summary>
        ''' Equality operator overload.
        ''' </summary>
        ''' <param name="v1"></param>
        ''' <param name="v2"></param>
        Public Shared Operator =(v1 As Vector3, v2 As Vector3) As Boolean
            Return v1.Equals(v2)
        End Operator

        ''' <summary>
        ''' Inequality operator overload.
        ''' </summary>
        ''' <param name="v1"></param>
        ''' <param name="v2"></param>
        Public Shared Operator <>(v1 As Vector3, v2 As Vector3) As Boolean
            Return Not v1 = v2
        End Operator

        ''' <summary>
        ''' Returns the product of a Vector3 v and a scalar.
        ''' </summary>
        ''' <param name="v">Vector3 to be multiplied</param>
        ''' <param name="scalar">Scalar product</param>
        Public Shared Operator *(v As Vector3, scalar As Double) As Vector3
            Return New Vector3(v.X * scalar, v.Y * scalar, v.Z * scalar)
        End Operator

        ''' <summary>
        ''' Returns the cross product of 2 Vector3s.
        ''' </summary>
        ''' <param name="v">1st Vector3</param>
        ''' <param name="u">2nd Vector3</param>
        Public Shared Operator *(v As Vector3, u As Vector3) As Vector3
            ' The cross product is not componentwise; Multiply and VectorMultiply do that. For
            ' example, (1,0,0) * (0,1,0) gives (0,0,1), and swapping the operands negates the
            ' result.
            Return New Vector3(v.Y * u.Z - v.Z * u.Y, v.Z * u.X - v.X * u.Z, v.X * u.Y - v.Y * u.X)
        End Operator

        ''' <summary>
        ''' Returns the product of the Vector3 v and the Matrix4 m.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        ''' <param name="m">Matrix4</param>
        Public Shared Operator *(v As Vector3, m As Matrix4) As Vector3
            ' v is treated as a row vector with an implied fourth component of 1, so row D is
            ' added unscaled as a translation. With A, B and C forming the identity and D =
            ' (5,0,0), the vector (1,2,3) becomes (6,2,3).
            Return New Vector3(v.X * m.A.X + v.Y * m.B.X + v.Z * m.C.X + (m.D.X), v.X * m.A.Y + v.Y * m.B.Y + v.Z * m.C.Y + (m.D.Y), v.X * m.A.Z + v.Y * m.B.Z + v.Z * m.C.Z + (m.D.Z))
        End Operator

        ''' <summary>
        ''' Returns the quotient of the Vector3 v and the scalar.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        ''' <param name="scalar">Scalar quotient</param>
        Public Shared Operator /(v As Vector3, scalar As Double) As Vector3
            ' This multiplies by the reciprocal, so a zero scalar gives infinite components, or
            ' NaN for components that are zero.
            Return v * (1 / scalar)
        End Operator

        ''' <summary>
        ''' Returns the Dot Product of Vector3 v and the negated Vector3 u.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        ''' <param name="u">Vector3</param>
        Public Shared Operator /(v As Vector3, u As Vector3) As Double
            ' Dividing one vector by another returns the dot product of v with the negated u, so
            ' it is a scalar. For example, (1,2,3) / (1,1,1) gives -6. u.Negative only changes the
            ' ByVal copy, so the caller's u is unchanged.
            Return v Or u.Negative
        End Operator

        ''' <summary>
        ''' Returns the sum of Vector3 v and the scalar.
        ''' </summary>
        ''' <param name="v">Vector 3</param>
        ''' <param name="scalar">Scalar double</param>
        Public Shared Operator +(v As Vector3, scalar As Double) As Vector3
            ' The scalar is added to every component. For example, (1,2,3) + 1 gives (2,3,4).
            Return New Vector3(v.X + scalar, v.Y + scalar, v.Z + scalar)
        End Operator

        ''' <summary>
        ''' Returns the sum of the Vector3 v and the Vector3 u.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        ''' <param name="u">Vector3</param>
        Public Shared Operator +(v As Vector3, u As Vector3) As Vector3
            Return New Vector3(v.X + u.X, v.Y + u.Y, v.Z + u.Z)
        End Operator

        ''' <summary>
        ''' Returns the difference of Vector3 v and the scalar.
        ''' </summary>
        ''' <param name="v">Vector 3</param>
        ''' <param name="scalar">Scalar double</param>
        Public Shared Operator -(v As Vector3, scalar As Double) As Vector3
            Return v + (-scalar)
        End Operator

        ''' <summary>
        ''' Returns the difference of the Vector3 v and the Vector3 u.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        ''' <param name="u">Vector3</param>
        Public Shared Operator -(v As Vector3, u As Vector3) As Vector3
            ' The ByVal copy of u is the one negated, so the caller's u is unchanged.
            Return v + u.Negative
        End Operator

        ''' <summary>
        ''' Negates the Vector3 by multiplying each value by -1.
        ''' </summary>
        ''' <param name="v">Vector3 to be negated</param>
        Public Shared Operator -(v As Vector3) As Vector3
            Return v.Negative
        End Operator

        ''' <summary>
        ''' Returns the vector cross product of source vector and argument vector.
        ''' </summary>
        ''' <param name="v">1st Vector3</param>
        ''' <param name="u">2nd Vector3</param>
        Public Shared Operator And(v As Vector3, u As Vector3) As Vector3
            Return v * u
        End Operator

        ''' <summary>
        ''' Returns the dot product of the two Vector3s.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        ''' <param name="u">Vector3</param>
        Public Shared Operator Or(v As Vector3, u As Vector3) As Double
            ' VB gives Or a lower precedence than arithmetic. Expressions that mix it with * or ^
            ' therefore need the parentheses used throughout this file.
            Return v.X * u.X + v.Y * u.Y + v.Z * u.Z
        End Operator

        Public Shared Narrowing Operator CType(v As Vector) As Vector3
            Return New Vector3 With {.X = v.X, .Y = v.Y, .Z = v.Z}
        End Operator

        Public Shared Narrowing Operator CType(v As Vectrix) As Vector3
            Return New Vector3 With {.X = v.X, .Y = v.Y, .Z = v.Z}
        End Operator

        Public Shared Narrowing Operator CType(v As Vector4) As Vector3
            Return New Vector3 With {.X = v.X, .Y = v.Y, .Z = v.Z}
        End Operator

        Public Shared Narrowing Operator CType(o As Orientation) As Vector3
            Dim R As Matrix = MatrixMath.MatrixIdentity
            ' Pitch is applied before yaw. The matrix products do not commute, so swapping these
            ' two lines changes the resulting direction. Roll is ignored.
            R = MatrixMath.MatrixDotProduct(R, MathSupport.TransformationRotate(MathSupport.TransformRotate.Pitch, o.Pitch))
            R = MatrixMath.MatrixDotProduct(R, MathSupport.TransformationRotate(MathSupport.TransformRotate.Yaw, o.Yaw))
            Return New Vector3(VectorMath.VectorMatrixDotProductToVector(VectorMath.VectorInput(0, 0, 1), R))
        End Operator

        Public Shared Widening Operator CType(v As Vector3) As Vectrix
            ' The fourth component S is set to 0.
            Return New Vectrix With {.X = v.X, .Y = v.Y, .Z = v.Z, .S = 0}
        End Operator

        Public Shared Widening Operator CType(v As Vector3) As Orientation
            ' Yaw is taken from the angle in the XZ plane measured from +Z, and Pitch from the
            ' angle between v and its XZ projection. VectorAngle yields 0 when a projection is the
            ' zero vector, as for a vector along Y.
            Dim o As New Orientation With {.Roll = 0, .Yaw = MathSupport.ArcCos(VectorMath.VectorAngle(VectorMath.VectorInput(v.X, 0, v.Z), VectorMath.VectorInput(0, 0, 1))), .Pitch = MathSupport.ArcCos(VectorMath.VectorAngle(VectorMath.VectorInput(v.X, v.Y, v.Z), VectorMath.VectorInput(v.X, 0, v.Z)))}
            ' Signs are restored afterwards because the cosine alone cannot tell the two sides
            ' apart. Negative X negates Yaw, and positive Y negates Pitch.
            If v.X < 0 Then o.Yaw = -o.Yaw
            If v.Y > 0 Then o.Pitch = -o.Pitch
            Return o
        End Operator

        Public Shared Widening Operator CType(v As Vector3) As System.Drawing.Point
            ' Z is dropped. X and Y are converted to Integer with VB rounding, so 2.5 becomes 2
            ' and 3.5 becomes 4, and values outside the Integer range throw OverflowException.
            Return New System.Drawing.Point(v.X, v.Y)
        End Operator
#End Region

        ''' <summary>
        ''' Adds the component vectors of this Vector3 and the Vector3 B and returns the result.
        ''' </summary>
        ''' <param name="B">Vector3 to be added</param>
        Public Function Add(ByVal B As Vector3) As Vector3
            ' Like almost all instance operations below, this overwrites this vector with the
            ' result and also returns it. Because Vector3 is a structure, calling it on a copy,
            ' such as a property's return value, changes only that copy.
            Dim C As Vector3 = VectorInput(X + B.X, Y + B.Y, Z + B.Z)
            X = C.X
            Y = C.Y
            Z = C.Z
            Return C
        End Function

        ''' <summary>
        ''' Returns the angle between Vector3 v and this Vector3.
        ''' </summary>
        ''' <param name="v">Vector3</param>
        Public Function Angle(v As Vector3) As Double
            ' This returns the cosine of the angle, in [-1, 1], not the angle itself. It returns 0
            ' when either vector is zero.
            Return Normal Or v.Normal
        End Function

        ''' <summary>
        ''' Compares two Vectors to see if they contain the same values.
        ''' </summary>
        ''' <param name="B">Vector3 to be compared</param>
        Public Function Compare(ByVal B As Vector3) As Boolean
            Dim Eql As Boolean = False
            If X = B.X And Y = B.Y And Z = B.Z Then Eql = True
            Return Eql
        End Function

        ''' <summary>
        ''' Gives the projection of this Vector3 along with Vector3 B.
        ''' </summary>
        ''' <param name="B">Vector3</param>
        Public Function ComponentAlong(ByVal B As Vector3) As Vector3
            ' When B is the zero vector, its Normal is also zero, so the projection is zero. For
            ' example, (2,3,0) along (5,0,0) gives (2,0,0).
            Dim C As Vector3 = B.Normal * (Me Or B.Normal)
            X = C.X
            Y = C.Y
            Z = C.Z
            Return C
        End Function

        ''' <summary>
        ''' Subtracts the component of this Vector3 along Vector3 B from this Vector3.
        ''' </summary>
        ''' <param name="B">Vector3</param>
        Public Function ComponentOrthogonal(ByVal B As Vector3) As Vector3
            Dim C As Vector3 = VectorSubtract(Me, VectorComponentAlong(Me, B))
            X = C.X
            Y = C.Y
            Z = C.Z
            Return C
        End Function

        ''' <summary>
        ''' Returns the cross product of the this Vector3 and argument Vector3 B.
        ''' </summary>
        ''' <param name="B">Vector3 to be multiplied</param>
        Public Function CrossProduct(ByVal B As Vector3) As Vector3
            Dim C As New Vector3
            ' The results are computed into C before anything is written back, because every term
            ' still needs the original X, Y and Z.
            C.X = Matrix4.Matrix2By2Determinant(Y, Z, B.Y, B.Z)
            C.Y = -Matrix4.Matrix2By2Determinant(X, Z, B.X, B.Z)
            C.Z = Matrix4.Matrix2By2Determinant(X, Y, B.X, B.Y)
            Dim D As Vector3 = C
            X = D.X
            Y = D.Y
            Z = D.Z
            Return D
        End Function

        ''' <summary>
        ''' Gives the distance between this Vector3 and the Vector v.
        ''' </summary>
        ''' <param name="v">Vector</param>
        Public Function Dist(v As Vector) As Double
            Return Distance(CType(v, Vector3))
        End Function

        ''' <summary>
        ''' Returns the distance between the Vector3 B and this Vector.
        ''' </summary>
        ''' <param name="B">Vector3</param>
        Public Function Distance(B As Vector3) As Double
            Return VectorModulus(VectorSubtract(Me, B))
        End Function

        ''' <summary>
        ''' Divides this Vector3 by a argument Vector3 B.
        ''' </summary>
        ''' <param name="B">Dividend</param>
        Public Function Divide(B As Vector3) As Double
            ' VectorInvert does not special-case zero components. A zero in B therefore gives an
            ' infinite term, or NaN where this vector's matching component is also zero. Invert,
            ' by contrast, maps zero to zero.
            Return VectorDotProduct(Me, VectorInvert(B))
        End Function

        ''' <summary>
        ''' Gets the Dot Product of this Vector3 and the argument Vector3 B.
        ''' </summary>
        ''' <param name="B">Vector3 a</param>
        Public Function DotProduct(ByVal B As Vector3) As Double
            Return X * B.X + Y * B.Y + Z * B.Z
        End Function

        ''' <summary>
        ''' Sets this Vector3 to 0,0,1
        ''' </summary>
        Public Function Forward() As Vector3
            Dim v As Vector3 = VectorInput(0.0, 0.0, 1.0)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        Public Function fromAngle(v As Vector3) As Vector3
            ' This vector's own values are not read; only v.pitch (v.Y) and v.yaw (v.Z) are used.
            ' Forward is rotated about X by pitch and then about Y by yaw.
            Dim V2 As Vector3 = Vector3.VectorForward * CType(New RotateTrans(VectorMath.Axis.X, v.pitch), Matrix4) * CType(New RotateTrans(VectorMath.Axis.Y, v.yaw), Matrix4)
            X = V2.X
            Y = V2.Y
            Z = V2.Z
            Return V2
        End Function

        ''' <summary>
        ''' The enumerator holds a copy of this structure taken at this call, so later changes to
        ''' the vector are not seen while enumerating.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New Vector3Enumerator(Me)
        End Function

        <Serializable()>
        Private Class Vector3Enumerator
            Implements System.Collections.IEnumerator

            Private _theVec As Vector3
            Private location As Integer

            Public Sub New(ByVal vec As Vector3)
                _theVec = vec
                location = -1
            End Sub

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                location += 1
                ' Positions 0 to 2 yield X, Y and Z. After that, MoveNext keeps returning False
                ' until Reset.
                If location <= 2 Then
                    Return True
                Else
                    Return False
                End If
            End Function

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Current throws before the first MoveNext and after the third element, as
                    ' IEnumerator requires.
                    If location < 0 OrElse location > 2 Then
                        Throw New System.InvalidOperationException("The enumerator is either before the first element or after the last element of the vector")
                    End If
                    Return _theVec.Item(CUInt(location))
                End Get
            End Property

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                location = -1
            End Sub
        End Class

        ''' <summary>
        ''' Sets the values of this Vector3 to the argument values.
        ''' </summary>
        ''' <param name="XVal">X component value</param>
        ''' <param name="YVal">Y component value</param>
        ''' <param name="ZVal">Z component value</param>
        Public Function Input(XVal As Double, YVal As Double, ZVal As Double) As Vector3
            Dim v As Vector3 = VectorInput(XVal, YVal, ZVal)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Returns the reciprocal of Vector3. Sets the values of this Vector3 to be the reciprocal of themselves.
        ''' </summary>
        Public Function Invert() As Vector3
            ' A zero component stays zero instead of becoming infinite. For example, (2,0,-4)
            ' becomes (0.5,0,-0.25).
            Dim v As Vector3 = VectorInput(If(X = 0, 0, 1 / X), If(Y = 0, 0, 1 / Y), If(Z = 0, 0, 1 / Z))
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Returns the interpolation of the two vectors this and B.
        ''' </summary>
        ''' <param name="B">Vector3 B</param>
        ''' <param name="Alpha">Ratio</param>
        Public Function Interpolate(B As Vector3, Alpha As Double) As Vector3
            ' Alpha 0 gives this vector, 1 gives B, and values outside [0, 1] extrapolate. For
            ' example, from (0,0,0) towards (10,20,30) with Alpha 0.25 gives (2.5,5,7.5).
            Dim v As Vector3 = VectorInput(X + Alpha * (B.X - X), Y + Alpha * (B.Y - Y), Z + Alpha * (B.Z - Z))
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Sets this Vector3 to 1,0,0
        ''' </summary>
        Public Function Left() As Vector3
            Dim v As Vector3 = VectorInput(1.0, 0.0, 0.0)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Divides this vector with a dot product of this Vector3 and argument inverted Matrix4 B.
        ''' </summary>
        ''' <param name="B">Matrix4</param>
        Public Function MatrixDivide(ByVal B As Matrix4) As Vector3
            Dim C As Vector3 = VectorMatrixDotProductToVector(Me, Matrix4.Matrix4Invert(B))
            X = C.X
            Y = C.Y
            Z = C.Z
            Return C
        End Function

        ''' <summary>
        ''' Returns a Vector3 by multiplying a Vector3 R to the 4x3 Matrix4 B.
        ''' </summary>
        ''' <param name="B">4x4 Matrix4</param>
        Public Function MatrixDotProductToVector(ByVal B As Matrix4) As Vector3
            Dim R As New Vector4(Me)
            ' Transposing turns each column of B into a row of C, so dotting R with C.A, C.B and
            ' C.C gives the product of the row vector and the matrix.
            Dim C As Matrix4 = Matrix4.Matrix4Transpose(B)
            Dim T As New Vector3(Vector4.VectorDotProduct(R, C.A), Vector4.VectorDotProduct(R, C.B), Vector4.VectorDotProduct(R, C.C))
            X = T.X
            Y = T.Y
            Z = T.Z
            Return T
        End Function

        ''' <summary>
        ''' Returns a Vector4 by multiplying a Vector3 R to the 4x4 Matrix4 B.
        ''' </summary>
        ''' <param name="B">4x4 Matrix4</param>
        Public Function MatrixDotProductToVector4(ByVal B As Matrix4) As Vector4
            Dim R As New Vector4(Me)
            Dim C As Matrix4 = Matrix4.Matrix4Transpose(B)
            Dim T As New Vector4(Vector4.VectorDotProduct(R, C.A), Vector4.VectorDotProduct(R, C.B), Vector4.VectorDotProduct(R, C.C), Vector4.VectorDotProduct(R, C.D))
            ' Only X, Y and Z are kept in this vector; the fourth component exists only in the
            ' returned Vector4.
            X = T.X
            Y = T.Y
            Z = T.Z
            Return T
        End Function

        ''' <summary>
        ''' Returns a Vector3 with the highest component values of this Vector3 and Vector3 B.
        ''' </summary>
        ''' <param name="B">Vector3 B</param>
        Public Function Max(B As Vector3) As Vector3
            Dim v As Vector3 = New Vector3(System.Math.Max(X, B.X), System.Math.Max(Y, B.Y), System.Math.Max(Z, B.Z))
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Gets the maximum of this Vector3's values
        ''' </summary>
        Public Function Max() As Double
            Return System.Math.Max(X, System.Math.Max(Y, Z))
        End Function

        ''' <summary>
        ''' Returns a Vector3 with the lowest component values of this Vector3 and Vector3 B.
        ''' </summary>
        ''' <param name="B">Vector3 B</param>
        Public Function Min(B As Vector3) As Vector3
            Dim v As Vector3 = New Vector3(System.Math.Min(X, B.X), System.Math.Min(Y, B.Y), System.Math.Min(Z, B.Z))
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Gets the min of this Vector3's values
        ''' </summary>
        Public Function Min() As Double
            Return System.Math.Min(X, System.Math.Min(Y, Z))
        End Function

        ''' <summary>
        ''' Multiplies the component vectors of this Vector3 and the Vector3 B and returns the result.
        ''' </summary>
        ''' <param name="B">Vector3</param>
        Public Function Multiply(B As Vector3) As Vector3
            Dim v As Vector3 = VectorInput(X * B.X, Y * B.Y, Z * B.Z)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Sets the values of this Vector3 to the negated values of themselves.
        ''' </summary>
        Public Function Negative() As Vector3
            Dim v As Vector3 = VectorInput(-X, -Y, -Z)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Normalizes the values of the Vector3. (scalar multiplies the vector by the reciprocal of the magnitude of the vector)
        ''' </summary>
        Public Function Normalize() As Vector3
            ' Only an exact zero length falls back to VectorNull. For example, (3,0,4) has length
            ' 5 and becomes (0.6,0,0.8).
            Dim m As Double = [Mod]
            Dim v As New Vector3(If(Not m = 0, Me / m, VectorNull))
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Gets the normal of the triangle defined by the points v1 and v2 and this vector3.
        ''' </summary>
        ''' <param name="v1">Point 1</param>
        ''' <param name="v2">Point 2</param>
        Public Function normTri(v1 As Vector3, v2 As Vector3) As Vector3
            ' The normal follows the order this point, then v1, then v2. Swapping v1 and v2 flips
            ' it, and collinear points give the zero vector.
            Dim v As Vector3 = VectorNormalize((v1 - Me) * (v2 - Me))
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Sets this Vector3 to 0,0,0
        ''' </summary>
        Public Function Null() As Vector3
            Dim v As Vector3 = VectorInput(0.0, 0.0, 0.0)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Gets the orthaganal vector of this vector along v.
        ''' </summary>
        ''' <param name="v">vector</param>
        Public Function Ortho(v As Vector3) As Vector3
            Dim vo As Vector3 = Me - VectorProject(Me, v)
            X = vo.X
            Y = vo.Y
            Z = vo.Z
            Return vo
        End Function

        ''' <summary>
        ''' Writes the values of this Vector3 as a string.
        ''' </summary>
        ''' <param name="Rounding">Amount to be rounded</param>
        Public Function Print(Optional Rounding As Integer = -1) As String
            ' -1 means no rounding. Any other negative value makes Math.Round throw
            ' ArgumentOutOfRangeException. Components are separated by a comma and a tab, and with
            ' Rounding = 2, 1.23456 prints as 1.23.
            Return If(Rounding = -1, String.Format("{0},{1}{2},{1}{3}", X, vbTab, Y, Z), String.Format("{0},{1}{2},{1}{3}", System.Math.Round(X, Rounding), vbTab, System.Math.Round(Y, Rounding), System.Math.Round(Z, Rounding)))
        End Function

        ''' <summary>
        ''' Gives the projection of this Vector3 along Vector3 v.
        ''' </summary>
        ''' <param name="v">Vector3 to project</param>
        Public Function Project(v As Vector3) As Vector3
            Dim p As Vector3 = VectorNormalize(v) * (Me Or VectorNormalize(v))
            X = p.X
            Y = p.Y
            Z = p.Z
            Return p
        End Function

        ''' <summary>
        ''' Randomizes the values of the Vector3. Values range between -1 and +1
        ''' </summary>
        Public Function Random() As Vector3
            Randomize()
            Dim RVec As Vector3 = VectorInput(2 * Rnd() - 1, 2 * Rnd() - 1, 2 * Rnd() - 1)
            X = RVec.X
            Y = RVec.Y
            Z = RVec.Z
            Return RVec
        End Function

        ''' <summary>
        ''' Reflects the Vector3 by Vector3 B.
        ''' </summary>
        ''' <param name="B">Vector3 B</param>
        Public Function Reflect(B As Vector3) As Vector3
            Dim V As New Vector3
            ' Only a vector pointing against B (negative cosine) is reflected; otherwise this
            ' vector is returned and left unchanged. For example, (1,-1,0) against (0,1,0) has
            ' component (0,-1,0) along B; adding -2 times that gives (1,1,0).
            If (VectorAngle(Me, B)) < 0 Then
                V = Me + (VectorComponentAlong(Me, B) * -2)
                X = V.X
                Y = V.Y
                Z = V.Z
                Return V
            Else : Return Me
            End If
        End Function

        Public Function Reflection(n As Vector3) As Vector3
            Dim v As New Vector3
            If (VectorAngle(Me, n)) < 0 Then
                v = Me + (VectorProject(Me, n) * -2)
                X = v.X
                Y = v.Y
                Z = v.Z
                Return v
            Else : Return Me
            End If
        End Function

        ''' <summary>
        ''' Scales this Vector3 by a scalar factor.
        ''' </summary>
        ''' <param name="B">Scalar factor</param>
        Public Function Scale(B As Double) As Vector3
            Dim v As Vector3 = VectorInput(X * B, Y * B, Z * B)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Finds the intersection of a line or edge with a plane.
        ''' </summary>
        ''' <param name="p">Point on the line</param>
        ''' <param name="v">Vector with the direction of the line</param>
        ''' <param name="n">Normal of the plane</param>
        Public Function SectPlane(p As Vector3, v As Vector3, n As Vector3) As Double
            ' This vector is used as the line's direction and is dotted with the plane normal n.
            ' The returned value is n·(v - p) divided by that dot product.
            Dim nd As Double = n Or Me
            ' Only an exact zero is treated as parallel. In that case 65535 is returned in place
            ' of a parameter, so callers must not read it as a real distance.
            If nd = 0 Then
                Return UInt16.MaxValue
            End If
            Return ((n Or (v - p)) / nd)
        End Function

        ''' <summary>
        ''' Subtracts the Vector3 B from this Vector3.
        ''' </summary>
        ''' <param name="B">Vector3 to be subtracted</param>
        Public Function Subtract(B As Vector3) As Vector3
            Dim v As Vector3 = VectorInput(X - B.X, Y - B.Y, Z - B.Z)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Get the Yaw and Pitch that this Vector3 would face at
        ''' </summary>
        Public Function toAngle(v As Vector3) As Vector3
            Dim t As New Vector3(X, 0, Z)
            ' Y receives the angle between this vector and its XZ projection, and Z the angle
            ' between that projection and +Z. The widening Orientation conversion and
            ' VectorToOrientation store these two angles in the same slots.
            Dim Ang As New Vector3(0, MathSupport.acosEx(VectorAngle(t, Me)), MathSupport.acosEx(VectorAngle(t, Vector3.VectorForward)))
            If Me.X < 0 Then
                Ang.yaw *= -1
            End If
            If Me.Y > 0 Then
                Ang.pitch *= -1
            End If
            Dim o As Vector3 = Ang
            X = o.X
            Y = o.Y
            Z = o.Z
            Return o
        End Function

        ''' <summary>
        ''' Sets this Vector3 to 1,1,1
        ''' </summary>
        Public Function Unit() As Vector3
            Dim v As Vector3 = VectorInput(1.0, 1.0, 1.0)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function

        ''' <summary>
        ''' Sets this Vector3 to 0,1,0
        ''' </summary>
        Public Function Up() As Vector3
            Dim v As Vector3 = VectorInput(0.0, 1.0, 0.0)
            X = v.X
            Y = v.Y
            Z = v.Z
            Return v
        End Function


        ''' <summary>
        ''' Sums the component vectors of the Vector3 A and the Vector3 B and returns the result.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorAdd(A As Vector3, B As Vector3) As Vector3
            Return New Vector3(A.X + B.X, A.Y + B.Y, A.Z + B.Z)
        End Function

        ''' <summary>
        ''' Returns the dot product of the normalized arguments as the angle between them.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorAngle(A As Vector3, B As Vector3) As Double
            Dim Ang As Double
            ' A zero vector on either side leaves the result at 0, the same value as for
            ' perpendicular vectors.
            If VectorCompare(A, VectorNull) = False And VectorCompare(B, VectorNull) = False Then
                Ang = VectorDotProduct(VectorNormalize(A), VectorNormalize(B))
            End If
            Return Ang
        End Function

        ''' <summary>
        ''' Compares two Vector3s to see if they contain the same values.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorCompare(A As Vector3, B As Vector3) As Boolean
            Dim Eql As Boolean = False
            If A.X = B.X And A.Y = B.Y And A.Z = B.Z Then Eql = True
            Return Eql
        End Function

        ''' <summary>
        ''' Returns the projection of one vector A along another vector B.
        ''' </summary>
        ''' <param name="A">Vector 1</param>
        ''' <param name="B">Vector 2</param>
        Public Shared Function VectorComponentAlong(A As Vector3, B As Vector3) As Vector3
            ' For example, A = (2,3,0) and B = (5,0,0) give the normal (1,0,0) and a dot product
            ' of 2, so the result is (2,0,0).
            Return B.Normal * (A Or B.Normal)
        End Function

        ''' <summary>
        ''' Subtracts the component of Vector3 A along Vector3 B from Vector3 A.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorComponentOrthogonal(A As Vector3, B As Vector3) As Vector3
            Return VectorSubtract(A, VectorComponentAlong(A, B))
        End Function

        ''' <summary>
        ''' Returns the vector cross product of vector A and argument vector B.
        ''' </summary>
        ''' <param name="A">Vector1</param>
        ''' <param name="B">Vector2</param>
        Public Shared Function VectorCrossProduct(A As Vector3, B As Vector3) As Vector3
            Dim C As New Vector3
            C.X = Matrix4.Matrix2By2Determinant(A.Y, A.Z, B.Y, B.Z)
            C.Y = -Matrix4.Matrix2By2Determinant(A.X, A.Z, B.X, B.Z)
            C.Z = Matrix4.Matrix2By2Determinant(A.X, A.Y, B.X, B.Y)
            Return C
        End Function

        ''' <summary>
        ''' Returns the distance between Vector3 A and Vector3 B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorDistance(A As Vector3, B As Vector3) As Double
            Return VectorModulus(VectorSubtract(A, B))
        End Function

        ''' <summary>
        ''' Divides the Vector3 A with the Vector3 B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorDivide(A As Vector3, B As Vector3) As Double
            Return VectorDotProduct(A, VectorInvert(B))
        End Function

        ''' <summary>
        ''' Returns the Dot Product of the Vector3 A and Vector3 B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorDotProduct(A As Vector3, B As Vector3) As Double
            Return A.X * B.X + A.Y * B.Y + A.Z * B.Z
        End Function

        ''' <summary>
        ''' Input the values of the Vector3 and returns a Vector3 with the values.
        ''' </summary>
        ''' <param name="XVal">X component value</param>
        ''' <param name="YVal">Y component value</param>
        ''' <param name="ZVal">Z component value</param>
        Public Shared Function VectorInput(XVal As Double, YVal As Double, ZVal As Double) As Vector3
            Return New Vector3(XVal, YVal, ZVal)
        End Function

        ''' <summary>
        ''' Returns the vector interpolation of vector A and vector B.
        ''' </summary>
        ''' <param name="A">Vector1</param>
        ''' <param name="B">Vector2</param>
        ''' <param name="Alpha">Ratio(0 to 1)</param>
        Public Shared Function VectorInterpolate(A As Vector3, B As Vector3, Alpha As Double) As Vector3
            Return New Vector3(A.X + Alpha * (B.X - A.X), A.Y + Alpha * (B.Y - A.Y), A.Z + Alpha * (B.Z - A.Z))
        End Function

        ''' <summary>
        ''' Returns a Vector3 with the reciprocal values of Vector3 A.
        ''' </summary>
        Public Shared Function VectorInvert(A As Vector3) As Vector3
            ' There is no zero check here. A zero component follows IEEE division and becomes
            ' positive or negative infinity.
            Return New Vector3(1 / A.X, 1 / A.Y, 1 / A.Z)
        End Function

        ''' <summary>
        ''' Returns the modulus of where the Vector3 is longer than the tolerance otherwise returns -1.
        ''' </summary>
        ''' <param name="A">Vector3</param>
        Public Shared Function VectorLongEnough(A As Vector3) As Double
            Dim Mod1 As Double = VectorMagnitude(A)
            Return If(Mod1 > TOLERANCE, Mod1, -1)
        End Function

        ''' <summary>
        ''' Returns the magnitude of the Vector3.
        ''' </summary>
        ''' <param name="A">Vector3</param>
        Public Shared Function VectorMagnitude(A As Vector3) As Double
            Return System.Math.Sqrt(A.X ^ 2 + A.Y ^ 2 + A.Z ^ 2)
        End Function

        ''' <summary>
        ''' Returns the vector matrix division of vector A and matrix B. (inverted matrix divided)
        ''' </summary>
        ''' <param name="A">Vector</param>
        ''' <param name="B">Matrix4(4x4)</param>
        Public Shared Function VectorMatrixDivide(A As Vector3, B As Matrix4) As Vector3
            ' Only the first three components of the product are returned; the fourth is discarded
            ' in VectorMatrixDotProductToVector.
            Return VectorMatrixDotProductToVector(A, Matrix4.Matrix4Invert(B))
        End Function

        ''' <summary>
        ''' Returns a Vector3 from the product of a vector R and a 4x3 matrix B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Matrix4 B</param>
        Public Shared Function VectorMatrixDotProductToVector(A As Vector3, B As Matrix) As Vector3
            Dim R As New Vector4(A)
            Dim C As Matrix4 = Matrix4.Matrix4Transpose(B)
            Return New Vector3(
                Vector4.VectorDotProduct(R, C.A),
                Vector4.VectorDotProduct(R, C.B),
                Vector4.VectorDotProduct(R, C.C)
                )
        End Function

        ''' <summary>
        ''' returns a Vector4 from the product of a vector R and a 4x4 matrix B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Matrix4 B</param>
        Public Shared Function VectorMatrixDotProductToVector4(A As Vector3, B As Matrix4) As Vector4
            Dim R As New Vector4(A)
            Dim C As Matrix4 = Matrix4.Matrix4Transpose(B)
            ' Unlike the Vector3 form, all four dot products are kept, including the one against
            ' the fourth row of the transposed matrix.
            Return New Vector4(
                Vector4.VectorDotProduct(R, C.A),
                Vector4.VectorDotProduct(R, C.B),
                Vector4.VectorDotProduct(R, C.C),
                Vector4.VectorDotProduct(R, C.D)
                )
        End Function

        ''' <summary>
        ''' Returns the vector containing the highest component values of vector A and vector B.
        ''' </summary>
        ''' <param name="A">Vector1</param>
        ''' <param name="B">Vector2</param>
        Public Shared Function VectorMax(A As Vector3, B As Vector3) As Vector3
            Return New Vector3(System.Math.Max(A.X, B.X), System.Math.Max(A.Y, B.Y), System.Math.Max(A.Z, B.Z))
        End Function

        ''' <summary>
        ''' Returns the vector containing the lowest component values of Vector A and Vector B.
        ''' </summary>
        ''' <param name="A">Vector1</param>
        ''' <param name="B">Vector2</param>
        Public Shared Function VectorMin(A As Vector, B As Vector3) As Vector3
            Return New Vector3(System.Math.Min(A.X, B.X), System.Math.Min(A.Y, B.Y), System.Math.Min(A.Z, B.Z))
        End Function

        Public Shared Function VectorModulus(A As Vector3) As Double
            Return (A Or A) ^ 0.5
        End Function

        ''' <summary>
        ''' Multiplies the component vectors of Vector3 A and Vector3 B and returns the result.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorMultiply(A As Vector3, B As Vector3) As Vector3
            Return New Vector3(A.X * B.X, A.Y * B.Y, A.Z * B.Z)
        End Function

        ''' <summary>
        ''' Returns the vector with all the values negated.
        ''' </summary>
        ''' <param name="A">Vector3</param>
        Public Shared Function VectorNegative(A As Vector3) As Vector3
            Return New Vector3(-A.X, -A.Y, -A.Z)
        End Function

        ''' <summary>
        ''' Returns the normal vector of vector v. The vector V scalar multiplied by the reciprocal of its magnitude.
        ''' </summary>
        ''' <param name="v">Vector3 to be normalized</param>
        Public Shared Function VectorNormalize(v As Vector3) As Vector3
            ' Only an exact zero length is guarded, and then Nothing (all components zero) is
            ' returned. A very short but non-zero vector is still divided through. Use
            ' VectorLongEnough when TOLERANCE matters.
            Return If(Not VectorModulus(v) = 0, v * (1 / VectorModulus(v)), Nothing)
        End Function

        Public Shared Function VectorNormTri(v1 As Vector3, v2 As Vector3, v3 As Vector3) As Vector3
            ' The direction follows the order v1, v2, v3; reversing the order flips the normal.
            Return VectorNormalize((v2 - v1) * (v3 - v1))
        End Function

        ''' <summary>
        ''' Returns the values of Vector A as a string. Rounding is optional.
        ''' </summary>
        ''' <param name="A">Vector3 to be printed</param>
        ''' <param name="Rounding">Decimal places for rounding</param>
        Public Shared Function VectorPrint(A As Vector3, Optional Rounding As Integer = -1) As String
            Return If(Rounding = -1, String.Format("{0},{1}{2},{1}{3}", A.X, vbTab, A.Y, A.Z), String.Format("{0},{1}{2},{1}{3}", System.Math.Round(A.X, Rounding), vbTab, System.Math.Round(A.Y, Rounding), System.Math.Round(A.Z, Rounding)))
        End Function

        ''' <summary>
        ''' Returns the projection of vector A along vector B.
        ''' </summary>
        ''' <param name="A">Vector3 V onto another vector A </param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorProject(A As Vector3, B As Vector3) As Vector3
            Return VectorNormalize(B) * (A Or VectorNormalize(B))
        End Function

        ''' <summary>
        ''' Returns a randomized vector with values between -1 and +1
        ''' </summary>
        Public Shared Function VectorRandom() As Vector3
            Randomize()
            Return New Vector3(2 * Rnd() - 1, 2 * Rnd() - 1, 2 * Rnd() - 1)
        End Function

        ''' <summary>
        ''' Reflects the Vector3 A with Vector3 B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorReflect(A As Vector3, B As Vector3) As Vector3
            Dim R As Vector3 = Nothing
            ' Unlike the instance Reflect, this returns the zero vector (Nothing) when the angle
            ' is not negative, rather than returning A.
            If (VectorAngle(A, B)) < 0 Then R = A + (VectorComponentAlong(A, B) * -2)
            Return R
        End Function

        ''' <summary>
        ''' Scales Vector3 A by scalar factor B.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Scalar factor B</param>
        Public Shared Function VectorScale(A As Vector3, B As Double) As Vector3
            Return New Vector3(A.X * B, A.Y * B, A.Z * B)
        End Function

        ''' <summary>
        ''' Subtracts the Vector3 B from Vector3 A.
        ''' </summary>
        ''' <param name="A">Vector3 A</param>
        ''' <param name="B">Vector3 B</param>
        Public Shared Function VectorSubtract(A As Vector3, B As Vector3) As Vector3
            Return New Vector3(A.X - B.X, A.Y - B.Y, A.Z - B.Z)
        End Function

        ''' <summary>
        ''' Convert Vector to Orientation
        ''' </summary>
        ''' <param name="A">Vector3</param>
        Public Shared Function VectorToOrientation(A As Vector3) As Vector3
            ' This matches the widening conversion to Orientation, but returns the angles packed
            ' into a Vector3 as roll = 0, pitch in Y and yaw in Z.
            Dim Ang As New Vector3(0, MathSupport.ArcCos(VectorAngle(New Vector3(A.X, A.Y, A.Z), New Vector3(A.X, 0, A.Z))), MathSupport.ArcCos(VectorAngle(New Vector3(A.X, 0, A.Z), New Vector3(0, 0, 1))))
            If A.X < 0 Then Ang.yaw = -Ang.yaw
            If A.Y > 0 Then Ang.pitch = -Ang.pitch
            Return Ang
        End Function

#Region "Vector Converter"
        ''' <summary>
        ''' This lets property editors show a Vector3 as "x, y, z" text and expand it into its X, Y
        ''' and Z properties.
        ''' </summary>
        Public Class Vector3Converter
            Inherits Global.System.ComponentModel.ExpandableObjectConverter

            Public Overrides Function CanConvertTo(ByVal context As Global.System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As Global.System.Type) As Boolean
                If (destinationType Is GetType(String)) Then
                    Return True
                End If
                Return MyBase.CanConvertTo(context, destinationType)
            End Function

            Public Overrides Function CanConvertFrom(ByVal context As Global.System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As Global.System.Type) As Boolean
                If (sourceType Is GetType(String)) Then
                    Return True
                End If
                Return MyBase.CanConvertFrom(context, sourceType)
            End Function

            Public Overrides Function ConvertTo(ByVal context As Global.System.ComponentModel.ITypeDescriptorContext, ByVal culture As Global.System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Global.System.Type) As Object
                If (destinationType Is GetType(String)) Then
                    ' A null value is shown as the zero vector rather than raising an error.
                    If (value Is Nothing) Then
                        Return "0, 0, 0"
                    End If
                    Return CType(value, Vector3).ToString
                End If
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End Function

            Public Overrides Function ConvertFrom(ByVal context As Global.System.ComponentModel.ITypeDescriptorContext, ByVal culture As Global.System.Globalization.CultureInfo, ByVal value As Object) As Object
                If (TypeOf value Is String) Then
                    ' Spaces are removed before splitting. The text must then hold exactly three
                    ' comma-separated terms, so "1, 2.5, -3" becomes (1,2.5,-3) while "1,2" gives
                    ' VectorNull. Where the decimal separator is a comma, the text as ToString
                    ' writes it, "1,5, 2, -3", splits on comma-space instead.
                    Dim parts() As String = Split(value, ", ")
                    value = Replace(value, " ", "")
                    Dim terms() As String = Split(value, ",")
                    If terms.Length <> 3 AndAlso parts.Length = 3 Then terms = parts
                    If terms.Length = 3 Then
                        Dim a As Double = 0.0, b As Double = 0.0, c As Double = 0.0
                        Try
                            ' Each term is converted to Double with the current culture's rules.
                            ' Any term that fails to convert sends the whole value to VectorNull
                            ' through the Catch.
                            a = terms(0)
                            b = terms(1)
                            c = terms(2)
                            Return New Vector3(a, b, c)
                        Catch ex As Exception
                            Return Vector3.VectorNull
                        End Try
                    Else
                        Return Vector3.VectorNull
                    End If
                End If
                ' Values that are not strings are left to the base converter.
                Return MyBase.ConvertFrom(context, culture, value)
            End Function
        End Class
#End Region

    End Structure
#End Region

End Namespace
