' Holds four integer corner radii with a flag that records whether all four are equal, and exposes
' them as designer properties for a property grid. Each corner setter writes its field and then
' calls Validate to recompute the flag. The getters and ToString read that flag to collapse a
' uniform radius into a single value. The nested type converter turns the same text back into a
' Radius: one number for a uniform radius, or four comma-separated numbers in TopRight, TopLeft,
' BottomLeft, BottomRight order. The constructor, the operators and ToString all use that same
' order.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization

Namespace Math
<Serializable(), TypeConverter(GetType(Radius.RadiusTypeConverter))> _
Public Structure Radius

	''' <summary>
	''' Sets every corner to the same value and marks the radius uniform, so All then reads back
	''' that value.
	''' </summary>
	Public Sub New(ByVal all As Integer)
		Me._all = True
		Me._BottomRight = all
		Me._BottomLeft = Me._BottomRight
		Me._TopRight = Me._BottomLeft
		Me._TopLeft = Me._TopRight
	End Sub

	''' <summary>
	''' Parameters start with TopRight, not TopLeft. The flag is true only when all four values
	''' match: (5,5,5,5) is uniform and (5,5,5,4) is not.
	''' </summary>
	Public Sub New(ByVal TopRight As Integer, ByVal TopLeft As Integer, ByVal BottomLeft As Integer, ByVal BottomRight As Integer)
		Me._TopLeft = TopLeft
		Me._TopRight = TopRight
		Me._BottomLeft = BottomLeft
		Me._BottomRight = BottomRight
		Me._all = CBool(If(Me._TopLeft = Me._TopRight AndAlso Me._TopLeft = Me._BottomLeft AndAlso Me._TopLeft = Me._BottomRight, 1, 0))
	End Sub


	<DefaultValue(0), NotifyParentProperty(True), RefreshProperties(RefreshProperties.All), Browsable(True), EditorBrowsable(EditorBrowsableState.Always)> _
	Public Property All() As Integer
		Get
			' A non-uniform radius reports -1, which the setter treats as a no-op, so writing back
			' what the grid read leaves the corners unchanged.
			If Not Me._all Then
				Return -1
			End If
			Return Me._TopLeft
		End Get
		Set(ByVal value As Integer)
			' Skips the write when the radius is already uniform at this value, and -1 never
			' spreads to the corners. Validate runs in every case, so the flag matches the
			' corners.
			If Not Me._all OrElse Me._TopLeft <> value Then
				If value <> -1 Then
					Me._all = True
					Me._BottomRight = value
					Me._BottomLeft = Me._BottomRight
					Me._TopRight = Me._BottomLeft
					Me._TopLeft = Me._TopRight
				End If
			End If
			Me.Validate()
		End Set
	End Property

	<DefaultValue(0), Browsable(True), NotifyParentProperty(True), EditorBrowsable(EditorBrowsableState.Always), RefreshProperties(RefreshProperties.All)> _
	Public Property BottomRight() As Integer
		Get
			' While the radius is uniform, all corners equal _TopLeft, so returning it gives the
			' same value as this corner's own field.
			If Me._all Then
				Return Me._TopLeft
			End If
			Return Me._BottomRight
		End Get
		Set(ByVal value As Integer)
			If Me._BottomRight <> value Then
				Me._BottomRight = value
				Me.Validate()
			End If
		End Set
	End Property

	<DefaultValue(0), Browsable(True), NotifyParentProperty(True), EditorBrowsable(EditorBrowsableState.Always), RefreshProperties(RefreshProperties.All)> _
	Public Property TopRight() As Integer
		Get
			If Me._all Then
				Return Me._TopLeft
			End If
			Return Me._TopRight
		End Get
		Set(ByVal value As Integer)
			If Me._TopRight <> value Then
				Me._TopRight = value
				Me.Validate()
			End If
		End Set
	End Property

	<DefaultValue(0), Browsable(True), NotifyParentProperty(True), EditorBrowsable(EditorBrowsableState.Always), RefreshProperties(RefreshProperties.All)> _
	Public Property BottomLeft() As Integer
		Get
			If Me._all Then
				Return Me._TopLeft
			End If
			Return Me._BottomLeft
		End Get
		Set(ByVal value As Integer)
			If Me._BottomLeft <> value Then
				Me._BottomLeft = value
				Me.Validate()
			End If
		End Set
	End Property

	<DefaultValue(0), Browsable(True), NotifyParentProperty(True), EditorBrowsable(EditorBrowsableState.Always), RefreshProperties(RefreshProperties.All)> _
	Public Property TopLeft() As Integer
		Get
			Return Me._TopLeft
		End Get
		Set(ByVal value As Integer)
			If Me._TopLeft <> value Then
				Me._TopLeft = value
				Me.Validate()
			End If
		End Set
	End Property

	<EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Horizontal() As Integer
		Get
			' Sums the two corners that Scale multiplies by dx: TopRight 4 and BottomLeft 6 give
			' 10.
			Return (Me.TopRight + Me.BottomLeft)
		End Get
	End Property

	<EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Vertical() As Integer
		Get
			' Pairs TopLeft with BottomRight, the two corners that Scale multiplies by dy.
			Return (Me.TopLeft + Me.BottomRight)
		End Get
	End Property

	<EditorBrowsable(EditorBrowsableState.Never), Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property Size() As Size
		Get
			Return New Size(Me.Horizontal, Me.Vertical)
		End Get
	End Property

	''' <summary>
	''' Recomputes the uniform flag from the four fields. Call it after any direct field write, as
	''' Scale does, or All and the corner getters report an outdated state.
	''' </summary>
	Private Sub Validate()
		Me._all = CBool(If(Me._TopRight = Me._TopLeft AndAlso Me._TopRight = Me._BottomRight AndAlso Me._TopRight = Me._BottomLeft, 1, 0))
	End Sub


	Public Shared Function Add(ByVal p1 As Radius, ByVal p2 As Radius) As Radius
		Return p1 + p2
	End Function

	Public Shared Function Subtract(ByVal p1 As Radius, ByVal p2 As Radius) As Radius
		Return p1 - p2
	End Function

	Public Overrides Function Equals(ByVal other As Object) As Boolean
		' Delegates to the = operator, which compares the four corner properties.
		If TypeOf other Is Radius Then
			Return CType(other, Radius) = Me
		End If
		Return False
	End Function

	Public Shared Operator +(ByVal p1 As Radius, ByVal p2 As Radius) As Radius
		Return New Radius(p1.TopRight + p2.TopRight, p1.TopLeft + p2.TopLeft, p1.BottomLeft + p2.BottomLeft, p1.BottomRight + p2.BottomRight)
	End Operator

	Public Shared Operator -(ByVal p1 As Radius, ByVal p2 As Radius) As Radius
		Return New Radius(p1.TopRight - p2.TopRight, p1.TopLeft - p2.TopLeft, p1.BottomLeft - p2.BottomLeft, p1.BottomRight - p2.BottomRight)
	End Operator

	Public Shared Operator =(ByVal p1 As Radius, ByVal p2 As Radius) As Boolean
		If p1.TopRight <> p2.TopRight OrElse p1.TopLeft <> p2.TopLeft OrElse p1.BottomLeft <> p2.BottomLeft OrElse p1.BottomRight <> p2.BottomRight Then
			Return False
		End If
		Return True
	End Operator

	Public Shared Operator <>(ByVal p1 As Radius, ByVal p2 As Radius) As Boolean
		Return Not p1 = p2
	End Operator
	Public Overrides Function GetHashCode() As Integer
		' Each corner is rotated by a different multiple of 8 bits before the XOR, so the same
		' value in two corners does not simply cancel out.
		Return Me.TopRight Xor Radius.RotateLeft(Me.TopLeft, 8) Xor Radius.RotateLeft(Me.BottomLeft, 16) Xor Radius.RotateLeft(Me.BottomRight, 24)
	End Function

	Public Overrides Function ToString() As String
		' A uniform radius prints as one number, such as "5". Otherwise it prints four numbers,
		' such as "1,2,3,4", which the converter parses back in the same corner order.
		If Not Me._all Then
			Return String.Concat(New String() {Me.TopRight.ToString(CultureInfo.CurrentCulture), ",", Me.TopLeft.ToString(CultureInfo.CurrentCulture), ",", Me.BottomLeft.ToString(CultureInfo.CurrentCulture), ",", Me.BottomRight.ToString(CultureInfo.CurrentCulture)})
		End If
		Return Me.TopLeft.ToString(CultureInfo.CurrentCulture)
	End Function

	Public Shared Function RotateLeft(ByVal value As Integer, ByVal nBits As Integer) As Integer
		' With nBits 0 the right-shift count becomes 32, which VB masks to 0 for Integer, so the
		' result is value Or value, which is value unchanged.
		nBits = (nBits Mod 32)
		Return ((value << (nBits Mod 32)) Or (value >> (32 - (nBits Mod 32))))
	End Function

	Private Sub ResetAll()
		' Reset methods follow the ComponentModel naming pattern, which the property grid finds by
		' reflection to restore a property to 0. Going through the setters keeps the flag in step.
		Me.All = 0
	End Sub

	Private Sub ResetBottomRight()
		Me.BottomRight = 0
	End Sub

	Private Sub ResetTopRight()
		Me.TopRight = 0
	End Sub

	Private Sub ResetBottomLeft()
		Me.BottomLeft = 0
	End Sub

	Private Sub ResetTopLeft()
		Me.TopLeft = 0
	End Sub

	Friend Sub Scale(ByVal dx As Single, ByVal dy As Single)
		' TopLeft and BottomRight scale by dy, and TopRight and BottomLeft scale by dx, matching
		' the Vertical and Horizontal pairs. Fix truncates toward zero, so 5 * 0.5 = 2.5 becomes
		' 2. The fields are written directly, so Validate is called explicitly afterwards.
		Me._TopLeft = CInt(Fix(Me._TopLeft * dy))
		Me._TopRight = CInt(Fix(Me._TopRight * dx))
		Me._BottomLeft = CInt(Fix(Me._BottomLeft * dx))
		Me._BottomRight = CInt(Fix(Me._BottomRight * dy))
		Me.Validate()
	End Sub

	Friend Function ShouldSerializeAll() As Boolean
		' By the ShouldSerialize naming pattern, the designer persists All only while the corners
		' are uniform.
		Return Me._all
	End Function

	<Conditional("DEBUG")> _
	Private Sub Debug_SanityCheck()
		If Not Me._all Then
			Return
		End If
	End Sub


	''' <summary>
	''' Empty is the default structure, with every corner 0 and the uniform flag False, so its All
	''' reads -1 and ToString gives "0,0,0,0".
	''' </summary>
	Public Shared ReadOnly Empty As Radius
	''' <summary>
	''' True when all four corner fields hold the same value; Validate and the constructors keep it
	''' current.
	''' </summary>
	Private _all As Boolean
	Private _BottomLeft As Integer
	Private _BottomRight As Integer
	Private _TopLeft As Integer
	Private _TopRight As Integer

	Public Class RadiusTypeConverter
		Inherits ExpandableObjectConverter

		Public Sub New()
		End Sub

		Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
			' Only string conversion is added here. Other types fall back to the
			' ExpandableObjectConverter base, which also lets the grid expand the corner
			' properties.
			If destinationType Is GetType(String) Then
				Return True
			End If
			Return MyBase.CanConvertTo(context, destinationType)
		End Function

		Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
			If sourceType Is GetType(String) Then
				Return True
			End If
			Return MyBase.CanConvertFrom(context, sourceType)
		End Function

		Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
			If destinationType Is GetType(String) Then
				' Uses Radius.ToString, so the text is one number or four depending on whether the
				' corners are uniform.
				Return CType(value, Radius).ToString
			End If
			Return MyBase.ConvertTo(context, culture, value, destinationType)
		End Function

		Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
			If TypeOf value Is String Then
				' Rejects a single non-numeric token early; text that contains commas goes on to
				' the count check.
				If InStr(1, CStr(value), ",", CompareMethod.Binary) = 0 AndAlso Not IsNumeric(value) Then
					Throw New InvalidCastException
				End If
				Dim parts As String() = Split(CStr(value), ",", -1, CompareMethod.Binary)
				' Four parts map in TopRight, TopLeft, BottomLeft, BottomRight order, so "1, 2, 3,
				' 4" sets TopRight to 1 and BottomRight to 4. Each part is checked as numeric
				' after trimming before CInt converts it.
				If parts.Length = 4 Then
					If Not IsNumeric(parts(0).Trim) OrElse Not IsNumeric(parts(1).Trim) OrElse Not IsNumeric(parts(2).Trim) OrElse Not IsNumeric(parts(3).Trim) Then
						Throw New InvalidCastException
					End If
					Dim parsed As Radius = New Radius
					parsed.TopRight = CInt(parts(0))
					parsed.TopLeft = CInt(parts(1))
					parsed.BottomLeft = CInt(parts(2))
					parsed.BottomRight = CInt(parts(3))
					Return parsed
				End If
				' Any count other than four or one, such as "1,2", is rejected.
				If parts.Length <> 1 Then
					Throw New InvalidCastException
				End If
				If Not IsNumeric(parts(0).Trim) Then
					Throw New InvalidCastException
				End If
				Dim parsedAll As Radius = New Radius
				' A single number sets every corner through All, so "7" gives a uniform radius of
				' 7.
				parsedAll.All = CInt(parts(0))
				Return parsedAll
			End If
			Return MyBase.ConvertFrom(context, culture, value)
		End Function
	End Class
End Structure
End Namespace
