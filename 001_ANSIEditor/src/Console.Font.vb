' Works out how far a new glyph can be pulled left into the glyph before it, by comparing their
' per-row edge values. Both overloads do the same work. One reads slices of `CHAR_SMUSH` arrays
' given by offset and length; the other reads whole `SmushPoint` arrays. For each row, the
' previous glyph's far value and the new glyph's near value are combined with the letter spacing
' `lspc`, where -1 marks a row with no content. The smallest row result wins.
Imports ANSI_Editor.Fonts
Imports ANSI_Editor.Fonts.ATEFont

Partial Public Class AnsiCanvas
#Region "Font"

    Public Function CalcXSmush(ByVal phSmush() As CHAR_SMUSH, ByVal phOffset As Integer, ByVal phLen As Integer, ByVal chSmush() As CHAR_SMUSH, ByVal chOffset As Integer, ByVal chLen As Integer, ByVal lspc As Integer) As Integer
        Dim mx As Integer = Math.Max(phLen, chLen)
        Dim ovr As Integer
        Dim retVal As Integer = 99

        For i As Integer = 0 To mx - 1
            ovr = 0
            ' Rows present in only one glyph are still scored using that glyph's own value. Rows
            ' that are empty there score 0, which caps the result at 0.
            If i < phLen And i < chLen Then
                If phSmush(phOffset + i).FAR = -1 Then
                    If chSmush(chOffset + i).NEAR <> -1 Then
                        ovr = chSmush(chOffset + i).NEAR - (0 - lspc)
                    End If
                Else
                    If chSmush(chOffset + i).NEAR = -1 Then
                        ovr = phSmush(phOffset + i).FAR - lspc
                    Else
                        ' Worked example: far 2, `lspc` 1 and near 3 give an overlap of 2 - 1 + 3
                        ' = 4 for this row.
                        ovr = phSmush(phOffset + i).FAR - lspc + chSmush(chOffset + i).NEAR
                    End If
                End If
            ElseIf i < phLen Then
                If phSmush(phOffset + i).FAR <> -1 Then ovr = (phSmush(phOffset + i).FAR - lspc)
            ElseIf i < chLen Then
                If chSmush(chOffset + i).NEAR <> -1 Then ovr = (chSmush(chOffset + i).NEAR - lspc)
            End If


            ' A running minimum starts at 99, so with no rows at all (both lengths 0) the result
            ' is 99.
            If ovr < retVal Then retVal = ovr
        Next i

        Return retVal
    End Function

    Public Function CalcXSmush(ByVal phSmush() As SmushPoint, ByVal chSmush() As SmushPoint, ByVal lspc As Integer) As Integer
        ' If either array is Nothing, no smushing is computed and 0 is returned.
        If Not phSmush Is Nothing And Not chSmush Is Nothing Then
            Dim mx As Integer = Math.Max(phSmush.Length, chSmush.Length)
            Dim ovr As Integer
            Dim retVal As Integer = 99

            For i As Integer = 0 To mx - 1
                ovr = 0
                If i < phSmush.Length And i < chSmush.Length Then
                    If phSmush(i).far = -1 Then
                        If chSmush(i).near <> -1 Then
                            ovr = chSmush(i).near - (0 - lspc)
                        End If
                    Else
                        If chSmush(i).near = -1 Then
                            ovr = phSmush(i).far - lspc
                        Else
                            ovr = phSmush(i).far - lspc + chSmush(i).near
                        End If
                    End If
                ElseIf i < phSmush.Length Then
                    If phSmush(i).far <> -1 Then ovr = (phSmush(i).far - lspc)
                ElseIf i < chSmush.Length Then
                    If chSmush(i).near <> -1 Then ovr = (chSmush(i).near - lspc)
                End If


                ' The minimum over all rows means the tightest row limits how far the glyph may
                ' move.
                If ovr < retVal Then retVal = ovr
            Next i

            Return retVal
        Else
            Return 0
        End If
    End Function

#End Region 'Font
End Class
