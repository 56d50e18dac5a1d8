Namespace AlphanumComparator
    ''' <summary>
    ''' Natural order of strings: runs of digits compare by their value, so "file2" comes before
    ''' "file10"; other runs compare as text, ignoring case.
    ''' </summary>
    Public Class AlphanumComparator
        Implements IComparer(Of String), IComparer

        Public Function Compare(x As String, y As String) As Integer Implements IComparer(Of String).Compare
            ' If either string is Nothing, an ordinal case-insensitive comparison is used, which
            ' puts Nothing before any string.
            If x Is Nothing OrElse y Is Nothing Then Return String.Compare(x, y, StringComparison.OrdinalIgnoreCase)
            Dim i As Integer = 0, j As Integer = 0
            Do While i < x.Length AndAlso j < y.Length
                ' Each side takes its longest run of only digits or only non-digits, and both
                ' indexes move past their runs.
                Dim a As String = Chunk(x, i)
                Dim b As String = Chunk(y, j)
                i += a.Length : j += b.Length
                Dim r As Integer
                If Char.IsDigit(a(0)) AndAlso Char.IsDigit(b(0)) Then
                    ' Digit runs drop leading zeros, so the shorter run is the smaller number. "9"
                    ' against "10" compares lengths 1 and 2; "007" and "7" tie.
                    Dim ta As String = a.TrimStart("0"c), tb As String = b.TrimStart("0"c)
                    r = ta.Length.CompareTo(tb.Length)
                    If r = 0 Then r = String.CompareOrdinal(ta, tb)
                Else
                    r = String.Compare(a, b, StringComparison.OrdinalIgnoreCase)
                End If
                If r <> 0 Then Return r
            Loop
            ' When one string runs out, the one with characters left is greater. "file" against
            ' "file2" gives 0 against 1.
            Return (x.Length - i).CompareTo(y.Length - j)
        End Function

        ''' <summary>
        ''' start must lie inside s; the loop in Compare ensures this.
        ''' </summary>
        Private Shared Function Chunk(s As String, start As Integer) As String
            Dim isDigit As Boolean = Char.IsDigit(s(start))
            Dim e As Integer = start
            Do While e < s.Length AndAlso Char.IsDigit(s(e)) = isDigit
                e += 1
            Loop
            Return s.Substring(start, e - start)
        End Function

        Private Function Compare1(x As Object, y As Object) As Integer Implements IComparer.Compare
            Return Compare(CStr(x), CStr(y))
        End Function
    End Class
End Namespace
