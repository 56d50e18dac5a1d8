''' <summary>
''' The dot pattern of a character cell (the values given to New); AnsiCharPattern adds the two
''' colours. Two patterns are equal when they hold the same values.
''' </summary>
Public Class CharPattern
    Public Property Values As Integer() = {}

    Sub New()
    End Sub

    Sub New(ByVal v() As Integer)
        Values = v
    End Sub

    Public Shared Operator =(ByVal cp1 As CharPattern, ByVal cp2 As CharPattern) As Boolean
        Return cp1.Values.SequenceEqual(cp2.Values)
    End Operator

    Public Shared Operator <>(ByVal cp1 As CharPattern, ByVal cp2 As CharPattern) As Boolean
        Return Not (cp1 = cp2)
    End Operator
End Class
