' Holds an integer width and height pair for designers, with arithmetic, comparison and
' conversions to and from System.Drawing Point and Size. The nested converter writes a Dimension
' as the text "Width,Height" and parses that text back, and property grids reach it through the
' TypeConverter attribute. X and Y read and write Width and Height, and Area multiplies them.
' Equality compares both sides while the ordering operators compare only Area. The Point, Size and
' IDimension overloads of SetMin and SetMax pass their two values to the two-integer versions,
' which clamp the fields in place.
Option Explicit On
Option Strict On
Namespace Math
''' <summary>
''' Implementation of Dimension to approximate MS Dimension
''' </summary>
<System.ComponentModel.TypeConverterAttribute(GetType(Dimension.DimensionConverter))> _
<System.Serializable()> _
Public Class Dimension
    Implements IDimension

    ''' <summary>
    ''' Adds String as both a conversion target and a conversion source on top of the expandable
    ''' behaviour of the base converter; every other type is handed to the base class.
    ''' </summary>
    Public Class DimensionConverter
        Inherits System.ComponentModel.ExpandableObjectConverter
        ''' <summary>
        ''' CanConvertTo to allow convertion to String
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            If destinationType Is GetType(System.String) Then
                Return True
            End If
            Return MyBase.CanConvertTo(context, destinationType)
        End Function

        ''' <summary>
        ''' CanConvertFrom to allow convert from String to Dimension
        ''' </summary>
        ''' <returns>Boolean</returns>
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
            If sourceType Is GetType(System.String) Then
                Return True
            End If
            Return MyBase.CanConvertFrom(context, sourceType)
        End Function
        ''' <summary>
        ''' ConvertTo
        ''' </summary>
        ''' <returns>Object</returns>
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If destinationType Is GetType(System.String) Then
                ' Writes Width, then Height, separated by one comma with no space, the same form
                ' ConvertFrom reads and ToString returns: width 40 and height 25 give "40,25".
                Return String.Format("{0},{1}", CType(value, Dimension).Width, CType(value, Dimension).Height)
            End If
            Return MyBase.ConvertTo(context, culture, value, destinationType)
        End Function


        ''' <summary>
        ''' ConvertFrom Standard dimension format to dimension
        ''' </summary>
        ''' <returns>Object</returns>
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                                              ByVal culture As System.Globalization.CultureInfo, _
                                              ByVal value As Object) As Object
            If TypeOf value Is String Then
                ' InStr returns 0 when there is no comma; such text cannot supply two parts, so it
                ' is rejected before Split runs.
                If InStr(1, CStr(value), ",") = 0 Then
                    Throw New System.InvalidCastException()
                End If
                ' Only the first two parts are used, so "3,4,5" is read as 3 by 4.
                Dim cods As String() = Split(value.ToString(), ",")
                If IsNumeric(cods(0).Trim) AndAlso IsNumeric(cods(1).Trim) Then
                    ' Abs turns negative numbers positive, so "-12, 7" becomes width 12 and height
                    ' 7; each part is trimmed before the check and the conversion.
                    Return New Dimension(System.Math.Abs(CInt(cods(0).Trim)), System.Math.Abs(CInt(cods(1).Trim)))
                Else
                    ' A non-numeric part fails with the same exception as a missing comma.
                    Throw New System.InvalidCastException()
                End If
            Else
                Return MyBase.ConvertFrom(context, culture, value)
            End If
        End Function
    End Class

#Region "Priavate Variables"
    ''' <summary>
    ''' Private Variable representing Point X
    ''' </summary>
    Private _Width As Integer = 0

    ''' <summary>
    ''' Private Variable representing Point Y
    ''' </summary>
    Private _Height As Integer = 0
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Point Width
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(0)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Property Width As Integer Implements IDimension.Width
        Get
            Return _Width
        End Get
        Set(ByVal value As Integer)
            _Width = value
        End Set
    End Property
    ''' <summary>
    ''' Point Heigth
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.DefaultValue(0)> _
    <System.ComponentModel.NotifyParentProperty(True)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
   Public Property Height As Integer Implements IDimension.Height
        Get
            Return _Height
        End Get
        Set(ByVal value As Integer)
            _Height = value
        End Set
    End Property
    ''' <summary>
    ''' Compatibility
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
   Public Property X As Integer Implements IDimension.X
        Get
            Return Width
        End Get
        Set(ByVal value As Integer)
            Width = value
        End Set
    End Property
    ''' <summary>
    ''' Compatibility
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
     <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
       Public Property Y As Integer Implements IDimension.Y
        Get
            Return Height
        End Get
        Set(ByVal value As Integer)
            Height = value
        End Set
    End Property
    ''' <summary>
    ''' 2 D area
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property Area As Integer Implements IDimension.Area
        Get
            ' Computed on each read, so it always follows the current sides; 4 by 5 gives 20. The
            ' ordering operators compare this product.
            Return Width * Height
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal w As Integer, ByVal h As Integer)
        Me._Width = w
        Me._Height = h
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal ms As IDimension)
        ' Copies both sides from any IDimension. The Point constructor below maps X to Width and Y
        ' to Height, and the Size constructor maps Width and Height across.
        Me._Width = ms.Width
        Me._Height = ms.Height
    End Sub
    ''' <summary>
    ''' Copy Constructor
    ''' </summary>
    Public Sub New(ByVal ms As Dimension)
        Me._Width = ms.Width
        Me._Height = ms.Height
    End Sub
    ''' <summary>
    ''' Constructor from a Point
    ''' </summary>
    Public Sub New(ByVal p As System.Drawing.Point)
        Me._Width = p.X
        Me._Height = p.Y
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal s As System.Drawing.Size)
        Me._Width = s.Width
        Me._Height = s.Height
    End Sub


#Region "Operators"

    Public Shared Widening Operator CType(ByVal s As Dimension) As System.Drawing.Point
        Return New System.Drawing.Point(s.Width, s.Height)
    End Operator
    Public Shared Widening Operator CType(ByVal s As Dimension) As System.Drawing.Size
        ' Goes through the Point conversion above, so Width and Height reach the Size through its
        ' Point constructor.
        Return New Size(CType(s, Point))
    End Operator

    ''' <summary>
    ''' These are narrowing, so converting a Point or Size into a Dimension needs an explicit CType;
    ''' the opposite conversions are widening and happen implicitly.
    ''' </summary>
    Public Shared Narrowing Operator CType(ByVal p As System.Drawing.Point) As Dimension
        Return New Dimension(p)
    End Operator
    Public Shared Narrowing Operator CType(ByVal s As System.Drawing.Size) As Dimension
        Return New Dimension(s)
    End Operator

    Public Shared Operator +(ByVal o1 As Dimension, ByVal o2 As Dimension) As Dimension
        Return New Dimension(o1.Width + o2.Width, o1.Height + o2.Height)
    End Operator
    Public Shared Operator +(ByVal o1 As Dimension, ByVal o2 As Integer) As Dimension
        ' Adding an Integer shifts both sides by the same amount: (4,6) + 2 gives (6,8).
        Return New Dimension(o1.Width + o2, o1.Height + o2)
    End Operator


    ''' <summary>
    ''' Returns IDimension rather than Dimension, so a caller that needs a Dimension must cast. Each
    ''' side is subtracted on its own and can go negative.
    ''' </summary>
    Public Shared Operator -(ByVal o1 As Dimension, ByVal o2 As Dimension) As IDimension
        Return New Dimension(o1.Width - o2.Width, o1.Height - o2.Height)
    End Operator
    Public Shared Operator -(ByVal o1 As Dimension, ByVal o2 As Integer) As Dimension
        Return New Dimension(o1.Width - o2, o1.Height - o2)
    End Operator

    ''' <summary>
    ''' Multiplies side by side rather than forming an area: (2,3) * (4,5) gives (8,15).
    ''' </summary>
    Public Shared Operator *(ByVal o1 As Dimension, ByVal o2 As Dimension) As Dimension
        Return New Dimension(o1.Width * o2.Width, o1.Height * o2.Height)
    End Operator
    Public Shared Operator *(ByVal o1 As Dimension, ByVal o2 As Integer) As Dimension
        Return New Dimension(o1.Width * o2, o1.Height * o2)
    End Operator

    Public Shared Operator /(ByVal o1 As Dimension, ByVal o2 As Dimension) As Dimension
        ' Both sides of the divisor must be non-zero; otherwise the operator returns Nothing
        ' instead of raising an error.
        If (Not o2.Width = 0) And (Not o2.Height = 0) Then
            ' The division is done in floating point and CInt then rounds a half to the even
            ' number, so a width of 7 divided by 2 gives 4 but 5 divided by 2 gives 2.
            Return New Dimension(CInt(o1.Width / o2.Width), CInt(o1.Height / o2.Height))
        End If
        Return Nothing
    End Operator
    Public Shared Operator /(ByVal o1 As Dimension, ByVal o2 As Integer) As Dimension
        ' A zero divisor gives Nothing, as above. The rounding is the same: (9,10) / 4 gives
        ' (2,2), since 2.25 rounds to 2 and 2.5 rounds to the even 2.
        If o2 <> 0 Then
            Return New Dimension(CInt(o1.Width / o2), CInt(o1.Height / o2))
        End If
        Return Nothing
    End Operator

    Public Shared Operator =(ByVal o1 As Dimension, ByVal o2 As Dimension) As Boolean
        ' Two Nothing references are equal, and Nothing against an instance is unequal, so a
        ' missing operand is never dereferenced.
        If (o1 Is Nothing) Or (o2 Is Nothing) Then
            If (o1 Is Nothing) And (o2 Is Nothing) Then Return True
            Return False
        End If
        ' Both sides must match: (2,6) and (6,2) have the same area but are not equal.
        Return CBool(IIf((o1.Width = o2.Width) And (o1.Height = o2.Height), True, False))
    End Operator

    Public Shared Operator <>(ByVal o1 As Dimension, ByVal o2 As Dimension) As Boolean
        Return Not (o1 = o2)
    End Operator

    Public Shared Operator >(ByVal o1 As Dimension, ByVal o2 As Dimension) As Boolean
        ' With Nothing operands, > reports True when both are Nothing and False when only one is.
        If (o1 Is Nothing) Or (o2 Is Nothing) Then
            If (o1 Is Nothing) And (o2 Is Nothing) Then Return True
            Return False
        End If
        ' Ordering looks only at area: (3,3) > (2,4) because 9 > 8.
        Return CBool(IIf((o1.Width * o1.Height > o2.Width * o2.Height), True, False))
    End Operator
    Public Shared Operator <(ByVal o1 As Dimension, ByVal o2 As Dimension) As Boolean
        ' If either operand is Nothing the result is the negation of >, so two Nothing operands
        ' give False and exactly one gives True.
        If (o1 Is Nothing) Or (o2 Is Nothing) Then Return Not (o1 > o2)
        Return CBool(IIf((o1.Width * o1.Height < o2.Width * o2.Height), True, False))
    End Operator

    Public Shared Operator >=(ByVal o1 As Dimension, ByVal o2 As Dimension) As Boolean
        If (o1 Is Nothing) Or (o2 Is Nothing) Then
            If (o1 Is Nothing) And (o2 Is Nothing) Then Return True
            Return False
        End If
        ' Equal sides give True at once; otherwise the area test decides. (2,6) >= (6,2) is
        ' therefore False, because the two are neither equal nor larger.
        Return CBool(IIf(o1 = o2, True, o1 > o2))
    End Operator
    Public Shared Operator <=(ByVal o1 As Dimension, ByVal o2 As Dimension) As Boolean
        ' Defined as = or not >=, so for unequal values of the same area, such as (2,6) and (6,2),
        ' <= is True while >= is False. IIf evaluates both branches, so >= is always computed.
        Return CBool(IIf(o1 = o2, True, Not (o1 >= o2)))
    End Operator


#End Region

    ''' <summary>
    ''' Override Object Equeals
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf (obj) Is Dimension Then Return False
        ' Delegates to the = operator, so two Dimension objects are Equals exactly when both sides
        ' match.
        Return CType(obj, Dimension) = Me
    End Function

    Public Sub SetMin(ByVal s As System.Drawing.Size) Implements IDimension.SetMin
        SetMin(s.Width, s.Height)
    End Sub
    Public Sub SetMin(ByVal s As System.Drawing.Point) Implements IDimension.SetMin
        SetMin(s.X, s.Y)
    End Sub
    Public Sub SetMin(ByVal s As IDimension) Implements IDimension.SetMin
        SetMin(s.Width, s.Height)
    End Sub
    Public Sub SetMin(ByVal w As Integer, ByVal h As Integer) Implements IDimension.SetMin
        ' Raises each side to at least the given value and never lowers it: (5,10) after
        ' SetMin(8,3) is (8,10).
        If _Width < w Then _Width = w
        If _Height < h Then _Height = h
    End Sub
    Public Sub SetMax(ByVal s As System.Drawing.Size) Implements IDimension.SetMax
        SetMax(s.Width, s.Height)
    End Sub
    Public Sub SetMax(ByVal s As System.Drawing.Point) Implements IDimension.SetMax
        SetMax(s.X, s.Y)
    End Sub
    Public Sub SetMax(ByVal s As IDimension) Implements IDimension.SetMax
        SetMax(s.Width, s.Height)
    End Sub

    Public Sub SetMax(ByVal w As Integer, ByVal h As Integer) Implements IDimension.SetMax
        ' Caps each side at the given value and never raises it: (5,10) after SetMax(8,3) is
        ' (5,3).
        If _Width > w Then _Width = w
        If _Height > h Then _Height = h
    End Sub

    ''' <summary>
    ''' Flip the Dimension
    ''' </summary>
    Public Sub Flip() Implements IDimension.Flip
        ' Swaps the two sides through a temporary, so (4,9) becomes (9,4) and the area is
        ' unchanged.
        Dim _t As Integer = Me._Width
        Me._Width = Me._Height
        Me._Height = _t
    End Sub
    ''' <summary>
    ''' ToString()
    ''' </summary>
    ''' <returns>Point X,Y</returns>
    Public Overrides Function ToString() As String
        ' Uses the same comma form that the converter writes and ConvertFrom parses.
        Return String.Format("{0},{1}", Width, Height)
    End Function



End Class
End Namespace
