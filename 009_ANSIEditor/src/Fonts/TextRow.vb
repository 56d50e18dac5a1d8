' Holds one row of screen cells as a list of ScreenChar objects, with helpers to find the last
' used cell, reset all or part of the row, extend it, and copy it cell by cell.
Namespace Fonts

    Public Class TextRow
        Inherits List(Of ScreenChar)

        ''' <summary>
        ''' Scans from the end for the first cell whose isInit(False) is false, returning -1 for an
        ''' empty row or when every cell passes.
        ''' </summary>
        Public Function LastUsed() As Integer
            Dim iLast As Integer = -1
            For i As Integer = Count - 1 To 0 Step -1
                If Not Me(i).isInit(False) Then
                    iLast = i
                    Exit For
                End If
            Next
            Return iLast
        End Function

        Sub New()
        End Sub

        Sub New(ByVal Size As Integer)
            Me.New()
            If Size > 0 Then
                For i As Integer = 0 To Size - 1
                    Add(New ScreenChar)
                Next
            End If
        End Sub

        Public Sub Reset()
            For i As Integer = 0 To Count - 1
                Me(i).Reset()
            Next
        End Sub

        Public Sub ClearFrom(ByVal pos As Integer)
            If pos >= Count Then Exit Sub
            For i As Integer = pos To Count - 1
                Me(i).Reset()
            Next
        End Sub

        Public Sub ClearTo(ByVal pos As Integer)
            ' Resets cells 0 through pos inclusive and stops at the end of the row, so pos 10 on a
            ' 5-cell row resets cells 0 to 4.
            For i As Integer = 0 To pos
                If i = Count Then Exit For
                Me(i).Reset()
            Next
        End Sub

        Public Sub AddChars(ByVal Num As Integer)
            For i As Integer = 1 To Num
                Add(New ScreenChar)
            Next
        End Sub

        ''' <summary>
        ''' Builds new ScreenChar objects from each cell's fields, so the copy and this row never
        ''' hold the same cell objects.
        ''' </summary>
        Public Function Clone() As TextRow
            Dim oRow As New TextRow
            For i As Integer = 0 To Count - 1
                oRow.Add(New ScreenChar(Me(i).DosChar, CByte(Me(i).ForeColor(False)), CByte(Me(i).BackColor), Me(i).Blink, Me(i).Reversed))
            Next
            Return oRow
        End Function
    End Class

End Namespace
