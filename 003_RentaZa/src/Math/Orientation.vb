' Represents a rotation as roll, pitch and yaw angles in Doubles and converts it to and from a
' direction vector, with a module of component-wise helpers. Converting to a vector applies only
' pitch and yaw to the +Z unit vector. Converting back derives pitch and yaw from the vector's
' direction and sets roll to zero, so roll never survives a round trip through a vector. The
' helpers that reverse or measure orientations work through direction vectors in the same way.
Namespace Math
Public Structure Orientation
    Public Roll As Double
    Public Pitch As Double
    Public Yaw As Double

    ' Operators
    Public Shared Operator =(ByVal v1 As Orientation, ByVal v2 As Orientation) As Boolean
        ' Exact component comparison on Doubles, so values that differ only by rounding are
        ' unequal; Equals applies the same test.
        If v1.Roll = v2.Roll AndAlso v1.Pitch = v2.Pitch AndAlso v1.Yaw = v2.Yaw Then
            Return True
        Else
            Return False
        End If
    End Operator

    Public Shared Operator <>(ByVal v1 As Orientation, ByVal v2 As Orientation) As Boolean
        Return Not v1 = v2

    End Operator

    Public Shared Narrowing Operator CType(ByVal v As Vector) As Orientation
        Dim Output, Current As Orientation
        Current = New Orientation
        With Current
            .Roll = 0.0
            ' Yaw is measured between the vector's projection onto the XZ plane and the +Z axis;
            ' it has no sign here, and the sign is restored below from X.
            .Yaw = ArcCos(VectorAngle(VectorInput(v.X, 0.0, v.Z), VectorInput(0.0, 0.0, 1.0)))
            ' Pitch is measured between the full vector and its XZ projection, so it is the
            ' elevation above or below that plane.
            .Pitch = ArcCos(VectorAngle(VectorInput(v.X, v.Y, v.Z), VectorInput(v.X, 0.0, v.Z)))
        End With
        ' Output is a copy of the structure, so the sign flips below change only it.
        Output = Current
        ' ArcCos gives no sign, so the side of each axis decides it: negative X makes yaw
        ' negative, and positive Y makes pitch negative.
        If v.X < 0 Then Output.Yaw = -Output.Yaw
        If v.Y > 0 Then Output.Pitch = -Output.Pitch

        Return Output
    End Operator

    Public Shared Narrowing Operator CType(ByVal v As Vectrix) As Orientation
        ' Goes through Vector, so the same pitch and yaw derivation and the zero roll apply.
        Return CType(CType(v, Vector), Orientation)
    End Operator

    Public Shared Widening Operator CType(ByVal o As Orientation) As Vector
        Dim Output, Movement As Matrix
        Output = MatrixIdentity()
        ' Roll is not applied; only pitch and then yaw rotate the +Z unit vector. The angles are
        ' narrowed to Single here, so some precision is lost. The multiplication order matters
        ' because matrix products do not commute.
        Movement = TransformationRotate(TransformRotate.Pitch, CSng(o.Pitch))
        Output = MatrixDotProduct(Output, Movement)
        Movement = TransformationRotate(TransformRotate.Yaw, CSng(o.Yaw))
        Output = MatrixDotProduct(Output, Movement)

        Return VectorMatrixDotProductToVector(VectorInput(0, 0, 1), Output)

    End Operator

    Public Shared Widening Operator CType(ByVal o As Orientation) As Vectrix
        Return CType(CType(o, Vector), Vectrix)

    End Operator

    ' Overridden Methods
    Public Overrides Function ToString() As String
        Return String.Format("Roll: {0}, Pitch: {1}, Yaw: {2}", Roll, Pitch, Yaw)

    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is Orientation Then Return False

        ' obj is typed Object, so these field reads are late-bound and resolve at run time against
        ' the boxed Orientation.
        Return If(obj.Roll = Roll AndAlso obj.Pitch = Pitch AndAlso obj.Yaw = Yaw, True, False)

    End Function

End Structure

Public Module OrientationMath

    Public Function OrientationInput(ByVal Roll As Single, ByVal Pitch As Single, ByVal Yaw As Single) As Orientation
        Dim Output As Orientation
        ' The Single arguments are widened into the Double fields.
        Output.Roll = Roll
        Output.Pitch = Pitch
        Output.Yaw = Yaw
        Return Output
    End Function

    Public Function OrientationNull() As Orientation
        Return OrientationInput(0, 0, 0)
    End Function

    Public Function OrientationRandom() As Orientation
        Dim Output As Orientation
        ' Randomize reseeds from the system timer on every call, and each Rnd value in [0, 1) maps
        ' to a component in [-Pi, Pi).
        Randomize()
        Output.Roll = (2 * Rnd() - 1) * Pi
        Output.Pitch = (2 * Rnd() - 1) * Pi
        Output.Yaw = (2 * Rnd() - 1) * Pi
        Return Output
    End Function

    Public Function OrientationReverse(ByVal A As Orientation) As Orientation
        ' The orientation becomes a direction vector, is negated and is converted back, so the
        ' result points the opposite way.
        Return VectorToOrientation(VectorScale(OrientationToVector(A), -1))
    End Function

    Public Function OrientationAngle(ByVal A As Orientation, ByVal B As Orientation) As Single
        Dim Middle As Vector
        Middle = OrientationToVector(A)
        Return VectorAngle(Middle, OrientationToVector(B))
    End Function

    Public Function OrientationModulus(ByVal A As Orientation) As Single
        ' Measures the angle between A's direction and the direction of the all-zero orientation.
        Return VectorAngle(OrientationToVector(OrientationNull), OrientationToVector(A))
    End Function

    Public Function OrientationScale(ByVal A As Orientation, ByVal B As Single) As Orientation
        Dim Output As Orientation
        Output.Roll = A.Roll * B
        Output.Pitch = A.Pitch * B
        Output.Yaw = A.Yaw * B
        Return Output
    End Function

    Public Function OrientationAdd(ByVal A As Orientation, ByVal B As Orientation) As Orientation
        Dim Output As Orientation
        Output.Roll = A.Roll + B.Roll
        Output.Pitch = A.Pitch + B.Pitch
        Output.Yaw = A.Yaw + B.Yaw
        Return Output
    End Function

    Public Function OrientationInvert(ByVal A As Orientation) As Orientation
        Dim Output As Orientation
        ' Component-wise reciprocal in Double arithmetic, so a zero component yields infinity
        ' rather than an exception.
        Output.Roll = 1 / A.Roll
        Output.Pitch = 1 / A.Pitch
        Output.Yaw = 1 / A.Yaw
        Return Output
    End Function

    Public Function OrientationSubtract(ByVal A As Orientation, ByVal B As Orientation) As Orientation
        Dim Output As Orientation
        Output.Roll = A.Roll - B.Roll
        Output.Pitch = A.Pitch - B.Pitch
        Output.Yaw = A.Yaw - B.Yaw
        Return Output
    End Function

    Public Function OrientationPrint(ByVal A As Orientation) As String
        ' Placeholder 1 is the tab, so Roll 1, Pitch 2, Yaw 3 print as "1,<tab>2,<tab>3".
        Return String.Format("{0},{1}{2},{1}{3}", A.Roll, vbTab, A.Pitch, A.Yaw)
    End Function

    Public Function OrientationCompare(ByVal A As Orientation, ByVal B As Orientation) As Boolean
        ' And evaluates all three comparisons; when any component differs, the function falls
        ' through and returns the default False.
        If A.Roll = B.Roll And A.Pitch = B.Pitch And A.Yaw = B.Yaw Then Return True
    End Function

End Module
End Namespace
