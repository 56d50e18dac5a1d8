Namespace Math
''' <summary>
''' Vector3 and Scalar, it contains Vector3 and S
''' </summary>
Public Structure Vectrix
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public S As Double

    ''' <summary>
    ''' Same as VectrixCompare(v1, v2)
    ''' </summary>
    Public Shared Operator =(ByVal v1 As Vectrix, ByVal v2 As Vectrix) As Boolean
        Return VectrixCompare(v1, v2)
    End Operator

    ''' <summary>
    ''' Same as Not VectrixCompare(v1,v2)
    ''' </summary>
    Public Shared Operator <>(ByVal v1 As Vectrix, ByVal v2 As Vectrix) As Boolean
        Return Not (v1 = v2)
    End Operator

#Region "C2V"

    ''' <summary>
    ''' Explicit conversion from vector3 to vectrix3. S is set to 0
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal v As Vector) As Vectrix
        Dim Result As New Vectrix
        Result.X = v.X
        Result.Y = v.Y
        Result.Z = v.Z
        ' S is 0 here, while VectrixInput(Vector) sets S to 1.
        Result.S = 0
        Return Result
    End Operator

#End Region

#Region "O2C"
    ''' <summary>
    ''' Explicit conversion from Orientation to vectrix3. Create an unitvector on the basis of polar coordination.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal o As Orientation) As Vectrix
        ' Starts from identity, then applies the rotation for Pitch (axis argument 1) and then Yaw
        ' (axis argument 2), and applies the result to (0,0,1). Roll is not used. Matrix products
        ' do not commute, so swapping these steps changes the result.
        Dim om As Matrix = MatrixIdentity()
        om = MatrixDotProduct(om, TransformationRotate(TransformRotate.Pitch, o.Pitch))
        om = MatrixDotProduct(om, TransformationRotate(TransformRotate.Yaw, o.Yaw))
        Return CType(VectorMatrixDotProductToVector(VectorInput(0, 0, 1), om), Vectrix)
    End Operator
#End Region

#Region "C2V"
    ''' <summary>
    ''' Implicit conversion from vectrix3 to vector3. Will lost 1 element
    ''' </summary>
    Public Shared Widening Operator CType(ByVal v As Vectrix) As Vector
        Dim Result As New Vector
        Result.X = v.X
        Result.Y = v.Y
        Result.Z = v.Z
        ' S is dropped.
        Return Result
    End Operator
#End Region

#Region "C2O"
    ''' <summary>
    ''' Implicit conversion from vectrix to orientation. Only the X,Y and Z component used.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal v As Vectrix) As Orientation
        ' Roll is always 0; only X, Y and Z feed Pitch and Yaw.
        Dim Result As Orientation = Nothing
        Result.Roll = 0
        Result.Yaw = ArcCos(VectorAngle(VectorInput(v.X, 0, v.Z), VectorInput(0, 0, 1)))
        Result.Pitch = ArcCos(VectorAngle(VectorInput(v.X, v.Y, v.Z), VectorInput(v.X, 0, v.Z)))

        Dim o As Orientation = Result
        ' The sign comes from the components: Yaw is negated for negative X, and Pitch for
        ' positive Y.
        If v.X < 0 Then o.Yaw = -o.Yaw
        If v.Y > 0 Then o.Pitch = -o.Pitch

        Return o
    End Operator

#End Region

    ''' <summary>
    ''' ToString
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0}, {1}, {2}, s: {3}", X, Y, Z, S)
    End Function

    ''' <summary>
    ''' Override equal
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If TypeOf obj IsNot Vectrix Then Return False
        ' All four components, S included, must match exactly.
        If obj.X <> X OrElse _
           obj.Y <> Y OrElse _
           obj.Z <> Z OrElse _
           obj.S <> S Then Return False

        Return True
    End Function
End Structure
End Namespace
