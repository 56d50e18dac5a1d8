Namespace Math
''' <summary>
''' 4x4 matrix as a class of four Vector4 rows (A, B, C, D), the base of the transform classes.
''' The arithmetic hands on to MatrixMath over the Matrix structure.
''' </summary>
Public Class Matrix4
    Public A, B, C, D As Vector4

    Public Sub New()
    End Sub

    Public Sub New(m As Matrix)
        A = New Vector4(m.A)
        B = New Vector4(m.B)
        C = New Vector4(m.C)
        D = New Vector4(m.D)
    End Sub

    Public Sub New(m As MathSupport.BaseMatrix)
        Select Case m
            Case MathSupport.BaseMatrix.Identity
                SetIdentity()
            Case MathSupport.BaseMatrix.Unit
                Input(New Matrix4(MatrixMath.MatrixUnit()))
            Case MathSupport.BaseMatrix.Random
                Input(New Matrix4(MatrixMath.MatrixRandom()))
        End Select
    End Sub

    Public Sub SetIdentity()
        Input(New Matrix4(MatrixMath.MatrixIdentity()))
    End Sub

    Public Sub Input(m As Matrix4)
        A = m.A
        B = m.B
        C = m.C
        D = m.D
    End Sub

    Public Shared Operator *(m1 As Matrix4, m2 As Matrix4) As Matrix4
        Return New Matrix4(MatrixMath.MatrixDotProduct(MatrixMath.MatrixInput(m1), MatrixMath.MatrixInput(m2)))
    End Operator

    Public Shared Function Matrix2By2Determinant(a As Double, b As Double, c As Double, d As Double) As Double
        Return a * d - b * c
    End Function

    Public Shared Function Matrix4Invert(m As Matrix4) As Matrix4
        Return New Matrix4(MatrixMath.MatrixInvert(MatrixMath.MatrixInput(m)))
    End Function

    Public Shared Function Matrix4Transpose(m As Matrix4) As Matrix4
        Return New Matrix4(MatrixMath.MatrixTranspose(MatrixMath.MatrixInput(m)))
    End Function
End Class
End Namespace
