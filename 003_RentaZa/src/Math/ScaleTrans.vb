Namespace Math
Public Class ScaleTrans
    Inherits Matrix4

    ''' <summary>
    '''     Create a scaling matrix.
    ''' </summary>
    ''' <param name="v">3 scaling factors (X,Y,Z).</param>
    Sub New(ByRef v As Vector3)

        MyBase.New()
        ' Identity first keeps the off-diagonal terms and row D; only the diagonal takes the
        ' factors. A zero factor flattens that axis.
        SetIdentity()

        With A
            A = New Vector4(v.X, A.Y, A.Z, A.S)
            B = New Vector4(B.X, v.Y, B.Z, B.S)
            C = New Vector4(C.X, C.Y, v.Z, C.S)
        End With

    End Sub

End Class
End Namespace
