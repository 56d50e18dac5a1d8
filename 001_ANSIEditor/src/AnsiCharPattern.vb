''' <summary>
''' Pairs a character pattern with two colors; two instances count as equal only when both colors
''' pass RGB.Similar within colortolerance and the base patterns compare equal.
''' </summary>
Public Class AnsiCharPattern
    Inherits CharPattern
    Property c1 As RGB
    Property c2 As RGB
    ''' <summary>
    ''' -1 is the default for these color indices and coordinates until something assigns them.
    ''' </summary>
    Property C1idx As Integer = -1
    Property C2Idx As Integer = -1
    Property X As Integer = -1
    Property y As Integer = -1
    Sub New()
        MyBase.New()
        c1 = Nothing
        c2 = Nothing
    End Sub
    Sub New(ByVal color1 As RGB, ByVal color2 As RGB, ByVal v() As Integer)
        MyBase.New(v)
        c1 = color1
        c2 = color2
    End Sub
    Public Shared Operator =(ByVal cp1 As AnsiCharPattern, ByVal cp2 As AnsiCharPattern) As Boolean
        Dim isEqual As Boolean = True
        If (RGB.Similar(cp1.c1, cp2.c1, colortolerance) AndAlso RGB.Similar(cp1.c2, cp2.c2, colortolerance)) Then
            ' The casts make VB use CharPattern's <> operator here rather than recursing into this
            ' class's own operators.
            If DirectCast(cp1, CharPattern) <> DirectCast(cp2, CharPattern) Then
                isEqual = False
            End If
        Else
            isEqual = False
        End If
        Return isEqual
    End Operator
    Public Shared Operator <>(ByVal cp1 As AnsiCharPattern, ByVal cp2 As AnsiCharPattern) As Boolean
        ' Defined as the negation of = so the two operators can never disagree.
        Return Not (cp1 = cp2)
    End Operator
End Class
