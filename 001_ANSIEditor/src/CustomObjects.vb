''' <summary>
''' Provides three small data types. rowi holds a value with two RGB colors and tests whether two
''' rows carry the same color pair, in either order, within Bitmap2AnsModule.colortolerance.
''' XCharPattern scores a character code by four quadrant values and measures how far it lies from
''' another pattern. ItemCount tallies an ID and orders instances by that tally.
''' </summary>
Public Class rowi
    Public Property value As Integer = 0
    Public Property c1 As RGB = Nothing
    Public Property c2 As RGB = Nothing
    Public Property prevcomp As eYesNoUnknown = eYesNoUnknown.Unknown
    Public Property prevcompcount As Integer = 1
    Public Sub New()

    End Sub
    Public Sub New(ByVal val As Integer, ByVal color1 As RGB, ByVal color2 As rgb)
        Me.value = val
        Me.c1 = color1
        Me.c2 = color2
    End Sub
    ''' <summary>
    ''' Returns False when either row is Nothing; otherwise the pairs match directly (c1 with c1, c2
    ''' with c2) or crosswise (c1 with c2), so swapped foreground and background still count as
    ''' compatible.
    ''' </summary>
    Public Shared Function isCompatible(ByVal r1 As rowi, ByVal r2 As rowi) As Boolean
        If r1 Is Nothing Or r2 Is Nothing Then Return False
        If (RGB.Similar(r1.c1, r2.c1, Bitmap2AnsModule.colortolerance) And RGB.Similar(r1.c2, r2.c2, Bitmap2AnsModule.colortolerance)) Or (RGB.Similar(r1.c2, r2.c1, Bitmap2AnsModule.colortolerance) And RGB.Similar(r1.c1, r2.c2, Bitmap2AnsModule.colortolerance)) Then
            Return True
        End If
        Return False
    End Function
End Class
Public Class XCharPattern
    Public Property Quad1 As Integer = 0
    Public Property Quad2 As Integer = 0
    Public Property Quad3 As Integer = 0
    Public Property Quad4 As Integer = 0
    Public Property CCode As Byte = 0
    Public Sub New()
    End Sub
    Public Sub New(ByVal c As Byte, ByVal q1 As Integer, ByVal q2 As Integer, ByVal q3 As Integer, ByVal q4 As Integer)
        _CCode = c
        _Quad1 = q1
        _Quad2 = q2
        _Quad3 = q3
        _Quad4 = q4
    End Sub
    ''' <summary>
    ''' Distance is the sum of absolute quadrant differences, where 0 means identical and lower
    ''' means closer, e.g. (10,0,5,5) against (8,2,5,9) gives 2+2+0+4 = 8.
    ''' </summary>
    Public Function Comp(ByVal xp As XCharPattern) As Integer
        Dim tot As Integer = 0
        tot += Math.Abs(_Quad1 - xp.Quad1)
        tot += Math.Abs(_Quad2 - xp.Quad2)
        tot += Math.Abs(_Quad3 - xp.Quad3)
        tot += Math.Abs(_Quad4 - xp.Quad4)
        Return tot
    End Function
End Class
Public Class ItemCount
    Implements IComparer(Of ItemCount), IComparable(Of ItemCount)

    Public Property ID As Integer
    Public Property Count As Integer
    Public Sub New(ByVal ID As Integer)
        _ID = ID
    End Sub
    ''' <summary>
    ''' Both comparisons use Count alone and ignore ID, so sorting with either puts the smallest
    ''' count first and leaves ties in no defined order.
    ''' </summary>
    Public Function Compare(ByVal x As ItemCount, ByVal y As ItemCount) As Integer Implements System.Collections.Generic.IComparer(Of ItemCount).Compare
        Return x.Count.CompareTo(y.Count)
    End Function

    Public Function CompareTo(other As ItemCount) As Integer Implements IComparable(Of ItemCount).CompareTo
        Return _Count.CompareTo(other.Count)
    End Function
End Class
