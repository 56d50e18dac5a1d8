Namespace Math
''' <summary>
''' Most functions here assign to their own name. The implicit result starts as an all-zero Vectrix,
''' so any field left unset stays 0.
''' </summary>
Public Module VectrixMath
    ''' <summary>
    ''' Return vectrix from [X,Y,Z,S]
    ''' </summary>
    Public Function VectrixInput(ByVal X As Single, ByVal Y As Single, ByVal Z As Single, ByVal S As Single) As Vectrix
        ' The parameters are Single, so Double arguments are rounded to Single precision before
        ' landing in the Double fields.
        With VectrixInput
            .X = X
            .Y = Y
            .Z = Z
            .S = S
        End With
    End Function

    ''' <summary>
    ''' Convert Vector4 to Vectrix3
    ''' </summary>
    Public Function VectrixInput(ByVal v As Vector4) As Vectrix
        With VectrixInput
            .X = v.X
            .Y = v.Y
            .Z = v.Z
            .S = v.S
        End With
    End Function

    ''' <summary>
    ''' Convert a 3D vector to a 4D vector
    ''' </summary>
    Public Function VectrixInput(ByVal v As Vector) As Vectrix
        With VectrixInput
            .X = v.X
            .Y = v.Y
            .Z = v.Z
            ' S is set to 1, while the Vectrix narrowing from Vector sets it to 0.
            .S = 1
        End With
    End Function

    ''' <summary>
    ''' Convert a 3D vector to 4D vector
    ''' </summary>
    Public Function VectrixInput(ByVal v As Vector3) As Vectrix
        With VectrixInput
            .X = v.X
            .Y = v.Y
            .Z = v.Z
            .S = 1
        End With
    End Function

    ''' <summary>
    ''' Reture Null vector, X:0 Y:0 Z:0 S:0
    ''' </summary>
    Public Function VectrixNull() As Vectrix
        VectrixNull = VectrixInput(0, 0, 0, 0)
    End Function

    ''' <summary>
    ''' Return vector filled with random values between -1 and 1
    ''' </summary>
    Public Function VectrixRandom() As Vectrix
        Randomize()
        With VectrixRandom
            ' Rnd is in [0, 1), so each component is in [-1, 1). Randomize reseeds from the timer
            ' on each call.
            .X = 2 * Rnd - 1
            .Y = 2 * Rnd - 1
            .Z = 2 * Rnd - 1
            .S = 2 * Rnd - 1
        End With
    End Function

    ''' <summary>
    ''' Return unit vector: X:1 Y:1 Z:1 S:1
    ''' </summary>
    Public Function VectrixUnit() As Vectrix
        VectrixUnit = VectrixInput(1, 1, 1, 1)
    End Function

    ''' <summary>
    ''' Return True if vector A and B are identical
    ''' </summary>
    Public Function VectrixCompare(ByVal A As Vectrix, ByVal B As Vectrix) As Boolean
        ' The result stays False unless all four components match exactly. And evaluates every
        ' comparison.
        If A.X = B.X And A.Y = B.Y And A.Z = B.Z And A.S = B.S Then VectrixCompare = True
    End Function

    ''' <summary>
    ''' Invert the vector
    ''' </summary>
    Public Function VectrixInvert(ByVal A As Vectrix) As Vectrix
        With VectrixInvert
            ' Double division by zero gives Infinity, or NaN for 0/0, with no exception.
            .X = 1 / A.X
            .Y = 1 / A.Y
            .Z = 1 / A.Z
            .S = 1 / A.S
        End With
    End Function

    ''' <summary>
    ''' Divide each component of vector A by its B conterpart
    ''' </summary>
    Public Function VectrixDivide(ByVal A As Vectrix, ByVal B As Vectrix) As Vectrix
        ' A times the inverse of B, component by component. Example: (2,4,6,8) and (2,2,2,2)
        ' give (1,2,3,4).
        VectrixDivide = VectrixMultiply(A, VectrixInvert(B))
    End Function

    ''' <summary>
    ''' Multiply each component of vector A by its B conterpart
    ''' </summary>
    Public Function VectrixMultiply(ByVal A As Vectrix, ByVal B As Vectrix) As Vectrix
        With VectrixMultiply
            .X = A.X * B.X
            .Y = A.Y * B.Y
            .Z = A.Z * B.Z
            .S = A.S * B.S
        End With
    End Function

    ''' <summary>
    ''' Return the Science product of vector A and B
    ''' </summary>
    Public Function VectrixDotProduct(ByVal A As Vectrix, ByVal B As Vectrix) As Single
        ' The sum is computed in Double and then narrowed to Single on return, so precision beyond
        ' about 7 digits is lost.
        VectrixDotProduct = A.X * B.X + A.Y * B.Y + A.Z * B.Z + A.S * B.S
    End Function

    ''' <summary>
    ''' Multiply vector A by scalar B, and return vector
    ''' </summary>
    Public Function VectrixScale(ByVal A As Vectrix, ByVal B As Single) As Vectrix
        With VectrixScale
            .X = A.X * B
            .Y = A.Y * B
            .Z = A.Z * B
            .S = A.S * B
        End With
    End Function

    ''' <summary>
    ''' Transform vector A by matrix B
    ''' </summary>
    Public Function VectrixMatrixDotProduct(ByVal A As Vectrix, ByVal B As Matrix) As Vectrix
        ' Each result component is A dotted with rows A, B, C and D of the matrix returned by
        ' MatrixTranspose, in order for X, Y, Z and S. Each one goes through VectrixDotProduct and
        ' is therefore rounded to Single.
        Dim UseMatrix As Matrix = MatrixTranspose(B)
        With VectrixMatrixDotProduct
            .X = VectrixDotProduct(A, UseMatrix.A)
            .Y = VectrixDotProduct(A, UseMatrix.B)
            .Z = VectrixDotProduct(A, UseMatrix.C)
            .S = VectrixDotProduct(A, UseMatrix.D)
        End With
    End Function

    ''' <summary>
    ''' Return the Science interpolation of vector A and B
    ''' </summary>
    Public Function VectrixInterpolate(ByVal A As Vectrix, ByVal B As Vectrix, ByVal Alpha As Single) As Vectrix
        With VectrixInterpolate
            ' Alpha 0 gives A and Alpha 1 gives B; other values extrapolate. Example: A.X = 2, B.X
            ' = 6, Alpha = 0.25 gives X = 3.
            .X = A.X + Alpha * (B.X - A.X)
            .Y = A.Y + Alpha * (B.Y - A.Y)
            .Z = A.Z + Alpha * (B.Z - A.Z)
            .S = A.S + Alpha * (B.S - A.S)
        End With
    End Function

    ''' <summary>
    ''' Add vector B to vector A and return the result
    ''' </summary>
    Public Function VectrixAdd(ByVal A As Vectrix, ByVal B As Vectrix) As Vectrix
        With VectrixAdd
            .X = A.X + B.X
            .Y = A.Y + B.Y
            .Z = A.Z + B.Z
            .S = A.S + B.S
        End With
    End Function

    ''' <summary>
    ''' Subtract vector B from vector A and return the result
    ''' </summary>
    Public Function VectrixSubtract(ByVal A As Vectrix, ByVal B As Vectrix) As Vectrix
        With VectrixSubtract
            .X = A.X - B.X
            .Y = A.Y - B.Y
            .Z = A.Z - B.Z
            .S = A.S - B.S
        End With
    End Function

    ''' <summary>
    ''' Print vector
    ''' </summary>
    Public Function VectrixPrint(ByVal A As Vectrix, Optional ByVal Rounding As Integer = -1) As String
        ' -1 means no rounding. Other values go to Math.Round as decimals, which throws below 0 or
        ' above 15. A comma and a tab separate the components.
        If Rounding = -1 Then
            VectrixPrint = String.Format("{0},{1}{2},{1}{3},{1}{4}", A.X, vbTab, A.Y, A.Z, A.S)
        Else
            VectrixPrint = String.Format("{0},{1}{2},{1}{3},{1}{4}", System.Math.Round(A.X, Rounding), vbTab, System.Math.Round(A.Y, Rounding), System.Math.Round(A.Z, Rounding), System.Math.Round(A.S, Rounding))
        End If
    End Function
End Module
End Namespace
