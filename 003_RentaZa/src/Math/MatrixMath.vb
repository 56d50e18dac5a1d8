Namespace Math
''' <summary>
''' Every function here takes and returns rows A, B, C and D with components X, Y, Z and S. Each
''' result is built field by field, so no function ever changes its inputs.
''' </summary>
Public Module MatrixMath
#Region "Matrix Functions"

    ''' <summary>
    ''' Gives a matrix with the 4 inputs as the rows
    ''' </summary>
    ''' <returns>Matrix</returns>
    Public Function MatrixInput(ByVal A As Vectrix, ByVal B As Vectrix, ByVal C As Vectrix, ByVal D As Vectrix) As Matrix
        MatrixInput.A = A
        MatrixInput.B = B
        MatrixInput.C = C
        MatrixInput.D = D
    End Function

    ''' <summary>
    ''' Returns a duplicate of the input
    ''' </summary>
    ''' <returns>Matrix</returns>
    Public Function MatrixInput(ByVal M As Matrix4) As Matrix
        MatrixInput.A = VectrixInput(M.A)
        MatrixInput.B = VectrixInput(M.B)
        MatrixInput.C = VectrixInput(M.C)
        MatrixInput.D = VectrixInput(M.D)
    End Function

    ''' <summary>
    ''' This array will have no effect when multiplied.
    ''' </summary>
    ''' <returns>Matrix</returns>
    Public Function MatrixIdentity() As Matrix
        MatrixIdentity = MatrixInput(VectrixInput(1, 0, 0, 0), VectrixInput(0, 1, 0, 0), VectrixInput(0, 0, 1, 0), VectrixInput(0, 0, 0, 1))
    End Function

    ''' <summary>
    ''' A matrix of pure zero.
    ''' </summary>
    ''' <returns>Matrix</returns>
    Public Function MatrixNull() As Matrix
        MatrixNull = MatrixInput(VectrixInput(0, 0, 0, 0), VectrixInput(0, 0, 0, 0), VectrixInput(0, 0, 0, 0), VectrixInput(0, 0, 0, 0))
    End Function

    Public Function MatrixRandom() As Matrix
        MatrixRandom.A = VectrixRandom()
        MatrixRandom.B = VectrixRandom()
        MatrixRandom.C = VectrixRandom()
        MatrixRandom.D = VectrixRandom()
    End Function

    Public Function MatrixUnit() As Matrix
        MatrixUnit.A = VectrixUnit()
        MatrixUnit.B = VectrixUnit()
        MatrixUnit.C = VectrixUnit()
        MatrixUnit.D = VectrixUnit()
    End Function

    ''' <summary>
    ''' Compares component vectors by input.
    ''' </summary>
    ''' <param name="A">First matrix to compare.</param>
    ''' <param name="B">Second matrix to compare.</param>
    ''' <returns>Boolean</returns>
    Public Function MatrixCompare(ByVal A As Matrix, ByVal B As Matrix) As Boolean
        ' Uses And rather than AndAlso, so all four row comparisons always run. A Boolean function
        ' result starts as False, so any unequal row leaves it False.
        If VectrixCompare(A.A, B.A) And VectrixCompare(A.B, B.B) And VectrixCompare(A.C, B.C) And VectrixCompare(A.D, B.D) Then
            MatrixCompare = True
        End If
    End Function

    ''' <summary>
    ''' 2 x 2 Determinant
    ''' </summary>
    ''' <returns>Single</returns>
    Public Function Matrix2By2Determinant(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single) As Single
        ' For rows [A, B] and [C, D]: 1, 2, 3, 4 gives 1*4 - 2*3 = -2.
        Matrix2By2Determinant = (A * D) - (B * C)
    End Function

    ''' <summary>
    ''' 3 x 3 Determinant
    ''' </summary>
    ''' <returns>Single</returns>
    Public Function Matrix3By3Determinant(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single, ByVal E As Single, ByVal F As Single, ByVal G As Single, ByVal H As Single, ByVal I As Single) As Single
        ' Arguments run row by row. The expansion goes along the first row with signs +, -, +, and
        ' each 2x2 minor drops that entry's row and column.
        Matrix3By3Determinant = (A * Matrix2By2Determinant(E, F, H, I)) - (B * Matrix2By2Determinant(D, F, G, I)) + (C * Matrix2By2Determinant(D, E, G, H))
    End Function

    ''' <summary>
    ''' 4 x 4 Determinant
    ''' </summary>
    ''' <returns>Single</returns>
    Public Function Matrix4By4Determinant(ByVal A As Single, ByVal B As Single, ByVal C As Single, ByVal D As Single, ByVal E As Single, ByVal F As Single, ByVal G As Single, ByVal H As Single, ByVal I As Single, ByVal J As Single, ByVal K As Single, ByVal L As Single, ByVal M As Single, ByVal N As Single, ByVal O As Single, ByVal P As Single) As Single
        ' Same first-row expansion with signs +, -, +, -, using the sixteen entries in row-major
        ' order.
        Matrix4By4Determinant = (A * Matrix3By3Determinant(F, G, H, J, K, L, N, O, P)) - (B * Matrix3By3Determinant(E, G, H, I, K, L, M, O, P)) + (C * Matrix3By3Determinant(E, F, H, I, J, L, M, N, P)) - (D * Matrix3By3Determinant(E, F, G, I, J, K, M, N, O))
    End Function

    ''' <summary>
    ''' Not a huge fan of vectors. Input me a matrix.
    ''' </summary>
    ''' <param name="A">The matrix whose determinant is computed.</param>
    ''' <returns>Single</returns>
    Public Function MatrixDeterminant(ByVal A As Matrix) As Single
        ' Flattens rows A to D, each as X, Y, Z, S, to match the row-major argument order above.
        MatrixDeterminant = Matrix4By4Determinant(A.A.X, A.A.Y, A.A.Z, A.A.S, A.B.X, A.B.Y, A.B.Z, A.B.S, A.C.X, A.C.Y, A.C.Z, A.C.S, A.D.X, A.D.Y, A.D.Z, A.D.S)
    End Function

    Public Function MatrixDivide(ByVal A As Matrix, ByVal B As Matrix) As Matrix
        ' Right division: A times the inverse of B, not the inverse of B times A. A singular B
        ' carries the infinite or NaN entries of MatrixInvert into the result.
        MatrixDivide = MatrixDotProduct(A, MatrixInvert(B))
    End Function

    ''' <summary>
    ''' Scale function.
    ''' </summary>
    ''' <param name="A">Subject to scaling.</param>
    ''' <param name="B">Scale</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixScale(ByVal A As Matrix, ByVal B As Single) As Matrix
        MatrixScale.A = VectrixScale(A.A, B)
        MatrixScale.B = VectrixScale(A.B, B)
        MatrixScale.C = VectrixScale(A.C, B)
        MatrixScale.D = VectrixScale(A.D, B)
    End Function

    ''' <summary>
    ''' Not a huge fan of vectors. Input me a matrix.
    ''' </summary>
    ''' <param name="A">Multiplicand as left input...</param>
    ''' <param name="B">Multiplicand as right input...</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixDotProduct(ByVal A As Matrix, ByVal B As Matrix) As Matrix
        ' Transposing B turns its columns into rows. Entry (row r, column c) is then row r of A
        ' dotted with column c of B, which is the usual matrix product.
        Dim BTransposed As Matrix = MatrixTranspose(B)
        MatrixDotProduct.A.X = VectrixDotProduct(A.A, BTransposed.A)
        MatrixDotProduct.A.Y = VectrixDotProduct(A.A, BTransposed.B)
        MatrixDotProduct.A.Z = VectrixDotProduct(A.A, BTransposed.C)
        MatrixDotProduct.A.S = VectrixDotProduct(A.A, BTransposed.D)
        MatrixDotProduct.B.X = VectrixDotProduct(A.B, BTransposed.A)
        MatrixDotProduct.B.Y = VectrixDotProduct(A.B, BTransposed.B)
        MatrixDotProduct.B.Z = VectrixDotProduct(A.B, BTransposed.C)
        MatrixDotProduct.B.S = VectrixDotProduct(A.B, BTransposed.D)
        MatrixDotProduct.C.X = VectrixDotProduct(A.C, BTransposed.A)
        MatrixDotProduct.C.Y = VectrixDotProduct(A.C, BTransposed.B)
        MatrixDotProduct.C.Z = VectrixDotProduct(A.C, BTransposed.C)
        MatrixDotProduct.C.S = VectrixDotProduct(A.C, BTransposed.D)
        MatrixDotProduct.D.X = VectrixDotProduct(A.D, BTransposed.A)
        MatrixDotProduct.D.Y = VectrixDotProduct(A.D, BTransposed.B)
        MatrixDotProduct.D.Z = VectrixDotProduct(A.D, BTransposed.C)
        MatrixDotProduct.D.S = VectrixDotProduct(A.D, BTransposed.D)
    End Function

    Public Function MatrixMultiply(ByVal A As Matrix, ByVal B As Matrix) As Matrix
        ' Each result row depends only on the same-named rows of A and B. Unlike MatrixDotProduct,
        ' no row ever mixes with another.
        MatrixMultiply.A = VectrixMultiply(A.A, B.A)
        MatrixMultiply.B = VectrixMultiply(A.B, B.B)
        MatrixMultiply.C = VectrixMultiply(A.C, B.C)
        MatrixMultiply.D = VectrixMultiply(A.D, B.D)
    End Function

    ''' <summary>
    ''' Adds together two matricies.
    ''' </summary>
    ''' <param name="A">First matrix to add.</param>
    ''' <param name="B">Second matrix to add.</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixAdd(ByVal A As Matrix, ByVal B As Matrix) As Matrix
        MatrixAdd.A = VectrixAdd(A.A, B.A)
        MatrixAdd.B = VectrixAdd(A.B, B.B)
        MatrixAdd.C = VectrixAdd(A.C, B.C)
        MatrixAdd.D = VectrixAdd(A.D, B.D)
    End Function

    ''' <summary>
    ''' Subtracts second input from first input.
    ''' </summary>
    ''' <param name="A">The superior matrix</param>
    ''' <param name="B">The inferior matrix</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixSubtract(ByVal A As Matrix, ByVal B As Matrix) As Matrix
        MatrixSubtract.A = VectrixSubtract(A.A, B.A)
        MatrixSubtract.B = VectrixSubtract(A.B, B.B)
        MatrixSubtract.C = VectrixSubtract(A.C, B.C)
        MatrixSubtract.D = VectrixSubtract(A.D, B.D)
    End Function

    ''' <summary>
    ''' given [A, B, C, D], return [A.X, B.X, C.X, D.X], [A.Y, B.Y, C.Y, D.Y], [A.Z, B.Z, C.Z, D.Z], [A.S, B.S, C.S, D.S],
    ''' </summary>
    ''' <param name="A">The input subject to the transpose function.</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixTranspose(ByVal A As Matrix) As Matrix
        MatrixTranspose.A.X = A.A.X
        MatrixTranspose.A.Y = A.B.X
        MatrixTranspose.A.Z = A.C.X
        MatrixTranspose.A.S = A.D.X
        MatrixTranspose.B.X = A.A.Y
        MatrixTranspose.B.Y = A.B.Y
        MatrixTranspose.B.Z = A.C.Y
        MatrixTranspose.B.S = A.D.Y
        MatrixTranspose.C.X = A.A.Z
        MatrixTranspose.C.Y = A.B.Z
        MatrixTranspose.C.Z = A.C.Z
        MatrixTranspose.C.S = A.D.Z
        MatrixTranspose.D.X = A.A.S
        MatrixTranspose.D.Y = A.B.S
        MatrixTranspose.D.Z = A.C.S
        MatrixTranspose.D.S = A.D.S
    End Function

    ''' <summary>
    ''' Inverts a matrix using determinants.
    ''' </summary>
    ''' <param name="A">The input to invert.</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixInvert(ByVal A As Matrix) As Matrix
        ' Cofactors holds the cofactors. Each entry is the 3x3 minor left after removing that entry's
        ' row and column. Signs alternate in a checkerboard, starting positive at A.X.
        Dim Cofactors As Matrix
        'Prepares the matrix for transposition using cross multiplication of determinants
        Cofactors.A.X = Matrix3By3Determinant(A.B.Y, A.B.Z, A.B.S, A.C.Y, A.C.Z, A.C.S, A.D.Y, A.D.Z, A.D.S)
        Cofactors.A.Y = -Matrix3By3Determinant(A.B.X, A.B.Z, A.B.S, A.C.X, A.C.Z, A.C.S, A.D.X, A.D.Z, A.D.S)
        Cofactors.A.Z = Matrix3By3Determinant(A.B.X, A.B.Y, A.B.S, A.C.X, A.C.Y, A.C.S, A.D.X, A.D.Y, A.D.S)
        Cofactors.A.S = -Matrix3By3Determinant(A.B.X, A.B.Y, A.B.Z, A.C.X, A.C.Y, A.C.Z, A.D.X, A.D.Y, A.D.Z)
        Cofactors.B.X = -Matrix3By3Determinant(A.A.Y, A.A.Z, A.A.S, A.C.Y, A.C.Z, A.C.S, A.D.Y, A.D.Z, A.D.S)
        Cofactors.B.Y = Matrix3By3Determinant(A.A.X, A.A.Z, A.A.S, A.C.X, A.C.Z, A.C.S, A.D.X, A.D.Z, A.D.S)
        Cofactors.B.Z = -Matrix3By3Determinant(A.A.X, A.A.Y, A.A.S, A.C.X, A.C.Y, A.C.S, A.D.X, A.D.Y, A.D.S)
        Cofactors.B.S = Matrix3By3Determinant(A.A.X, A.A.Y, A.A.Z, A.C.X, A.C.Y, A.C.Z, A.D.X, A.D.Y, A.D.Z)
        Cofactors.C.X = Matrix3By3Determinant(A.A.Y, A.A.Z, A.A.S, A.B.Y, A.B.Z, A.B.S, A.D.Y, A.D.Z, A.D.S)
        Cofactors.C.Y = -Matrix3By3Determinant(A.A.X, A.A.Z, A.A.S, A.B.X, A.B.Z, A.B.S, A.D.X, A.D.Z, A.D.S)
        Cofactors.C.Z = Matrix3By3Determinant(A.A.X, A.A.Y, A.A.S, A.B.X, A.B.Y, A.B.S, A.D.X, A.D.Y, A.D.S)
        Cofactors.C.S = -Matrix3By3Determinant(A.A.X, A.A.Y, A.A.Z, A.B.X, A.B.Y, A.B.Z, A.D.X, A.D.Y, A.D.Z)
        Cofactors.D.X = -Matrix3By3Determinant(A.A.Y, A.A.Z, A.A.S, A.B.Y, A.B.Z, A.B.S, A.C.Y, A.C.Z, A.C.S)
        Cofactors.D.Y = Matrix3By3Determinant(A.A.X, A.A.Z, A.A.S, A.B.X, A.B.Z, A.B.S, A.C.X, A.C.Z, A.C.S)
        Cofactors.D.Z = -Matrix3By3Determinant(A.A.X, A.A.Y, A.A.S, A.B.X, A.B.Y, A.B.S, A.C.X, A.C.Y, A.C.S)
        Cofactors.D.S = Matrix3By3Determinant(A.A.X, A.A.Y, A.A.Z, A.B.X, A.B.Y, A.B.Z, A.C.X, A.C.Y, A.C.Z)
        ' Transposing the cofactors gives the adjugate. Scaling before or after the transpose
        ' gives the same result. The identity gives cofactors equal to the identity and a
        ' determinant of 1, so it returns itself. With a determinant of 0, 1 / 0 in Single
        ' arithmetic gives infinity, so entries come out infinite or NaN and no exception is
        ' raised.
        MatrixInvert = MatrixTranspose(MatrixScale(Cofactors, 1 / MatrixDeterminant(A)))
    End Function

    ''' <summary>
    ''' Uses Vectrix Interpolation properly for inputs in matrix-form.
    ''' </summary>
    ''' <param name="A">A little more akin to a starting point.</param>
    ''' <param name="B">A little more akin to an ending point.</param>
    ''' <param name="Alpha">The higher the number, the more alpha.</param>
    ''' <returns>Matrix</returns>
    Public Function MatrixInterpolate(A As Matrix, B As Matrix, Alpha As Single) As Matrix
        ' All four rows share the same Alpha, so the whole matrix blends by one factor.
        MatrixInterpolate.A = VectrixInterpolate(A.A, B.A, Alpha)
        MatrixInterpolate.B = VectrixInterpolate(A.B, B.B, Alpha)
        MatrixInterpolate.C = VectrixInterpolate(A.C, B.C, Alpha)
        MatrixInterpolate.D = VectrixInterpolate(A.D, B.D, Alpha)
    End Function

    Public Function MatrixPrint(A As Matrix) As String
        ' One line per row, separated by vbCrLf, with entries separated by a comma and a tab. The
        ' & operator formats each Single with the current culture, so the decimal mark may itself
        ' be a comma.
        MatrixPrint = A.A.X & "," & vbTab & A.A.Y & "," & vbTab & A.A.Z & "," & vbTab & A.A.S & vbCrLf & A.B.X & "," & vbTab & A.B.Y & "," & vbTab & A.B.Z & "," & vbTab & A.B.S & vbCrLf & A.C.X & "," & vbTab & A.C.Y & "," & vbTab & A.C.Z & "," & vbTab & A.C.S & vbCrLf & A.D.X & "," & vbTab & A.D.Y & "," & vbTab & A.D.Z & "," & vbTab & A.D.S
    End Function

#End Region
End Module
End Namespace
