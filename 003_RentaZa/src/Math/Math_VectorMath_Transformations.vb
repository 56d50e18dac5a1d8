' Builds 4×4 transform matrices. ComboTrans folds a scale, three axis rotations and a translation
' into one matrix. ProjectTrans checks the near and far planes and keeps half the screen size in
' cx and cy. The orthographic and perspective subclasses write those values into rows A to D after
' the base constructor has run.
Namespace Math
    Public Class ComboTrans : Inherits Matrix4
        Public Sub New(ByRef origin As Vector3, ByRef angle As Vector3, ByRef scale As Vector3)
            SetIdentity()
            Dim sc As New ScaleTrans(scale)
            Dim rotateX As New RotateTrans(VectorMath.Axis.X, angle.roll)
            Dim rotateY As New RotateTrans(VectorMath.Axis.Y, angle.pitch)
            Dim rotateZ As New RotateTrans(VectorMath.Axis.Z, angle.yaw)
            Dim tl As New TranslateTrans(origin)
            ' The product runs scale, then rotation about X (roll), Y (pitch) and Z (yaw), then
            ' translation; matrix products do not commute, so reordering these lines changes the
            ' transform.
            Dim m As Matrix4 = Me * sc
            m *= rotateX
            m *= rotateY
            m *= rotateZ
            m *= tl
            Input(m)
        End Sub
        Public Sub New(t As MeshTrans)
            SetIdentity()
        End Sub
    End Class

    Public Class ProjectOrthoTrans : Inherits ProjectTrans
        Public Sub New(sw As Single, sh As Single, aspect As Single, n As Single, f As Single, zoom As Single)
            MyBase.New(sw, sh, n, f)
            ' For n = 1 and f = 11 this is -0.1, giving C.Z = 0.1 and D.Z = -0.1, so z = 1 maps to
            ' 0 and z = 11 to 1 when z weights row C and the fourth component weights row D.
            Dim one_over_n_minus_f = 1.0F / (n - f)
            A = New Vector4(CDbl(zoom / aspect), A.Y, A.Z, A.S)
            B = New Vector4(B.X, -zoom, B.Z, B.S)
            C = New Vector4(C.X, C.Y, -one_over_n_minus_f, C.S)
            D = New Vector4(CDbl(cx), CDbl(cy), n * one_over_n_minus_f, 1)
        End Sub
    End Class

    Public Class ProjectPerspectTrans : Inherits ProjectTrans
        Public Sub New(sw As Single, sh As Single, aspect As Single, n As Single, f As Single, halfTan As Single)
            MyBase.New(sw, sh, n, f)
            ' r works out to -halfTan and f_over_f_minus_n to f / (f − n); with halfTan = 1, n = 1
            ' and f = 11 these are -1 and 1.1.
            Dim t As Single = halfTan * n
            Dim r = -t / n
            Dim f_over_f_minus_n = -f / (n - f)
            A = New Vector4(CDbl(cx / aspect), A.Y, A.Z, A.S)
            B = New Vector4(B.X, -cy, B.Z, B.S)
            C = New Vector4(CDbl(cx * r), CDbl(cy * r), CDbl(r * f_over_f_minus_n), CDbl(r))
            D = New Vector4(D.X, D.Y, t * f_over_f_minus_n, D.S)
        End Sub
    End Class

    Public Class ProjectTrans : Inherits Matrix4
        Protected cx, cy As Single
        Public Sub New(sw As Single, sh As Single, n As Single, f As Single)
            MyBase.New(MathSupport.BaseMatrix.Null)
            ' n equal to f fails this check, since both projections divide by n − f and the
            ' Single arithmetic would yield Infinity.
            If n <= 0 OrElse n >= f Then Throw New Exception("invalid clipping planes")
            cx = sw / 2
            cy = sh / 2
        End Sub
    End Class
End Namespace
