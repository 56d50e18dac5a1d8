' A value type for 3D vectors that holds Double components and forwards most of its operators to
' the VectorMath functions. Several of those paths narrow values to Single along the way. It
' converts to and from Vectrix and can be turned into a Point. It also converts between a
' direction and an Orientation: an Orientation rotates +Z by pitch and then yaw, and the reverse
' derives yaw and pitch from angles measured against +Z and the XZ projection.
Namespace Math
Public Structure Vector

    Public X As Double
    Public Y As Double
    Public Z As Double

    Public Overrides Function ToString() As String
        Return String.Format("{0}, {1}, {2}", X, Y, Z)
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If

        If Not TypeOf obj Is Vector Then
            Return False
        End If

        ' The components of obj are read late-bound, and the result depends on exact Double
        ' equality of all three.
        If Not obj.X = X OrElse Not obj.Y = Y OrElse Not obj.Z = Z Then Return False

        Return True
    End Function

    Public Shared Operator =(v1 As Vector, v2 As Vector) As Boolean
        Return VectorCompare(v1, v2)
    End Operator

    Public Shared Operator <>(v1 As Vector, v2 As Vector) As Boolean
        Return Not (v1 = v2)
    End Operator

    Public Shared Operator *(v As Vector, scalar As Double) As Vector
        Return VectorScale(v, CSng(scalar))
    End Operator

    ''' <summary>
    ''' Here * means the cross product. For example, (1,0,0)*(0,1,0) gives (0*0-0*1, 0*0-1*0,
    ''' 1*1-0*0) = (0,0,1).
    ''' </summary>
    Public Shared Operator *(v As Vector, u As Vector) As Vector
        Return VectorInput(CSng(v.Y * u.Z - v.Z * u.Y), CSng(v.Z * u.X - v.X * u.Z), CSng(v.X * u.Y - v.Y * u.X))
    End Operator

    ''' <summary>
    ''' The vector is treated as a row with an implied fourth component of 1, so the D row adds
    ''' translation, and the fourth output is dropped.
    ''' </summary>
    Public Shared Operator *(v As Vector, m As Matrix) As Vector
        Return VectorInput(CSng(v.X * m.A.X + v.Y * m.B.X + v.Z * m.C.X + m.D.X), CSng(v.X * m.A.Y + v.Y * m.B.Y + v.Z * m.C.Y + m.D.Y), CSng(v.X * m.A.Z + v.Y * m.B.Z + v.Z * m.C.Z + m.D.Z))
    End Operator

    Public Shared Operator /(v As Vector, scalar As Double) As Vector
        Return VectorScale(v, CSng(1 / scalar))
    End Operator

    ''' <summary>
    ''' Returns the dot product of v with the per-component reciprocal of u. For example,
    ''' (2,4,6)/(1,2,3) = 2+2+2 = 6.
    ''' </summary>
    Public Shared Operator /(v As Vector, u As Vector) As Double
        Return VectorDivide(v, u)
    End Operator

    Public Shared Operator +(v As Vector, scalar As Double) As Vector
        Return VectorAdd(v, CSng(scalar))
    End Operator

    Public Shared Operator +(v As Vector, u As Vector) As Vector
        Return VectorAdd(v, u)
    End Operator

    Public Shared Operator -(v As Vector, scalar As Double) As Vector
        Return VectorSubtract(v, CSng(scalar))
    End Operator

    Public Shared Operator -(v As Vector, u As Vector) As Vector
        Return VectorSubtract(v, u)
    End Operator

    Public Shared Operator -(v As Vector) As Vector
        Return VectorNegative(v)
    End Operator

    Public Shared Operator And(v As Vector, u As Vector) As Vector
        Return VectorMultiply(v, u)
    End Operator

    ''' <summary>
    ''' Or is the dot product and stays in Double, unlike VectorDotProduct, which returns Single.
    ''' </summary>
    Public Shared Operator Or(v As Vector, u As Vector) As Double
        Return v.X * u.X + v.Y * u.Y + v.Z * u.Z
    End Operator

    Public Shared Narrowing Operator CType(v As Vectrix) As Vector
        Dim vr As New Vector
        With vr
            .X = v.X
            .Y = v.Y
            .Z = v.Z
        End With
        Return vr
    End Operator

    Public Shared Narrowing Operator CType(o As Orientation) As Vector
        ' Pitch is applied before yaw on the identity matrix, and the result transforms +Z into
        ' the facing direction. Roll is ignored.
        Dim m As Matrix = MatrixMath.MatrixIdentity()
        m = MatrixMath.MatrixDotProduct(m, MathSupport.TransformationRotate(MathSupport.TransformRotate.Pitch, CSng(o.Pitch)))
        m = MatrixMath.MatrixDotProduct(m, MathSupport.TransformationRotate(MathSupport.TransformRotate.Yaw, CSng(o.Yaw)))
        Return VectorMath.VectorMatrixDotProductToVector(VectorInput(0, 0, 1), m)
    End Operator

    Public Shared Widening Operator CType(v As Vector) As Vectrix
        Dim vr As New Vectrix
        With vr
            .X = v.X
            .Y = v.Y
            .Z = v.Z
            .S = 0
        End With
        Return vr
    End Operator

    Public Shared Widening Operator CType(v As Vector) As Orientation
        Dim o As New Orientation
        With o
            .Roll = 0
            ' Yaw is the angle between the XZ projection and +Z; Pitch is the angle between the
            ' vector and that projection.
            .Yaw = MathSupport.ArcCos(VectorMath.VectorAngle(VectorInput(CSng(v.X), 0, CSng(v.Z)), VectorInput(0, 0, 1)))
            .Pitch = MathSupport.ArcCos(VectorMath.VectorAngle(VectorInput(CSng(v.X), CSng(v.Y), CSng(v.Z)), VectorInput(CSng(v.X), 0, CSng(v.Z))))
            ' ArcCos yields unsigned angles, so these two lines restore the sign: a negative X
            ' flips yaw, and a positive Y flips pitch.
            If v.X < 0 Then .Yaw = -.Yaw
            If v.Y > 0 Then .Pitch = -.Pitch
        End With
        Return o
    End Operator

    ''' <summary>
    '''     Will lose the Z axis
    ''' </summary>
    ''' <param name="v">three dimensional vector to cast</param>
    Public Shared Widening Operator CType(v As Vector) As System.Drawing.Point

        ' CInt rounds half to even rather than truncating, so 2.5 becomes 2 and 3.5 becomes 4.
        Return New System.Drawing.Point(CInt(v.X), CInt(v.Y))
    End Operator
End Structure
End Namespace
