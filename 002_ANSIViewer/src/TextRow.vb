''' <summary>
''' Holds one text row as a list of ScreenChar cells, with helpers to size, blank and copy it.
''' LastUsed scans from the end and returns the index of the rightmost cell whose isInit(False) is
''' false, or -1 when there is none. ClearFrom resets cells from a position to the end, and ClearTo
''' resets them from the start through the position inclusive. Clone builds new cells from each
''' cell's character, colors, blink and reversed values.
''' </summary>
Public Class TextRow
Inherits List(Of ScreenChar)

    Public Function LastUsed() As Integer
        Dim ret As Integer = -1
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Not Me.Item(i).isInit(False) Then
                ret = i
                Exit For
            End If
        Next
        Return ret
    End Function

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ByVal Size As Integer)
        Me.New()
        If Size > 0 Then
            For i As Integer = 0 To Size - 1
                Me.Add(New ScreenChar)
            Next
        End If
    End Sub

    Public Sub Reset()
        For i As Integer = 0 To Me.Count - 1
            Me.Item(i).Reset()
        Next
    End Sub

    Public Sub ClearFrom(ByVal pos As Integer)
        For i As Integer = pos To Me.Count - 1
            Me.Item(i).Reset()
        Next
    End Sub

    Public Sub ClearTo(ByVal pos As Integer)
        For i As Integer = 0 To pos
            Me.Item(i).Reset()
        Next
    End Sub

    Public Sub AddChars(ByVal Num As Integer)
        For i As Integer = 1 To Num
            Me.Add(New ScreenChar)
        Next
    End Sub

    Public Function Clone() As TextRow
        Dim ret As New TextRow
        For i As Integer = 0 To Me.Count - 1
            ret.Add(New ScreenChar(Me.Item(i).DosChar, Me.Item(i).ForeColor, Me.Item(i).BackColor, Me.Item(i).Blink, Me.Item(i).Reversed))
        Next
        Return ret
    End Function
End Class
