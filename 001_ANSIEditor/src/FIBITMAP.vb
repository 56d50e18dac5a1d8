' Wraps a native pointer in a value type whose equality, hashing and ordering all follow the
' pointer value. Zero and a default instance both hold a null pointer, which IsNull detects and
' SetNull restores.
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

<Serializable()> _
Public Structure FIBITMAP
  Implements IComparable
  Implements IComparable(Of FIBITMAP)
  Implements IEquatable(Of FIBITMAP)

  Private data As IntPtr

  ''' <summary>
  ''' This is never assigned, so it keeps the default null pointer.
  ''' </summary>
  Public Shared ReadOnly Zero As FIBITMAP

  Public ReadOnly Property IsNull() As Boolean
    Get
      Return data = IntPtr.Zero
    End Get
  End Property

  Public Sub SetNull()
    data = IntPtr.Zero
  End Sub

  Public Overrides Function ToString() As String
    Return data.ToString()
  End Function

  Public Overrides Function GetHashCode() As Integer
    Return data.GetHashCode()
  End Function

  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    If (TypeOf obj Is FIBITMAP) Then
      If Me = CType(obj, FIBITMAP) Then Return True
    End If

    Return False
  End Function

  Public Overloads Function Equals(ByVal other As FIBITMAP) As Boolean Implements IEquatable(Of FIBITMAP).Equals
    Return Me = other
  End Function

  Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
    ' Nothing sorts before every instance, and any other object that is not a FIBITMAP throws
    ' ArgumentException.
    If obj Is Nothing Then Return 1

    If Not (TypeOf obj Is FIBITMAP) Then
      Throw New ArgumentException("obj")
    End If

    Return Me.CompareTo(CType(obj, FIBITMAP))
  End Function

  Public Function CompareTo(ByVal other As FIBITMAP) As Integer Implements IComparable(Of FIBITMAP).CompareTo
    ' Pointers are compared as signed 64-bit values, so a pointer with the high bit set sorts
    ' below one without it.
    Return CType(data, Int64).CompareTo(CType(other.data, Int64))
  End Function

  Public Shared Operator =(ByVal left As FIBITMAP, ByVal right As FIBITMAP) As Boolean
    Return left.data = right.data
  End Operator

  Public Shared Operator <>(ByVal left As FIBITMAP, ByVal right As FIBITMAP) As Boolean
    Return left.data <> right.data
  End Operator

End Structure
