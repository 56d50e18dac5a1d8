''' <summary>
''' Defines a mutable integer width and height pair that can be edited in the designer and is also
''' used as a value in arithmetic. The Width and Height fields are the only state. X and Y are
''' aliases for them, hidden from browsing and serialization. Arithmetic operators always build a
''' new instance, while SetMin, SetMax and Flip change the current one in place. Equality compares
''' each dimension, but the ordering operators compare areas. The nested converter turns the value
''' into "w,h" text and back, which lets a property grid edit it as text or expand it into Width and
''' Height.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(MySize.MySizeConverter))> Public Class MySize
    Implements IMySize
    Private _Width As Integer = 0
    Private _Height As Integer = 0
    ''' <summary>
    ''' ParenthesizePropertyName shows this property name in parentheses, which sorts Width above
    ''' Height in the property grid.
    ''' </summary>
    <ComponentModel.ParenthesizePropertyName(True), ComponentModel.Browsable(True), ComponentModel.DefaultValue(1), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Always), ComponentModel.NotifyParentProperty(True)>
    Public Property Width As Integer Implements IMySize.Width
        Get
            Return _Width
        End Get
        Set(value As Integer)
            _Width = value
        End Set
    End Property
    <ComponentModel.NotifyParentProperty(True), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), ComponentModel.Browsable(True), ComponentModel.DefaultValue(1)>
    Public Property Height As Integer Implements IMySize.Height
        Get
            Return _Height
        End Get
        Set(value As Integer)
            _Height = value
        End Set
    End Property
    ''' <summary>
    ''' X and Y map onto Width and Height, so point-style access through IMySize reads the same
    ''' fields. They are hidden from serialization so the designer does not persist each dimension
    ''' twice.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property X As Integer Implements IMySize.X
        Get
            Return Width
        End Get
        Set(value As Integer)
            Width = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Y As Integer Implements IMySize.Y
        Get
            Return Height
        End Get
        Set(value As Integer)
            Height = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Area As Integer Implements IMySize.Area
        Get
            Return Width * Height
        End Get
    End Property

    Public Sub New()
        _Width = 0
        _Height = 0
    End Sub
    Public Sub New(w As Integer, h As Integer)
        _Width = w
        _Height = h
    End Sub

    ''' <summary>
    ''' Both copy constructors read Width and Height, and a MySize argument binds to the more
    ''' specific MySize overload.
    ''' </summary>
    Public Sub New(ms As IMySize)
        _Width = ms.Width
        _Height = ms.Height
    End Sub
    Public Sub New(ms As MySize)
        _Width = ms.Width
        _Height = ms.Height
    End Sub
    ''' <summary>
    ''' The point's X becomes Width and its Y becomes Height, matching the Point conversion below.
    ''' </summary>
    Public Sub New(p As Point)
        _Width = p.X
        _Height = p.Y
    End Sub
    Public Sub New(s As Size)
        _Width = s.Width
        _Height = s.Height
    End Sub


    ''' <summary>
    ''' Converting to Point or Size is widening because both dimensions carry over unchanged.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(s As MySize) As Point
        Return New Point(s.Width, s.Height)
    End Operator
    Public Overloads Shared Widening Operator CType(s As MySize) As Size
        Return New Size(New Point(s.Width, s.Height))
    End Operator

    ''' <summary>
    ''' These conversions are declared narrowing, so they need an explicit CType when Option Strict
    ''' is on.
    ''' </summary>
    Public Overloads Shared Narrowing Operator CType(p As Point) As MySize
        Return New MySize(p)
    End Operator
    Public Overloads Shared Narrowing Operator CType(s As Size) As MySize
        Return New MySize(s)
    End Operator

    Public Overloads Shared Operator +(o1 As MySize, o2 As MySize) As MySize
        Return New MySize(o1.Width + o2.Width, o1.Height + o2.Height)
    End Operator
    Public Overloads Shared Operator +(o1 As MySize, o2 As Integer) As MySize
        Return New MySize(o1.Width + o2, o1.Height + o2)
    End Operator
    ''' <summary>
    ''' Unlike the other operators, MySize minus MySize is typed as IMySize, so callers need a cast
    ''' to use members that only MySize has.
    ''' </summary>
    Public Overloads Shared Operator -(o1 As MySize, o2 As MySize) As IMySize
        Return New MySize(o1.Width - o2.Width, o1.Height - o2.Height)
    End Operator
    Public Overloads Shared Operator -(o1 As MySize, o2 As Integer) As MySize
        Return New MySize(o1.Width - o2, o1.Height - o2)
    End Operator
    Public Overloads Shared Operator *(o1 As MySize, o2 As MySize) As MySize
        Return New MySize(o1.Width * o2.Width, o1.Height * o2.Height)
    End Operator
    Public Overloads Shared Operator *(o1 As MySize, o2 As Integer) As MySize
        Return New MySize(o1.Width * o2, o1.Height * o2)
    End Operator
    ''' <summary>
    ''' Integer "/" yields a Double, which is then narrowed to Integer with banker's rounding: 7x5
    ''' divided by 2x2 gives 3.5 and 2.5, which become 4x2. A zero in either divisor dimension
    ''' returns Nothing.
    ''' </summary>
    Public Overloads Shared Operator /(o1 As MySize, o2 As MySize) As MySize
        If o2.Width <> 0 And o2.Height <> 0 Then Return New MySize(o1.Width / o2.Width, o1.Height / o2.Height)
        Return Nothing
    End Operator
    Public Overloads Shared Operator /(o1 As MySize, o2 As Integer) As MySize
        If o2 <> 0 Then Return New MySize(o1.Width / o2, o1.Height / o2)
        Return Nothing
    End Operator

    ''' <summary>
    ''' Two Nothing values are equal, and one Nothing against an instance is unequal. Otherwise both
    ''' dimensions must match, so 2x3 and 3x2 are unequal even though their areas match.
    ''' </summary>
    Public Overloads Shared Operator =(o1 As MySize, o2 As MySize) As Boolean
        If o1 Is Nothing Or o2 Is Nothing Then
            If o1 Is Nothing And o2 Is Nothing Then
                Return True
            Else
                Return False
            End If
        Else
            Return IIf(o1.Width = o2.Width And o1.Height = o2.Height, True, False)
        End If
    End Operator
    Public Overloads Shared Operator <>(o1 As MySize, o2 As MySize) As Boolean
        Return Not o1 = o2
    End Operator
    ''' <summary>
    ''' Compares by area, so 2x3 (area 6) is greater than 1x5 (area 5). If both sides are Nothing
    ''' the result is True, and if only one is Nothing it is False.
    ''' </summary>
    Public Overloads Shared Operator >(o1 As MySize, o2 As MySize) As Boolean
        If o1 Is Nothing Or o2 Is Nothing Then
            If o1 Is Nothing And o2 Is Nothing Then
                Return True
            Else
                Return False
            End If
        Else
            Return IIf(o1.Width * o1.Height > o2.Width * o2.Height, True, False)
        End If
    End Operator
    ''' <summary>
    ''' When both sides are set, the operands are swapped and passed to "&gt;". When either side is
    ''' Nothing, the result is the negation of "&gt;": both Nothing gives False, and one Nothing
    ''' gives True.
    ''' </summary>
    Public Overloads Shared Operator <(o1 As MySize, o2 As MySize) As Boolean
        Return If(o1 Is Nothing Or o2 Is Nothing, Not o1 > o2, o2 > o1)
    End Operator
    ''' <summary>
    ''' True when the dimensions match or the area is larger. For 2x3 against 3x2 the sizes are
    ''' unequal and the areas tie, so the result is False.
    ''' </summary>
    Public Overloads Shared Operator >=(o1 As MySize, o2 As MySize) As Boolean
        If o1 Is Nothing Or o2 Is Nothing Then
            If o1 Is Nothing And o2 Is Nothing Then
                Return True
            Else
                Return False
            End If
        Else
            Return IIf(o1 = o2, True, o1 > o2)
        End If
    End Operator
    ''' <summary>
    ''' Returns the negation of "&gt;=" unless the sizes are equal. For 2x3 against 3x2, "&gt;=" is
    ''' False, so "&lt;=" returns True.
    ''' </summary>
    Public Overloads Shared Operator <=(o1 As MySize, o2 As MySize) As Boolean
        Return IIf(o1 = o2, True, Not o1 >= o2)
    End Operator

    ''' <summary>
    ''' After the null and type checks, this falls back to the "=" operator, so equality means
    ''' matching dimensions.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is MySize Then Return False
        Return CType(obj, MySize) = Me
    End Function
    ''' <summary>
    ''' Produces the same "w,h" text that MySizeConverter parses.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0},{1}", Width, Height)
    End Function
    Public Overloads Sub SetMin(s As Size)
        SetMin(s.Width, s.Height)
    End Sub
    Public Overloads Sub SetMin(s As Point)
        SetMin(s.X, s.Y)
    End Sub
    Public Overloads Sub SetMin(s As IMySize) Implements IMySize.SetMin
        SetMin(s.Width, s.Height)
    End Sub
    ''' <summary>
    ''' Acts as a lower bound by raising each dimension to at least the given value: 5x2 with
    ''' SetMin(3,4) becomes 5x4.
    ''' </summary>
    Public Overloads Sub SetMin(w As Integer, h As Integer)
        If _Width < w Then _Width = w
        If _Height < h Then _Height = h
    End Sub
    Public Overloads Sub SetMax(s As Size)
        SetMax(s.Width, s.Height)
    End Sub
    Public Overloads Sub SetMax(s As Point)
        SetMax(s.X, s.Y)
    End Sub
    Public Overloads Sub SetMax(s As IMySize)
        SetMax(s.Width, s.Height)
    End Sub
    ''' <summary>
    ''' Acts as an upper bound by lowering each dimension to at most the given value: 5x2 with
    ''' SetMax(3,4) becomes 3x2.
    ''' </summary>
    Public Overloads Sub SetMax(w As Integer, h As Integer)
        If _Width > w Then _Width = w
        If _Height > h Then _Height = h
    End Sub
    Public Sub Flip()
        Dim a = _Width
        _Width = _Height
        _Height = a
    End Sub

    ''' <summary>
    ''' Deriving from ExpandableObjectConverter lets the property grid expand the value into its
    ''' browsable Width and Height sub-properties.
    ''' </summary>
    Public Class MySizeConverter
        Inherits ComponentModel.ExpandableObjectConverter

        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            If destinationType Is GetType(String) Then Return True
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, sourceType As System.Type) As Boolean
            If sourceType Is GetType(String) Then Return True
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' Emits "w,h" without spaces or culture formatting.
            If destinationType Is GetType(String) Then Return CInt(DirectCast(value, MySize).Width) & "," & CInt(DirectCast(value, MySize).Height)
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            If TypeOf value Is String Then
                ' Text without a comma is rejected before splitting, so s(1) exists below.
                If InStr(1, value, ",") = 0 Then Throw New System.InvalidCastException
                Dim s(1) As String
                ' Anything after a second comma is ignored, so "3,4,5" parses as 3x4.
                s = Split(value.ToString, ",")
                If IsNumeric(s(0).Trim) AndAlso IsNumeric(s(1).Trim) Then
                    ' Math.Abs turns negatives positive, so "-3, 4" yields 3x4. IsNumeric also
                    ' accepts decimals, which CInt rounds.
                    Return New MySize(Math.Abs(CInt(s(0).Trim)), Math.Abs(CInt(s(1).Trim)))
                Else
                    Throw New System.InvalidCastException
                End If
            End If

            ' Any source other than a string is left to the base converter.
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

    End Class
End Class
