Namespace Math
''' <summary>
''' Value type, so copies are independent and the default value has all four components at 0. The
''' attached converter lets a property grid expand the components and edit the whole vector as text.
''' </summary>
<Serializable()> <System.ComponentModel.TypeConverter(GetType(Vector4.Vector4Converter))> _
Public Structure Vector4
    Implements IEquatable(Of Vector4), System.Collections.IEnumerable

#Region "Data"
    ''' <summary>
    ''' 4 elements of vector.
    ''' </summary>
    Private _X, _Y, _Z, _S As Double
#End Region

#Region "Property"
    ''' <summary>
    ''' 1st element of vector
    ''' </summary>
    Public Property X As Double
        Get
            Return _X
        End Get
        Set(value As Double)
            _X = value
        End Set
    End Property
    ''' <summary>
    ''' 2nd element of vector
    ''' </summary>
    Public Property Y As Double
        Get
            Return _Y
        End Get
        Set(value As Double)
            _Y = value
        End Set
    End Property
    ''' <summary>
    ''' 3rd element of vector
    ''' </summary>
    Public Property Z As Double
        Get
            Return _Z
        End Get
        Set(value As Double)
            _Z = value
        End Set
    End Property
    ''' <summary>
    ''' 4th element of vector
    ''' </summary>
    Public Property S As Double
        Get
            Return _S
        End Get
        Set(value As Double)
            _S = value
        End Set
    End Property
    ''' <summary>
    ''' Just for Scalar of vector (S == W)
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property W As Double
        Get
            Return _S
        End Get
        Set(value As Double)
            ' The setter goes through S and the getter reads _S, so W and S always share one
            ' storage. W is hidden from designer serialization, so only S is written.
            S = value
        End Set
    End Property

    ''' <summary>
    ''' Interpret the indexed element of the vector.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Default Public Property Item(ByVal Idx As UInteger) As Double
        Get
            ' Indices 0, 1 and 2 pick X, Y and Z. Every other index, 3 and up, reads S, so an
            ' out-of-range index never throws.
            Select Case Idx
                Case 0
                    Return Me.X
                Case 1
                    Return Me.Y
                Case 2
                    Return Me.Z
                Case Else
                    Return Me.S
            End Select
        End Get
        Set(value As Double)
            ' Same mapping as the getter: any index above 2 writes S.
            Select Case Idx
                Case 0
                    Me.X = value
                Case 1
                    Me.Y = value
                Case 2
                    Me.Z = value
                Case Else
                    Me.S = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Null vector == [{X:0 Y:0 Z:0 S:0}]
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared ReadOnly Property VectorNull() As Vector4
        Get
            ' All four components are 0, S included. Constructors from 3D vectors set S to 1, so
            ' those results never equal this value.
            Return New Vector4(0, 0, 0, 0)
        End Get
    End Property

    ''' <summary>
    ''' Unit vector == [{X:1 Y:1 Z:1 S:1}]
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared ReadOnly Property VectorUnit() As Vector4
        Get
            ' All four components, S included, are 1. This is not a vector of length 1; its length
            ' is 2.
            Return New Vector4(1, 1, 1, 1)
        End Get
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Initialize vector by 4 elements of another vector.
    ''' </summary>
    Public Sub New(v As Vector4)
        _X = v.X
        _Y = v.Y
        _Z = v.Z
        _S = v.S
    End Sub

    ''' <summary>
    ''' Initilize vector by copy all elements of source vector to this vector, and automatically rename to 4D vector.
    ''' </summary>
    Public Sub New(v As Vectrix)
        _X = v.X
        _Y = v.Y
        _Z = v.Z
        _S = v.S
    End Sub

    Public Sub New(v As Vector)
        _X = v.X
        _Y = v.Y
        _Z = v.Z
        ' A 3D source has no fourth component, so S is set to 1. The Vectrix narrowing from Vector
        ' sets S to 0 instead, so the two paths give different S.
        _S = 1
    End Sub

    Public Sub New(v As Vector3)
        _X = v.X
        _Y = v.Y
        _Z = v.Z
        ' Same as the Vector constructor: S is fixed at 1.
        _S = 1
    End Sub

    ''' <summary>
    ''' Initialize vector by 4 elements
    ''' </summary>
    Public Sub New(xv#, yv#, zv#, sv#)
        _X = xv
        _Y = yv
        _Z = zv
        _S = sv
    End Sub

    ''' <summary>
    ''' Initialize vector by assign the same value to all 4 elements.
    ''' </summary>
    Public Sub New(s#)
        _X = s
        _Y = s
        _Z = s
        _S = s
    End Sub
#End Region

#Region "Operator"

#Region "Binding"
    ''' <summary>
    ''' Check out if any two vector are equal
    ''' </summary>
    Public Shared Operator =(A As Vector4, B As Vector4) As Boolean
        ' Exact comparison with no tolerance. A NaN component makes the vector unequal even to
        ' itself, because any comparison with NaN is False.
        Return Not (A.X <> B.X OrElse A.Y <> B.Y OrElse A.Z <> B.Z OrElse A.S <> B.S)
    End Operator

    ''' <summary>
    ''' check out if any two vector are not equal
    ''' </summary>
    Public Shared Operator <>(A As Vector4, B As Vector4) As Boolean
        Return Not (A = B)
    End Operator
#End Region

#Region "Conversion"
    Public Shared Widening Operator CType(v As Vector4) As Vectrix
        Return VectrixInput(v)
    End Operator
    Public Shared Widening Operator CType(v As Vector4) As Vector
        Return VectorMath.VectorInput(v)
    End Operator
    Public Shared Widening Operator CType(v As Vector4) As Vector3
        ' Goes through Vectrix first, so the Vectrix-to-Vector3 conversion decides what happens to
        ' S.
        Return CType(VectrixInput(v), Vector3)
    End Operator

    Public Shared Narrowing Operator CType(v As Vectrix) As Vector4
        Return New Vector4(v)
    End Operator
    Public Shared Narrowing Operator CType(v As Vector) As Vector4
        Return New Vector4(v)
    End Operator
    Public Shared Narrowing Operator CType(v As Vector3) As Vector4
        Return New Vector4(v)
    End Operator
#End Region

#End Region

#Region "Function"

    ''' <summary>
    ''' Adds two vectors. Also use operator [A + B]
    ''' </summary>
    Public Shared Function VectorAdd(A As Vector4, B As Vector4) As Vector4
        Return VectorInput(A.X + B.X, A.Y + B.Y, A.Z + B.Z, A.S + B.S)
    End Function
    ''' <summary>
    ''' Check out if any two vector are equal. Also use operator [A = B]
    ''' </summary>
    Public Shared Function VectorCompare(A As Vector4, B As Vector4) As Boolean
        ' When any component differs, the function ends without Return, so the result is the
        ' default False. And evaluates all four comparisons.
        If A.X = B.X And A.Y = B.Y And A.Z = B.Z And A.S = B.S Then Return True
    End Function
    ''' <summary>
    ''' Divides two vectors. Also use operator [A / B]
    ''' </summary>
    Public Shared Function VectorDivide(A As Vector4, B As Vector4) As Double
        ' Returns a scalar, not a vector: the sum of A's components each divided by B's. Example:
        ' A = (2,4,6,8) and B = (2,2,2,2) give 1+2+3+4 = 10.
        Return VectorDotProduct(A, VectorInvert(B))
    End Function
    ''' <summary>
    '''Compute the vector Science product of vector A and vector B
    ''' </summary>
    Public Shared Function VectorDotProduct(A As Vector4, B As Vector4) As Double
        Return A.X * B.X + A.Y * B.Y + A.Z * B.Z + A.S * B.S
    End Function
    ''' <summary>
    ''' Create a new vector from the supplied X, Y, Z and S components.
    ''' </summary>
    Public Shared Function VectorInput(X#, Y#, Z#, S#) As Vector4
        Return New Vector4(X, Y, Z, S)
    End Function
    ''' <summary>
    ''' Initialize vector by copy all elements of source vector to this vector, and automatically rename to 4D vector.
    ''' </summary>
    Public Shared Function VectorInput(v As Vectrix) As Vector4
        Return New Vector4(v.X, v.Y, v.Z, v.S)
    End Function
    ''' <summary>
    '''  Interpolates between two vectors using a linear function and a scalar value.
    ''' </summary>
    Public Shared Function VectorInterpolate(ByVal A As Vector4, ByVal B As Vector4, ByVal Alpha As Double) As Vector4
        ' Alpha 0 returns A and Alpha 1 returns B; values outside 0..1 extrapolate. Example: A.X =
        ' 2, B.X = 6, Alpha = 0.25 gives X = 3.
        Return VectorInput(A.X + Alpha * (B.X - A.X), A.Y + Alpha * (B.Y - A.Y), A.Z + Alpha * (B.Z - A.Z), A.S + Alpha * (B.S - A.S))
    End Function
    ''' <summary>
    ''' Inverts a vector.
    ''' </summary>
    Public Shared Function VectorInvert(A As Vector4) As Vector4
        ' Double division by zero gives Infinity, or NaN for 0/0, instead of raising. A zero
        ' component therefore passes through silently.
        Return VectorInput(1 / A.X, 1 / A.Y, 1 / A.Z, 1 / A.S)
    End Function

    ''' <summary>
    ''' Compute the point transform of a vector A by a matrix B.
    ''' </summary>
    Public Shared Function VectorMatrixDotProduct(A As Vector4, B As Matrix4) As Vector4
        ' Each result component is A dotted with rows A, B, C and D of the matrix returned by
        ' Matrix4Transpose, in that order for X, Y, Z and S.
        Dim UseMatrix As Matrix4 = Matrix4.Matrix4Transpose(B)
        Dim Result As Vector4 = VectorInput(VectorDotProduct(A, UseMatrix.A), _
                                            VectorDotProduct(A, UseMatrix.B), _
                                            VectorDotProduct(A, UseMatrix.C), _
                                            VectorDotProduct(A, UseMatrix.D))
        Return Result
    End Function

    ''' <summary>
    ''' Multiplies two vectors. Also use operator [A * B]
    ''' </summary>
    Public Shared Function VectorMultiply(A As Vector4, B As Vector4) As Vector4
        Return VectorInput(A.X * B.X, A.Y * B.Y, A.Z * B.Z, A.S * B.S)
    End Function
    ''' <summary>
    ''' Print out the vector in string format
    ''' </summary>
    Public Shared Function VectorPrint(A As Vector4, Optional ByVal Rounding As Integer = -1) As String
        ' -1 means no rounding. Any other value goes to Math.Round as the number of decimals,
        ' which throws below 0 or above 15.
        If Rounding = -1 Then
            ' A comma and then a tab separate the components, e.g. (1,2,3,4) prints as 1, tab, 2,
            ' tab, 3, tab, 4. Numbers use the current culture.
            Return String.Format("{0},{1}{2},{1}{3},{1}{4}", A.X, ControlChars.Tab, A.Y, A.Z, A.S)
        Else
            Return String.Format("{0},{1}{2},{1}{3},{1}{4}", System.Math.Round(A.X, Rounding), ControlChars.Tab, System.Math.Round(A.Y, Rounding), System.Math.Round(A.Z, Rounding), System.Math.Round(A.S, Rounding))
        End If
    End Function
    ''' <summary>
    ''' Create a new vector with random values between -1 and 1
    ''' </summary>
    Public Shared Function VectorRandom() As Vector4
        ' Randomize without an argument reseeds from the system timer on every call.
        Randomize()

        ' Rnd returns a Single in [0, 1), so each component lies in [-1, 1).
        Return VectorInput(CDbl(2 * Rnd() - 1), CDbl(2 * Rnd() - 1), CDbl(2 * Rnd() - 1), CDbl(2 * Rnd() - 1))
    End Function
    ''' <summary>
    ''' Multiplies a vector on a scalar. Also use operator [A * B]
    ''' </summary>
    Public Shared Function VectorScale(A As Vector4, B#) As Vector4
        Return VectorInput(A.X * B, A.Y * B, A.Z * B, A.S * B)
    End Function
    ''' <summary>
    ''' Subtracts two vectors. Also use operator [A - B]
    ''' </summary>
    Public Shared Function VectorSubtract(A As Vector4, B As Vector4) As Vector4
        Return VectorInput(A.X - B.X, A.Y - B.Y, A.Z - B.Z, A.S - B.S)
    End Function

    ' for array function, return nothing, because it's the property of array.
    Public Shared Sub CheckArrayArgs(ByVal sourceArray() As Vector4, ByVal sourceIndex As Integer, ByVal destinationArray() As Vector4, ByVal destinationIndex As Integer, ByVal length As Integer)
        ' Nothing is copied here; these overloads only validate arguments and throw.
        If sourceArray Is Nothing Then
            Throw New ArgumentNullException("sourceArray")
        End If
        If destinationArray Is Nothing Then
            Throw New ArgumentNullException("destinationArray")
        End If
        ' Throws when index plus length runs past the end, e.g. index 3 with length 2 on an array
        ' of 4.
        If (sourceIndex + length) > sourceArray.Length Then
            Throw New ArgumentException("Source is smaller than specified length and index")
        End If
        If (destinationIndex + length) > destinationArray.Length Then
            Throw New ArgumentException("Destination is smaller than specified length and index")
        End If
    End Sub

    Public Shared Sub CheckArrayArgs(ByVal sourceArray() As Vector4, ByVal destinationArray() As Vector4)
        If sourceArray Is Nothing Then
            Throw New ArgumentNullException("sourceArray")
        End If
        If destinationArray Is Nothing Then
            Throw New ArgumentNullException("destinationArray")
        End If
        ' A longer destination is accepted; only a shorter one throws.
        If destinationArray.Length < sourceArray.Length Then
            Throw New ArgumentException("Destination is smaller than source", "destinationArray")
        End If
    End Sub

    ''' <summary>
    ''' Check out if this vector equal to another vector
    ''' </summary>
    Public Overloads Function Equals(ByVal other As Vector4) As Boolean Implements IEquatable(Of Vector4).Equals
        Return Me = other
    End Function

    ''' <summary>
    ''' Check out if this vector equal to a compare object
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        ' TypeOf is False for Nothing and for other types, and OrElse stops there, so DirectCast
        ' only runs on a real Vector4.
        If Not TypeOf obj Is Vector4 OrElse DirectCast(obj, Vector4) <> Me Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Get the filed hascode of vector object
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        ' Equal vectors hash alike because the same four components feed both. XOR also makes
        ' swapped components collide, e.g. (1,2,0,0) and (2,1,0,0).
        Return X.GetHashCode() Xor Y.GetHashCode() Xor Z.GetHashCode() Xor S.GetHashCode()
    End Function

    ''' <summary>
    ''' Print
    ''' </summary>
    Public Overrides Function ToString() As String
        ' W prints the S value. This layout is what Vector4Converter.ConvertFrom parses back.
        Return String.Format("{{X:{0} Y:{1} Z:{2} W:{3}}}", X, Y, Z, W)
    End Function

#Region "IEnumerable"

    ''' <summary>
    ''' Returns an IEnumerator interface that can iterate 
    ''' through the elements of the vector.  Useful (or at least 
    ''' easy) for implementing data binding and performing actions 
    ''' on all the members of a vector when you do not know 
    ''' how many members it has.  Includes compatibility with 
    ''' the ever useful foreach loop.
    ''' </summary>
    ''' <returns>Returns an Enumerator that can 
    ''' iterate through the X, Y, Z and S components of 
    ''' the vector.</returns>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' The vector is passed by value, so the enumerator works on a copy and does not see later
        ' changes to this vector.
        Return New Vector4Enumerator(Me)
    End Function
#End Region

    ''' <summary>
    ''' Private class used for enumerating vectors
    ''' </summary>
    <Serializable()> _
    Private Class Vector4Enumerator
        Implements System.Collections.IEnumerator

        Private _theVec As Vector4
        Private location As Integer

        Public Sub New(vec As Vector4)
            _theVec = vec
            location = -1
        End Sub

        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            ' location starts at -1, so the first MoveNext lands on X. The order is X, Y, Z, S,
            ' and every call from the fifth on returns False.
            location += 1
            Return (location <= 3)
        End Function

        Public ReadOnly Property Current As Object Implements System.Collections.IEnumerator.Current
            Get
                ' Reading Current before the first MoveNext or after the last element throws, as
                ' IEnumerator requires.
                If location < 0 OrElse location > 3 Then Throw New InvalidOperationException("The enumerator is either before the first element or after the last element of the vector")
                Return _theVec(CUInt(location))
            End Get
        End Property

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            location = -1
        End Sub
    End Class

    ''' <summary>
    ''' Class to custom the serialize and deserialize, containt the property of popup view
    ''' </summary>
    Public Class Vector4Converter
        Inherits System.ComponentModel.ExpandableObjectConverter

        ''' <summary>
        ''' Only String is added as a target type. Expanding into components comes from
        ''' ExpandableObjectConverter.
        ''' </summary>
        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            If destinationType Is GetType(String) Then Return True
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) Then Return True
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            If destinationType Is GetType(String) Then
                If value Is Nothing Then Return "{X:0 Y:0 Z:0 W:0}"

                ' DirectCast throws when value is not a Vector4.
                Return DirectCast(value, Vector4).ToString
            End If

            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            If TypeOf value Is String Then
                Dim t As String = CStr(value)
                ' Braces are stripped and the rest is split on single spaces, so exactly four
                ' label:number tokens are expected. Example: "{X:1 Y:2 Z:3 W:4}" gives (1, 2, 3,
                ' 4).
                t = Replace(t, "{", "")
                t = Replace(t, "}", "")

                Dim v$() = Split(t, " ")
                If v.Length = 4 Then
                    Dim w As Double
                    Dim x As Double
                    Dim y As Double
                    Dim z As Double
                    Try
                        ' Labels are ignored; the text after the first colon is read by position.
                        ' CDbl uses the current culture, so the decimal separator must match it.
                        x = CDbl(Split(v(0), ":")(1))
                        y = CDbl(Split(v(1), ":")(1))
                        z = CDbl(Split(v(2), ":")(1))
                        w = CDbl(Split(v(3), ":")(1))
                        Return New Vector4(x, y, z, w)
                    Catch ex As Exception
                        ' Any parse failure is reported as a format error, so a bad edit is
                        ' rejected and the vector keeps its value.
                        Throw New FormatException("Cannot convert the text to a Vector4.", ex)
                    End Try
                Else
                    ' Extra or doubled spaces change the token count and give the null
                    ' vector.
                    Return VectorNull
                End If
            End If

            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class
#End Region

End Structure
End Namespace
