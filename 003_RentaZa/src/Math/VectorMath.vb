Namespace Math
Public Module VectorMath

    ''' <summary>
    '''     Create a new vector initialized with the passed components.
    ''' </summary>
    ''' <param name="X">X component</param>
    ''' <param name="Y">Y component</param>
    ''' <param name="Z">Z component</param>
    ''' <returns>New vector</returns>
    Public Function VectorInput(ByVal X As Single, ByVal Y As Single, ByVal Z As Single) As Vector
        Dim v As New Vector
        v.X = X
        v.Y = Y
        v.Z = Z

        Return v
    End Function

    ''' <summary>
    '''     Create a new vector initialized with a <see cref="Vector"/>.
    ''' </summary>
    ''' <param name="V">Initialization vector</param>
    ''' <returns>New vector</returns>
    Public Function VectorInput(ByVal V As Vector) As Vector
        Dim v1 As New Vector
        v1.X = V.X
        v1.Y = V.Y
        v1.Z = V.Z

        Return v1
    End Function

    ''' <summary>
    '''     Create a new vector initialized with a <see cref="Vector3"/>.
    ''' </summary>
    Public Function VectorInput(ByVal V As Vector3) As Vector
        Dim v1 As New Vector
        v1.X = V.X
        v1.Y = V.Y
        v1.Z = V.Z

        Return v1
    End Function

    ''' <summary>
    '''     Create a new vector initialized with a <see cref="Vector4"/>.
    ''' </summary>
    Public Function VectorInput(ByVal V As Vector4) As Vector
        ' The S component is dropped.
        Dim v1 As New Vector
        v1.X = V.X
        v1.Y = V.Y
        v1.Z = V.Z

        Return v1
    End Function

    ''' <summary>
    '''     Create a random vector.
    ''' </summary>
    Public Function VectorRandom() As Vector
        ' Reseeds from the system timer on every call. Each component is 2·Rnd()−1, in [−1, 1);
        ' the vector is not normalized, so its length can reach √3.
        Randomize()
        Dim v As New Vector

        v.X = 2 * Rnd() - 1
        v.Y = 2 * Rnd() - 1
        v.Z = 2 * Rnd() - 1

        Return v
    End Function

    ''' <summary>
    '''     Create a null vector.
    ''' </summary>
    Public Function VectorNull() As Vector

        Return VectorInput(0, 0, 0)
    End Function

    ''' <summary>
    '''     Create a unit vector.
    ''' </summary>
    Public Function VectorUnit() As Vector
        ' Every component is 1, so the length is √3 ≈ 1.732; normalize it where length 1 is
        ' required.

        Return VectorInput(1, 1, 1)
    End Function

    ''' <summary>
    '''     Create a forward-facing vector.
    ''' </summary>
    Public Function VectorForward() As Vector

        Return VectorInput(0, 0, 1)
    End Function

    ''' <summary>
    '''     Create an upward-facing vector.
    ''' </summary>
    Public Function VectorUp() As Vector

        Return VectorInput(0, 1, 0)
    End Function

    ''' <summary>
    '''     Create a left-facing vector.
    ''' </summary>
    Public Function VectorLeft() As Vector
        ' Positive X is what this library calls left.

        Return VectorInput(1, 0, 0)
    End Function

    ''' <summary>
    '''     Multiply 2 vectors component by component.
    ''' </summary>
    Public Function VectorMultiply(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector
        v.X = A.X * B.X
        v.Y = A.Y * B.Y
        v.Z = A.Z * B.Z

        Return v
    End Function

    ''' <summary>
    '''     Get a string of the individual rounded components of a vector.
    ''' </summary>
    ''' <param name="A">Vector to parse.</param>
    ''' <param name="Rounding">How much to round. -1 for no rounding.</param>
    Public Function VectorPrint(ByVal A As Vector, Optional Rounding As Integer = -1) As String
        ' -1 skips rounding; Math.Round throws for other values outside 0..15. {1} reuses the tab
        ' between components, e.g. (1.26, 2, 3) with Rounding 1 gives "1.3,<tab>2,<tab>3".
        If Rounding = -1 Then Return String.Format("{0},{1}{2},{1}{3}", A.X, vbTab, A.Y, A.Z)

        Return String.Format("{0},{1}{2},{1}{3}", System.Math.Round(A.X, Rounding), vbTab, System.Math.Round(A.Y, Rounding), System.Math.Round(A.Z, Rounding))
    End Function

    ''' <summary>
    '''     Find the maximum of 2 vectors.
    ''' </summary>
    Public Function VectorMax(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector
        v.X = System.Math.Max(A.X, B.X)
        v.Y = System.Math.Max(A.Y, B.Y)
        v.Z = System.Math.Max(A.Z, B.Z)

        Return v
    End Function

    ''' <summary>
    '''     Find the minimum of 2 vectors.
    ''' </summary>
    Public Function VectorMin(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector
        v.X = System.Math.Min(A.X, B.X)
        v.Y = System.Math.Min(A.Y, B.Y)
        v.Z = System.Math.Min(A.Z, B.Z)

        Return v
    End Function

    ''' <summary>
    '''     Find the maximum value of a vector.
    ''' </summary>
    Public Function VectorMaxValue(ByVal A As Vector) As Single
        ' Components are Double; the result is narrowed to Single.

        Return CSng(System.Math.Max(A.Z, System.Math.Max(A.X, A.Y)))
    End Function

    ''' <summary>
    '''     Find the minimum value of a vector.
    ''' </summary>
    Public Function VectorMinValue(ByVal A As Vector) As Single

        Return CSng(System.Math.Min(A.Z, System.Math.Min(A.X, A.Y)))
    End Function

    ''' <summary>
    '''     Find the vector component of A that lies along B.
    ''' </summary>
    ''' <param name="A">Normalized vector</param>
    ''' <param name="B">Normalized vector</param>
    Public Function VectorComponentAlong(ByVal A As Vector, ByVal B As Vector) As Vector
        ' B is normalized here, so only its direction matters; A is not, so the result scales with
        ' A. Example: A = (3,4,0), B = (2,0,0) gives (3,0,0). A zero B yields the zero vector.

        Return VectorScale(VectorNormalize(B), VectorDotProduct(A, VectorNormalize(B)))
    End Function

    ''' <summary>
    '''     Reflect A off of B.
    ''' </summary>
    ''' <param name="A">Input angle.</param>
    ''' <param name="B">Reflection angle (unit vector).</param>
    Public Function VectorReflect(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector
        ' Only a negative cosine, meaning A points against B, is reflected; otherwise, including
        ' when either vector is zero, the zero vector is returned.
        If Not VectorAngle(A, B) < 0 Then Return v

        ' A minus twice its component along B. Example: A = (1,−1,0), B = (0,1,0) gives (1,1,0).
        Return VectorAdd(A, VectorScale(VectorComponentAlong(A, B), -2))
    End Function

    ''' <summary>
    '''     Scale a vector across an arbitrary scalar.
    ''' </summary>
    ''' <param name="A">Starting vector.</param>
    ''' <param name="B">Scalar.</param>
    ''' <returns>Scaled vector.</returns>
    Public Function VectorScale(ByVal A As Vector, ByVal B As Single) As Vector
        Dim v As New Vector
        v.X = A.X * B
        v.Y = A.Y * B
        v.Z = A.Z * B

        Return v
    End Function

    ''' <summary>
    '''     Find the modulus of a vector. (Its axial magnitude.)
    ''' </summary>
    Public Function VectorModulus(ByVal A As Vector) As Single
        ' Raising to 0.5 is the square root; e.g. (3,4,0) gives 5.

        Return CSng(System.Math.Pow(System.Math.Pow(A.X, 2) + System.Math.Pow(A.Y, 2) + System.Math.Pow(A.Z, 2), 0.5))
    End Function

    ''' <summary>
    '''     Transform a <see cref="Vector"/> by a <see cref="Matrix"/>, resulting in another <see cref="Vector"/>.
    ''' </summary>
    ''' <param name="A">Vector to transform.</param>
    ''' <param name="B">Matrix to transform with.</param>
    Public Function VectorMatrixDotProductToVector(ByVal A As Vector, ByVal B As Matrix) As Vector
        Dim v As Vectrix = MathSupport.VectorToVectrix(A)
        ' Transposing turns B's columns into rows, so each output is v dotted with one column of
        ' B, i.e. v as a row vector times B. Only the first three columns are used here.
        Dim m As Matrix = MatrixMath.MatrixTranspose(B)
        Dim vc As New Vector

        vc.X = VectrixMath.VectrixDotProduct(v, m.A)
        vc.Y = VectrixMath.VectrixDotProduct(v, m.B)
        vc.Z = VectrixMath.VectrixDotProduct(v, m.C)

        Return vc
    End Function

    ''' <summary>
    '''     Transform a <see cref="Vector"/> by a <see cref="Matrix"/>, resulting in a <see cref="Vectrix"/>.
    ''' </summary>
    ''' <param name="A">Vector to transform.</param>
    ''' <param name="B">Matrix to transform with.</param>
    Public Function VectorMatrixDotProductToVectrix(ByVal A As Vector, ByVal B As Matrix) As Vectrix
        Dim v As Vectrix = MathSupport.VectorToVectrix(A)
        Dim m As Matrix = MatrixMath.MatrixTranspose(B)
        Dim vc As New Vectrix

        vc.X = VectrixMath.VectrixDotProduct(v, m.A)
        vc.Y = VectrixMath.VectrixDotProduct(v, m.B)
        vc.Z = VectrixMath.VectrixDotProduct(v, m.C)
        ' The fourth column of B gives the S component.
        vc.S = VectrixMath.VectrixDotProduct(v, m.D)

        Return vc
    End Function

    ''' <summary>
    '''     Find the unit vector of a vector.
    ''' </summary>
    Public Function VectorNormalize(ByVal A As Vector) As Vector
        Dim f As Single = VectorModulus(A)
        Dim v As New Vector
        ' A zero-length vector returns the zero vector instead of dividing by zero.
        If f = 0 Then Return v

        Return VectorScale(A, 1.0F / f)
    End Function

    ''' <summary>
    '''     Find the vector that lies <paramref name="Alpha"/> out from <paramref name="A"/> to <paramref name="B"/>.
    ''' </summary>
    ''' <param name="A">Input vector, setting alpha to 0 returns this vector.</param>
    ''' <param name="B">Input vector, setting alpha to 1 returns this vector.</param>
    ''' <param name="Alpha">Percentage of A to B to return.</param>
    Public Function VectorInterpolate(ByVal A As Vector, ByVal B As Vector, ByVal Alpha As Single) As Vector
        ' Alpha is not clamped; values outside 0..1 extrapolate. Example: A = (0,0,0), B =
        ' (4,8,0), Alpha 0.25 gives (1,2,0).
        Dim v As New Vector
        v.X = A.X + Alpha * (B.X - A.X)
        v.Y = A.Y + Alpha * (B.Y - A.Y)
        v.Z = A.Z + Alpha * (B.Z - A.Z)

        Return v
    End Function

    ''' <summary>
    '''     Add 2 vectors.
    ''' </summary>
    Public Function VectorAdd(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector
        v.X = A.X + B.X
        v.Y = A.Y + B.Y
        v.Z = A.Z + B.Z

        Return v
    End Function
    ''' <summary>
    '''     Add a scalar to a vector.
    ''' </summary>
    ''' <param name="s">Scalar.</param>
    Public Function VectorAdd(ByVal A As Vector, ByVal s As Single) As Vector
        Dim v As New Vector
        v.X = A.X + s
        v.Y = A.Y + s
        v.Z = A.Z + s

        Return v
    End Function

    ''' <summary>
    '''     Translate a vector.
    ''' </summary>
    ''' <param name="B">Directional vector.</param>
    Public Function VectorTranslate(ByVal A As Vector, ByVal B As Vector) As Vector

        Return VectorAdd(A, B)
    End Function

    ''' <summary>
    '''     Subtract 2 vectors.
    ''' </summary>
    Public Function VectorSubtract(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector
        v.X = A.X - B.X
        v.Y = A.Y - B.Y
        v.Z = A.Z - B.Z

        Return v
    End Function

    ''' <summary>
    '''     Subtract a scalar from a vector.
    ''' </summary>
    ''' <param name="s">Scalar.</param>
    Public Function VectorSubtract(ByVal A As Vector, ByVal s As Single) As Vector
        Dim v As New Vector
        v.X = A.X - s
        v.Y = A.Y - s
        v.Z = A.Z - s

        Return v
    End Function

    ''' <summary>
    '''     Find the cosine of the angle between 2 vectors.
    ''' </summary>
    Public Function VectorAngle(ByVal A As Vector, ByVal B As Vector) As Single
        Dim f As Single
        ' Returns the cosine, in −1..1, not an angle. If either vector is zero the result is 0,
        ' the same as for perpendicular vectors.
        If Not VectorCompare(A, VectorNull()) And Not VectorCompare(B, VectorNull()) Then f = VectorDotProduct(VectorNormalize(A), VectorNormalize(B))

        Return f
    End Function
    ''' <summary>
    '''     Find the angle between 2 vectors (in radians).
    ''' </summary>
    Public Function VectorAngle2(a As Vector, b As Vector) As Double
        If Not VectorCompare(a, VectorNull()) AndAlso Not VectorCompare(b, VectorNull()) Then
            ' Acos yields 0..π, e.g. 120° comes back as 120° expressed in radians.
            Return System.Math.Acos(VectorDotProduct(VectorNormalize(a), VectorNormalize(b)))
        End If
        Return 0
    End Function

    ''' <summary>
    '''     Check to see if 2 vectors are identical.
    ''' </summary>
    Public Function VectorCompare(ByVal A As Vector, ByVal B As Vector) As Boolean
        Dim B1 As Boolean
        ' Exact comparison with no tolerance; a NaN component never compares equal.
        If A.X = B.X And A.Y = B.Y And A.Z = B.Z Then B1 = True

        Return B1
    End Function

    ''' <summary>
    '''     Find the vector component of A that is perpendicular to B.
    ''' </summary>
    Public Function VectorComponentOrthogonal(ByVal A As Vector, ByVal B As Vector) As Vector

        Return VectorSubtract(A, VectorComponentAlong(A, B))
    End Function

    ''' <summary>
    '''     Find the cross product of 2 vectors. (AXB)
    ''' </summary>
    Public Function VectorCrossProduct(ByVal A As Vector, ByVal B As Vector) As Vector
        Dim v As New Vector

        ' Cofactor expansion along the first row; the Y term is negated. Components are narrowed
        ' to Single.
        v.X = MatrixMath.Matrix2By2Determinant(CSng(A.Y), CSng(A.Z), CSng(B.Y), CSng(B.Z))
        v.Y = -MatrixMath.Matrix2By2Determinant(CSng(A.X), CSng(A.Z), CSng(B.X), CSng(B.Z))
        v.Z = MatrixMath.Matrix2By2Determinant(CSng(A.X), CSng(A.Y), CSng(B.X), CSng(B.Y))

        Return v
    End Function

    ''' <summary>
    '''     Find the distance between 2 vectors.
    ''' </summary>
    Public Function VectorDistance(ByVal A As Vector, ByVal B As Vector) As Single

        Return VectorModulus(VectorSubtract(A, B))
    End Function

    ''' <summary>
    '''     Get the inverse of a vector.
    ''' </summary>
    ''' <param name="A">Vector to invert.</param>
    Public Function VectorInvert(ByVal A As Vector) As Vector
        Dim v As New Vector
        ' Double division, so a zero component gives infinity rather than an exception.
        v.X = 1 / A.X
        v.Y = 1 / A.Y
        v.Z = 1 / A.Z

        Return v
    End Function

    ''' <summary>
    '''     Transform a <see cref="Vector"/> by the inverse of a <see cref="Matrix"/>.
    ''' </summary>
    ''' <param name="A">Vector to action.</param>
    ''' <param name="B">Matrix to transform the Vector by the inverse of.</param>
    Public Function VectorMatrixDivide(ByVal A As Vector, ByVal B As Matrix) As Vector

        Return VectorMatrixDotProductToVector(A, MatrixMath.MatrixInvert(B))
    End Function

    ''' <summary>
    '''     Find the dot product of 2 vectors.
    ''' </summary>
    Public Function VectorDotProduct(ByVal A As Vector, ByVal B As Vector) As Single

        Return CSng(A.X * B.X + A.Y * B.Y + A.Z * B.Z)
    End Function

    ''' <summary>
    '''     Divide a vector by another vector.
    ''' </summary>
    Public Function VectorDivide(ByVal A As Vector, ByVal B As Vector) As Single
        ' Returns a scalar, the sum of A's components divided by B's. Example: (2,6,9) and (1,2,3)
        ' give 2 + 3 + 3 = 8.

        Return VectorDotProduct(A, VectorInvert(B))
    End Function

    ''' <summary>
    '''     Divide a vector by a scalar.
    ''' </summary>
    ''' <param name="S">Scalar.</param>
    Public Function VectorDivide(ByVal A As Vector, ByVal S As Single) As Vector
        ' A zero divisor returns the zero vector rather than infinities.
        If S = 0 Then Return New Vector
        Dim v As New Vector
        v.X = A.X / S
        v.Y = A.Y / S
        v.Z = A.Z / S

        Return v
    End Function

    ''' <summary>
    '''     Negate a vector.
    ''' </summary>
    Public Function VectorNegative(ByVal A As Vector) As Vector
        Dim v As New Vector
        v.X = -A.X
        v.Y = -A.Y
        v.Z = -A.Z

        Return v
    End Function

    ''' <summary>
    ''' S has no case in RotateTrans, so rotating about it yields the identity.
    ''' </summary>
    Public Enum Axis As Integer
        X = 0
        Y = 1
        Z = 2
        S = 3
    End Enum

End Module
End Namespace
