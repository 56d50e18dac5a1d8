' Holds one glyph as rows of ScreenChar cells, plus per-row and per-column smush points giving the
' distance from each edge to the first and last non-space cell. Initialize lays out a blank grid
' and callers fill its cells. UpdateSmushPoints then trims MaxWidth and MaxHeight to the content
' and rebuilds both smush arrays from the trimmed grid. CharblockBytes and SmushblockBytes flatten
' the trimmed cells and smush points at eight bytes per entry.
Namespace Fonts

    <Serializable()>
    Public Class AnsiFontCharacter
        Public Property Defined As Boolean = False
        Public Property MaxWidth As Integer = 0
        Public Property MaxHeight As Integer = 0
        ''' <summary>
        ''' A list of ScreenChar arrays, one per row, read as CharData(row)(column); Nothing in a
        ''' new or deleted character.
        ''' </summary>
        Public Property CharData As ArrayList = New ArrayList()
        ''' <summary>
        ''' One entry per row of the trimmed grid; VSmushPoints has one per column.
        ''' </summary>
        Public Property HSmushPoints As SmushPoint()
        Public Property VSmushPoints As SmushPoint()
        Friend DosChar As Byte = 0
        Friend BlockStart As Integer = -1

        Public Sub New()
            _Defined = False
            _MaxWidth = 0
            _MaxHeight = 0
            _CharData = Nothing
            _HSmushPoints = New SmushPoint(0) {}
            _VSmushPoints = New SmushPoint(0) {}

        End Sub
        ''' <summary>
        ''' Builds a separate copy: each source cell becomes a new ScreenChar from its character and
        ''' colours, so cell edits on one character do not reach the other. Smush points are cloned
        ''' when the source has both arrays, otherwise recomputed.
        ''' </summary>
        Public Sub New(ByVal c As AnsiFontCharacter)

            Me.New

            _Defined = c.Defined
            _MaxWidth = c.MaxWidth
            _MaxHeight = c.MaxHeight
            If _Defined Then
                _CharData = New ArrayList(c.MaxHeight)
                Dim tmp() As ScreenChar
                For loop1 = 0 To c.MaxHeight - 1
                    ReDim tmp(c.MaxWidth - 1)
                    For loop2 = 0 To c.MaxWidth - 1
                        tmp(loop2) = New ScreenChar(c.CharData(loop1)(loop2).DosChar, c.CharData(loop1)(loop2).ForeColor, c.CharData(loop1)(loop2).BackColor, False, False)
                    Next
                    _CharData.Add(tmp)
                Next
                If (c.HSmushPoints IsNot Nothing) And (c.VSmushPoints IsNot Nothing) Then

                    ReDim _HSmushPoints(c.HSmushPoints.Length - 1)

                    For loop1 = 0 To c.HSmushPoints.Length - 1
                        _HSmushPoints(loop1) = c.HSmushPoints(loop1).Clone
                    Next

                    ReDim _VSmushPoints(c.VSmushPoints.Length - 1)
                    For loop1 = 0 To c.VSmushPoints.Length - 1
                        _VSmushPoints(loop1) = c.VSmushPoints(loop1).Clone

                    Next
                Else
                    UpdateSmushPoints()

                End If

            Else
                _HSmushPoints = New SmushPoint(0) {}
                _VSmushPoints = New SmushPoint(0) {}
                _MaxWidth = 0
                _MaxHeight = 0
                _CharData = Nothing
            End If

        End Sub
        Public Sub DeleteChar()
            _CharData = Nothing
            _MaxHeight = 0
            _MaxWidth = 0
            _Defined = False
            _HSmushPoints = Nothing
            _VSmushPoints = Nothing
        End Sub
        ''' <summary>
        ''' ArrayList.Clone is shallow, so the row arrays and their cells are shared with c and a
        ''' colour change shows in both. UpdateSmushPoints then replaces the cloned smush arrays
        ''' whenever the trimmed grid is non-empty.
        ''' </summary>
        Public Sub Clone(ByVal c As AnsiFontCharacter)
            _MaxHeight = c.MaxHeight
            _MaxWidth = c.MaxWidth
            _Defined = c.Defined
            If c.CharData IsNot Nothing Then
                _CharData = c.CharData.Clone
                If c.HSmushPoints IsNot Nothing Then
                    _HSmushPoints = c.HSmushPoints.Clone
                Else
                    _HSmushPoints = Nothing
                End If
                If c.VSmushPoints IsNot Nothing Then
                    _VSmushPoints = c.VSmushPoints.Clone
                Else
                    _VSmushPoints = Nothing
                End If
                UpdateSmushPoints()

            Else
                _CharData = Nothing
                _HSmushPoints = Nothing
                _VSmushPoints = Nothing
            End If
        End Sub
        Public Function Clone() As AnsiFontCharacter
            Dim c As New AnsiFontCharacter
            c.Clone(Me)
            Return c
        End Function
        ''' <summary>
        ''' The list's capacity is exactly h, so the loop adds h rows of w blank cells; Defined and
        ''' the dimensions are left to the caller and UpdateSmushPoints.
        ''' </summary>
        Public Sub Initialize(ByVal w As Integer, ByVal h As Integer)
            _CharData = New ArrayList(h)
            ReDim _HSmushPoints(h - 1)
            ReDim _VSmushPoints(w - 1)
            For loop1 = 0 To _CharData.Capacity - 1
                _CharData.Add(CreateNewLine(w))
            Next
        End Sub
        ''' <summary>
        ''' MaxHeight becomes one past the last row holding any cell that is not isInit, and
        ''' MaxWidth one past the rightmost such cell over the kept rows; leading blank rows and
        ''' columns stay. A 5 × 10 grid whose content ends in row 2, at columns 3 and 6, trims to 3
        ''' rows by 7 columns.
        ''' </summary>
        Public Sub UpdateSmushPoints()
            Dim minW As Long
            Dim tmpH As Integer
            Dim tmpW As Integer
            If _CharData.Count > 0 Then
                _MaxWidth = _CharData(0).Length
                minW = -1
                For counter As Integer = 0 To _CharData.Count - 1
                    For counter1 As Integer = 0 To _MaxWidth - 1
                        If Not _CharData(counter)(counter1).isInit Then
                            minW = counter
                            Exit For
                        End If
                    Next
                Next
                _MaxHeight = minW + 1
                minW = -1

                ' minW is reused as the rightmost content column so far; each right-to-left scan
                ' stops once it passes that column.
                For counter As Integer = 0 To _MaxHeight - 1

                    'Width
                    For counter1 As Integer = _MaxWidth - 1 To 0 Step -1

                        If Not _CharData(counter)(counter1).isInit Then
                            If counter1 <= minW Then
                                Exit For
                            Else
                                minW = counter1
                                Exit For
                            End If
                        Else
                            If counter1 < minW Then
                                Exit For
                            End If
                        End If
                    Next
                Next
                _MaxWidth = minW + 1
            Else
                _MaxHeight = 0
                _MaxWidth = 0
            End If
            If _MaxHeight > 0 And _MaxWidth > 0 Then
                ReDim _HSmushPoints(_MaxHeight - 1)
                ReDim _VSmushPoints(_MaxWidth - 1)
                For tmpH = 0 To _MaxHeight - 1


                    _HSmushPoints(tmpH) = New SmushPoint

                    For tmpW = 0 To _MaxWidth - 1

                        If tmpH = 0 Then
                            _VSmushPoints(tmpW) = New SmushPoint
                        End If
                        ' Only non-space cells count here, while trimming went by isInit, so a
                        ' non-isInit space can widen the character without moving a smush point.
                        ' With width 7 and non-spaces at columns 2 and 5, the row gets near 2 and
                        ' far 1.
                        If _CharData(tmpH)(tmpW).DosChar <> 32 Then
                            If _HSmushPoints(tmpH).near = -1 Then
                                _HSmushPoints(tmpH).near = tmpW
                                _HSmushPoints(tmpH).far = (_MaxWidth - 1) - tmpW
                            Else
                                _HSmushPoints(tmpH).far = (_MaxWidth - 1) - tmpW

                            End If

                            If _VSmushPoints(tmpW).near = -1 Then
                                _VSmushPoints(tmpW).near = tmpH
                                _VSmushPoints(tmpW).far = (_MaxHeight - 1) - tmpH
                            Else
                                _VSmushPoints(tmpW).far = (_MaxHeight - 1) - tmpH

                            End If
                        End If
                    Next
                Next
            End If
        End Sub

        Private Function CreateNewLine(ByVal w As Integer) As ScreenChar()
            Dim X(w - 1) As ScreenChar

            For cnt As Integer = 0 To X.Length - 1
                X(cnt) = New ScreenChar

            Next
            Return X

        End Function

        Public Function CharblockBytes() As Byte()

            ' Each cell contributes the first eight bytes of its toBytes, row by row: 3 rows of 4
            ' cells give 96 bytes. An empty grid returns Nothing.
            Dim buffSize As Integer = Me.MaxHeight * Me.MaxWidth * 8
            Dim tmpByte(-1) As Byte
            Dim bytidx As Integer = 0
            If buffSize = 0 Then Return Nothing
            Dim tmpB() As Byte
            ReDim tmpByte(buffSize - 1)

            For iRow As Integer = 0 To Me.MaxHeight - 1
                For iCol As Integer = 0 To Me.MaxWidth - 1
                    tmpB = CType(Me.CharData(iRow)(iCol), ScreenChar).toBytes
                    For tmpidx = 0 To 7
                        tmpByte(bytidx) = tmpB(tmpidx)
                        bytidx += 1

                    Next
                Next

            Next
            Return tmpByte
        End Function
        Public Function SmushblockBytes() As Byte()
            ' Column points come first, then row points: 3 rows by 4 columns give (3 + 4) × 8 = 56
            ' bytes, columns in bytes 0–31.
            Dim buffSize As Integer = (Me.MaxHeight + Me.MaxWidth) * 8
            Dim tmpByte(-1) As Byte
            Dim bytidx As Integer = 0
            If buffSize = 0 Then Return Nothing
            Dim tmpB() As Byte
            ReDim tmpByte(buffSize - 1)

            For iCol As Integer = 0 To Me.MaxWidth - 1

                tmpB = _VSmushPoints(iCol).toBytes
                For tmpidx = 0 To 7
                    tmpByte(bytidx) = tmpB(tmpidx)
                    bytidx += 1
                Next
            Next
            For iRow As Integer = 0 To Me.MaxHeight - 1
                tmpB = _HSmushPoints(iRow).toBytes
                For tmpidx = 0 To 7
                    tmpByte(bytidx) = tmpB(tmpidx)
                    bytidx += 1
                Next
            Next
            Return tmpByte
        End Function
    End Class

End Namespace
