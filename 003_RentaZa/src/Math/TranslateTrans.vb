Namespace Math
Public Class TranslateTrans
    Inherits Matrix4

    ''' <summary>
    '''     Create a translation matrix.
    ''' </summary>
    ''' <param name="v">Translate along this vector.</param>
    Sub New(ByRef v As Vector3)

        MyBase.New()
        SetIdentity()

        ' The offset sits in row D, so it applies to row vectors whose fourth component is 1.
        D = New Vector4(v.X, v.Y, v.Z, D.S)

    End Sub

End Class
End Namespace
