Namespace Math
Public Class RotateTrans
    Inherits Matrix4

    ''' <summary>
    ''' Create a rotation matrix.
    ''' </summary>
    ''' <param name="axis">The axis to rotate along.</param>
    ''' <param name="angle">The angle (in radians) to rotate.</param>
    Public Sub New(ByVal axis As VectorMath.Axis, ByVal angle As Single)

        MyBase.New()
        ' Identity first, so only the two rows spanning the rotation plane change; the axis row
        ' and the S entries stay as identity.
        SetIdentity()

        Dim sine As Single = CSng(System.Math.Sin(angle))
        Dim cosine As Single = CSng(System.Math.Cos(angle))

        ' Axis.S matches no case and leaves the identity.
        Select Case axis

            Case VectorMath.Axis.X
                B = New Vector4(B.X, cosine, sine, B.S)
                C = New Vector4(C.X, -sine, cosine, C.S)

            Case VectorMath.Axis.Y
                A = New Vector4(cosine, A.Y, -sine, A.S)
                C = New Vector4(sine, C.Y, cosine, C.S)

            Case VectorMath.Axis.Z
                A = New Vector4(cosine, sine, A.Z, A.S)
                B = New Vector4(-sine, cosine, B.Z, B.S)

        End Select

    End Sub

End Class
End Namespace
